' Imports contacts from a CSV file into the form's card list, and wires the menu items for CSV
' import, CSV export and delete. inCSV asks whether unsaved edits may be discarded, lets the user
' pick a file, and calls ReadvCSV. ReadvCSV reads the header row and shows frmCSVHeaderConv so the
' user can map CSV columns onto ConstItems. It then turns each data row into a strvCard, rebuilds
' GroupName from the cards' group numbers and names, and passes the list through ReductionCheck.
' Only when a list comes back does inCSV replace vcds and reset the menus, toolbar and list view
' to kana display mode.
Option Explicit On

Imports System
Imports System.IO

Partial Public Class vce
    Inherits System.Windows.Forms.Form

    ''重複使用チェック配列

    Private Function ReadvCSV(ByVal csvf As String, ByRef ercd As Integer) As ArrayList
        ' One file number serves the whole import. Every Return path below calls FileClose on it
        ' and then subAllRestore, matching the subAllDisable call made before reading, so a new
        ' exit must do both.
        Dim csvfn As Integer = FreeFile()
        Dim oneline As String
        Dim linev() As String
        Dim valv() As String
        Dim reduction As String
        Dim indx As Integer
        Dim tmpvCard As strvCard
        Dim vcs As ArrayList

        '他のアクセスを禁止
        subAllDisable()

        '読み込み
        Try
            ' The file is opened read-only, and only the first line is read inside this Try. An
            ' open failure or an empty file (LineInput throws at end of file) lands in the Catch.
            FileOpen(csvfn, csvf, OpenMode.Input, OpenAccess.Read)
            '名前のインデックス作成 1行目
            oneline = LineInput(csvfn)
            ' A plain comma split that ignores quoting, so a quoted field containing a comma
            ' becomes two header cells and shifts every later column. Data rows are split the same
            ' way.
            linev = oneline.Split(",")

        Catch ex As Exception
            ' ercd is set to 1 only here and on dialog cancel. Row-level failures further down
            ' return Nothing with ercd still 0, so callers must test the returned list for
            ' Nothing.
            MsgBox("このファイルはvce用のCSVではありません")
            FileClose(csvfn)
            subAllRestore()
            ercd = 1
            Return Nothing
        End Try

        '項目の対応づけ
        Dim conv As New frmCSVHeaderConv
        ' The dialog gets the fixed item list and the file's header cells, and fills indexes with
        ' one CSV column position per item, where -1 means unmapped.
        conv.vcehdrs = ConstItems
        conv.inhdrs = linev
        If conv.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' cvz(i) is the column holding ConstItems item i. The loop reads cvz(0) through
            ' cvz(36), so indexes must have at least 37 entries.
            Dim cvz() As Integer = conv.indexes
            ercd = 0
            ' Set after the first ignored bad birthday, so the user is asked only once per import.
            Dim chk As Boolean = False
            vcs = New ArrayList
            ' Counts data rows only, so the first row after the header is reported as record 1 in
            ' the messages.
            Dim cnt As Integer = 0

            '内容の対応づけ

            Do While EOF(csvfn) = False

                ' A fresh card per row, so fields whose column is unmapped or past the end of a
                ' short row keep their default.
                tmpvCard = New strvCard
                oneline = LineInput(csvfn)
                cnt = cnt + 1
                valv = oneline.Split(",")

                ' Every field uses this guard: the column must be mapped and must exist in this
                ' row. A row with fewer cells than the mapped index leaves that field unset
                ' instead of failing.
                If (cvz(0) > -1) AndAlso (cvz(0) <= valv.Length - 1) Then
                    ' Quotes are stripped before spaces, so "12" with quotes becomes 12. A value
                    ' with a space before its opening quote keeps the quotes, because
                    ' Trim(ControlChars.Quote) only removes quotes at the very ends.
                    reduction = valv(cvz(0)).Trim(ControlChars.Quote).Trim()
                    Try
                        ' CInt rejects non-numeric memory numbers. The stored XReduction is the
                        ' trimmed text, not the converted number; ReductionCheck marks the slots.
                        ' One bad row aborts the whole import.
                        indx = CInt(reduction)
                    Catch ex As Exception
                        MsgBox(reduction & vbCrLf & "レコード" & cnt & _
                            "のX-REDUCATIO(メモリ番号)が数値ではありません。" & _
                            "CSVファイルを調べてください。")
                        FileClose(csvfn)
                        subAllRestore()
                        Return Nothing
                    End Try
                    tmpvCard.XReduction = reduction
                End If

                If (cvz(1) > -1) AndAlso (cvz(1) <= valv.Length - 1) Then
                    tmpvCard.Name = valv(cvz(1)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(2) > -1) AndAlso (cvz(2) <= valv.Length - 1) Then
                    tmpvCard.FullName = valv(cvz(2)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(3) > -1) AndAlso (cvz(3) <= valv.Length - 1) Then
                    tmpvCard.SortString = valv(cvz(3)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(4) > -1) AndAlso (cvz(4) <= valv.Length - 1) Then
                    ' Org(0) is created only when its column is mapped, so when only the second
                    ' organisation column is mapped, Org has two slots with Org(0) left empty.
                    ReDim tmpvCard.Org(0)
                    tmpvCard.Org(0) = valv(cvz(4)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(5) > -1) AndAlso (cvz(5) <= valv.Length - 1) Then
                    ReDim Preserve tmpvCard.Org(1)
                    tmpvCard.Org(1) = valv(cvz(5)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(6) > -1) AndAlso (cvz(6) <= valv.Length - 1) Then
                    tmpvCard.Title = valv(cvz(6)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(7) > -1) AndAlso (cvz(7) <= valv.Length - 1) Then
                    ' "=" is trimmed before quotes, so a cell written as ="0312345678" becomes
                    ' 0312345678. An empty number is skipped together with its type column.
                    If valv(cvz(7)).Trim("=").Trim(ControlChars.Quote).Trim() <> "" Then
                        ReDim tmpvCard.Tel(0)
                        tmpvCard.Tel(0).Item = valv(cvz(7)).Trim("=").Trim(ControlChars.Quote).Trim
                        If (cvz(8) > -1) AndAlso (cvz(8) <= valv.Length - 1) Then
                            If valv(cvz(8)).Trim(ControlChars.Quote).Trim() <> "" Then
                                ' Types are split on semicolons, so HOME;VOICE yields two entries.
                                ' They cannot contain commas, because the row was already split on
                                ' them.
                                tmpvCard.Tel(0).Types = _
                                    valv(cvz(8)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                If (cvz(9) > -1) AndAlso (cvz(9) <= valv.Length - 1) Then
                    If valv(cvz(9)).Trim("=").Trim(ControlChars.Quote).Trim() <> "" Then
                        ' The array grows by one for each non-empty number. If the first phone
                        ' cell is empty, the second number becomes Tel(0) with the second type
                        ' column.
                        If tmpvCard.Tel Is Nothing Then
                            ReDim tmpvCard.Tel(0)
                        Else
                            ReDim Preserve tmpvCard.Tel(tmpvCard.Tel.Length)
                        End If
                        tmpvCard.Tel(tmpvCard.Tel.Length - 1).Item = _
                            valv(cvz(9)).Trim("=").Trim(ControlChars.Quote).Trim
                        If (cvz(10) > -1) AndAlso (cvz(10) <= valv.Length - 1) Then
                            If valv(cvz(10)).Trim(ControlChars.Quote).Trim() <> "" Then
                                tmpvCard.Tel(tmpvCard.Tel.Length - 1).Types = _
                                    valv(cvz(10)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                If (cvz(11) > -1) AndAlso (cvz(11) <= valv.Length - 1) Then
                    If valv(cvz(11)).Trim("=").Trim(ControlChars.Quote).Trim() <> "" Then
                        If tmpvCard.Tel Is Nothing Then
                            ReDim tmpvCard.Tel(0)
                        Else
                            ReDim Preserve tmpvCard.Tel(tmpvCard.Tel.Length)
                        End If
                        tmpvCard.Tel(tmpvCard.Tel.Length - 1).Item = _
                            valv(cvz(11)).Trim("=").Trim(ControlChars.Quote).Trim
                        If (cvz(12) > -1) AndAlso (cvz(12) <= valv.Length - 1) Then
                            If valv(cvz(12)).Trim(ControlChars.Quote).Trim() <> "" Then
                                tmpvCard.Tel(tmpvCard.Tel.Length - 1).Types = _
                                    valv(cvz(12)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                If (cvz(13) > -1) AndAlso (cvz(13) <= valv.Length - 1) Then
                    If valv(cvz(13)).Trim(ControlChars.Quote).Trim() <> "" Then
                        ReDim tmpvCard.Address(0)
                        ' The address text is wrapped as ";" & text & ";;;;;". That gives seven
                        ' semicolon-separated parts with the text in the second and the rest
                        ' empty, so Tokyo becomes ;Tokyo;;;;;.
                        tmpvCard.Address(0).Item = _
                            ";" & RevChangeCRLF(valv(cvz(13)).Trim(ControlChars.Quote).Trim) & _
                            ";;;;;"
                        If (cvz(14) > -1) AndAlso (cvz(14) <= valv.Length - 1) Then
                            If valv(cvz(14)).Trim(ControlChars.Quote).Trim() <> "" Then
                                tmpvCard.Address(0).Types = _
                                    valv(cvz(14)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                If (cvz(15) > -1) AndAlso (cvz(15) <= valv.Length - 1) Then
                    If valv(cvz(15)).Trim(ControlChars.Quote).Trim() <> "" Then
                        If tmpvCard.Address Is Nothing Then
                            ReDim tmpvCard.Address(0)
                        Else
                            ReDim Preserve tmpvCard.Address(tmpvCard.Address.Length)
                        End If
                        tmpvCard.Address(tmpvCard.Address.Length - 1).Item = _
                            ";" & RevChangeCRLF(valv(cvz(15)).Trim(ControlChars.Quote).Trim) & _
                            ";;;;;"
                        If (cvz(16) > -1) AndAlso (cvz(16) <= valv.Length - 1) Then
                            If valv(cvz(16)).Trim(ControlChars.Quote).Trim() <> "" Then
                                tmpvCard.Address(tmpvCard.Address.Length - 1).Types = _
                                    valv(cvz(16)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                If (cvz(17) > -1) AndAlso (cvz(17) <= valv.Length - 1) Then
                    If valv(cvz(17)).Trim(ControlChars.Quote).Trim() <> "" Then
                        If tmpvCard.Address Is Nothing Then
                            ReDim tmpvCard.Address(0)
                        Else
                            ReDim Preserve tmpvCard.Address(tmpvCard.Address.Length)
                        End If
                        tmpvCard.Address(tmpvCard.Address.Length - 1).Item = _
                            ";" & RevChangeCRLF(valv(cvz(17)).Trim(ControlChars.Quote).Trim) & _
                            ";;;;;"
                        If (cvz(18) > -1) AndAlso (cvz(18) <= valv.Length - 1) Then
                            If valv(cvz(18)).Trim(ControlChars.Quote).Trim() <> "" Then
                                tmpvCard.Address(tmpvCard.Address.Length - 1).Types = _
                                    valv(cvz(18)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                ' E-mail addresses follow the phone pattern of packing non-empty values into the
                ' array, but without stripping "=".
                If (cvz(19) > -1) AndAlso (cvz(19) <= valv.Length - 1) Then
                    If valv(cvz(19)).Trim(ControlChars.Quote).Trim() <> "" Then
                        ReDim tmpvCard.eMails(0)
                        tmpvCard.eMails(0).Item = valv(cvz(19)).Trim(ControlChars.Quote).Trim
                        If (cvz(20) > -1) AndAlso (cvz(20) <= valv.Length - 1) Then
                            If valv(cvz(20)).Trim(ControlChars.Quote).Trim() <> "" Then
                                tmpvCard.eMails(0).Types = _
                                    valv(cvz(20)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                If (cvz(21) > -1) AndAlso (cvz(21) <= valv.Length - 1) Then
                    If valv(cvz(21)).Trim(ControlChars.Quote).Trim() <> "" Then
                        If tmpvCard.eMails Is Nothing Then
                            ReDim tmpvCard.eMails(0)
                        Else
                            ReDim Preserve tmpvCard.eMails(tmpvCard.eMails.Length)
                        End If
                        tmpvCard.eMails(tmpvCard.eMails.Length - 1).Item = _
                            valv(cvz(21)).Trim(ControlChars.Quote).Trim
                        If (cvz(22) > -1) AndAlso (cvz(22) <= valv.Length - 1) Then
                            If valv(cvz(22)).Trim(ControlChars.Quote).Trim() <> "" Then
                                tmpvCard.eMails(tmpvCard.eMails.Length - 1).Types = _
                                    valv(cvz(22)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                If (cvz(23) > -1) AndAlso (cvz(23) <= valv.Length - 1) Then
                    If valv(cvz(23)).Trim(ControlChars.Quote).Trim() <> "" Then
                        If tmpvCard.eMails Is Nothing Then
                            ReDim tmpvCard.eMails(0)
                        Else
                            ReDim Preserve tmpvCard.eMails(tmpvCard.eMails.Length)
                        End If
                        tmpvCard.eMails(tmpvCard.eMails.Length - 1).Item = _
                            valv(cvz(23)).Trim(ControlChars.Quote).Trim
                        If (cvz(24) > -1) AndAlso (cvz(24) <= valv.Length - 1) Then
                            If valv(cvz(24)).Trim(ControlChars.Quote).Trim() <> "" Then
                                tmpvCard.eMails(tmpvCard.eMails.Length - 1).Types = _
                                    valv(cvz(24)).Trim(ControlChars.Quote).Trim().Split(";")
                            End If
                        End If
                    End If
                End If

                If (cvz(25) > -1) AndAlso (cvz(25) <= valv.Length - 1) Then
                    tmpvCard.URL = valv(cvz(25)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(26) > -1) AndAlso (cvz(26) <= valv.Length - 1) Then
                    tmpvCard.Role = valv(cvz(26)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(27) > -1) AndAlso (cvz(27) <= valv.Length - 1) Then
                    ' Expected as at least eight characters, year-month-day with no separators,
                    ' for example 19800101. Only the length is effectively checked by the
                    ' Substring calls, and an empty cell also fails them.
                    Dim bday As String = valv(cvz(27)).Trim(ControlChars.Quote).Trim()
                    Dim bdayY As String
                    Dim bdayM As String
                    Dim bdayD As String
                    Try
                        bdayY = bday.Substring(0, 4)
                        bdayM = bday.Substring(4, 2)
                        bdayD = bday.Substring(6, 2)
                    Catch ex As Exception
                        ' Answering No aborts the import. After one Yes, later bad birthdays are
                        ' cleared without asking.
                        If chk = False Then
                            If MsgBox("レコード" & cnt & "のBDAYデータが正しくありません。" & vbCrLf & _
                                      bday & vbCrLf & _
                                      "このデータを無視して続けますか?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                FileClose(csvfn)
                                subAllRestore()
                                Return Nothing
                            End If
                            chk = True
                        End If
                        ' The card keeps an empty birthday rather than the bad text.
                        bday = ""
                    End Try
                    tmpvCard.BirthDay = bday
                End If

                If (cvz(28) > -1) AndAlso (cvz(28) <= valv.Length - 1) Then
                    tmpvCard.Rev = valv(cvz(28)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(29) > -1) AndAlso (cvz(29) <= valv.Length - 1) Then
                    tmpvCard.XHobby = RevChangeCRLF(valv(cvz(29)).Trim(ControlChars.Quote).Trim())
                End If

                ' Default group 0 when the group column is unmapped or outside the row, so every
                ' card has a numeric XGno when GroupName is rebuilt below.
                tmpvCard.XGno = "0"
                If (cvz(30) > -1) AndAlso (cvz(30) <= valv.Length - 1) Then
                    Dim tmpGNO As String = valv(cvz(30)).Trim(ControlChars.Quote).Trim

                    ' An empty cell means group 0, not an error.
                    If tmpGNO = "" Then
                        tmpGNO = "0"
                    End If

                    Try
                        ' As with memory numbers, the conversion only validates, and XGno keeps
                        ' the text. The number must also index GroupName, 0 to 19.
                        Dim tmpI As Integer = CInt(tmpGNO)
                        ' Out-of-range numbers are thrown as an OverflowException so they share
                        ' the non-numeric message and abort path. For example, 20 and abc both end
                        ' the import.
                        If tmpI < 0 OrElse tmpI > 19 Then Throw New OverflowException()
                    Catch ex As Exception
                        MsgBox(tmpGNO & vbCrLf & "レコード" & cnt & _
                            "のX-GNO(グループ番号)が0から19の数値ではありません。" & _
                            "CSVファイルを調べてください。")
                        FileClose(csvfn)
                        subAllRestore()
                        Return Nothing
                    End Try

                    tmpvCard.XGno = tmpGNO

                End If

                If (cvz(31) > -1) AndAlso (cvz(31) <= valv.Length - 1) Then
                    tmpvCard.XConstellation = valv(cvz(31)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(32) > -1) AndAlso (cvz(32) <= valv.Length - 1) Then
                    tmpvCard.XBloodtype = valv(cvz(32)).Trim(ControlChars.Quote).Trim()
                End If
                ' PUBLIC is the class when its column is unmapped or outside the row, but a mapped
                ' empty cell stores an empty string.
                tmpvCard.vcClass = "PUBLIC"
                If (cvz(33) > -1) AndAlso (cvz(33) <= valv.Length - 1) Then
                    tmpvCard.vcClass = valv(cvz(33)).Trim(ControlChars.Quote).Trim()
                End If


                If (cvz(34) > -1) AndAlso (cvz(34) <= valv.Length - 1) Then
                    tmpvCard.Geo = valv(cvz(34)).Trim(ControlChars.Quote).Trim()
                End If

                If (cvz(35) > -1) AndAlso (cvz(35) <= valv.Length - 1) Then
                    tmpvCard.Categories = valv(cvz(35)).Trim(ControlChars.Quote).Trim()
                End If


                If (cvz(36) > -1) AndAlso (cvz(36) <= valv.Length - 1) Then
                    tmpvCard.Note = RevChangeCRLF(valv(cvz(36)).Trim(ControlChars.Quote).Trim)
                End If


                ' Rows are kept in file order. Nothing merges duplicate names or memory numbers at
                ' this point.
                vcs.Add(tmpvCard)
            Loop
            ' Closed before the group pass. The early Returns above close the file themselves.
            FileClose(csvfn)

            ' ReDim without Preserve discards all existing group names. The import's Categories
            ' values then define groups 0 to 19.
            ReDim GroupName(19)
            Dim grpchg As Boolean = False

            For Each vc As strvCard In vcs
                If vc.XGno <> "" Then
                    ' The last card with a group number wins. With card A in group 3 as Work and a
                    ' later card B in group 3 as Friends, GroupName(3) ends as Friends and the
                    ' notice is shown. A later empty Categories also overwrites the name, but does
                    ' not count as a change.
                    If GroupName(CInt(vc.XGno)) <> "" AndAlso GroupName(CInt(vc.XGno)) <> vc.Categories Then
                        grpchg = True
                    End If
                    GroupName(CInt(vc.XGno)) = vc.Categories
                End If
            Next vc

            If grpchg = True Then
                MsgBox("同一グループ番号に複数のグループ名が割り振られていました。" & vbCrLf & "後から出てきた名前に統一しました。")
            End If

            ' The returned list replaces vcs, so the caller receives the list as ReductionCheck
            ' produced it.
            vcs = ReductionCheck(vcs)

            subAllRestore()

            Return vcs

        Else
            FileClose(csvfn)
            subAllRestore()
            ' Cancelling the mapping dialog is reported like an unreadable file.
            ercd = 1
            Return Nothing

        End If


    End Function

    ''' <summary>
    ''' Runs the whole import from the menu. Current cards and display state change only when
    ''' ReadvCSV returns a list.
    ''' </summary>
    Private Sub inCSV()

        Dim ercd As Integer


        ' EditFlag is cleared once the user agrees to discard. It stays False if the file dialog
        ' is then cancelled or the import fails, so the next action does not ask again.
        If EditFlag Then
            If MsgBox("編集中のデータを破棄してもいいですか？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Return
            End If
            EditFlag = False
        End If

        ' Configuration section holding the last directory a CSV was opened from. It seeds the
        ' dialog's starting folder.
        Dim config As clsConfig = New clsConfig("Open.CSV")
        Dim oDir As String = config.Item("Path")

        If oDir <> "" Then
            OpenFileDialog1.Reset()
            OpenFileDialog1.InitialDirectory = oDir
        End If

        OpenFileDialog1.Title = "CSVファイル読込み"
        OpenFileDialog1.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1

        If oDir <> "" Then
            OpenFileDialog1.InitialDirectory = oDir
        End If

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' The folder is stored as soon as a file is chosen, before reading, so it is
            ' remembered even if the import is then rejected.
            config.Item("Path") = Path.GetDirectoryName(OpenFileDialog1.FileName)
            Dim readvcds As ArrayList = ReadvCSV(OpenFileDialog1.FileName, ercd)
            ' On failure the remaining steps are skipped, so the cards, menus, toolbar and list
            ' keep their previous state.
            If readvcds Is Nothing Then
                Exit Sub
            End If
            ' The imported list replaces the current cards outright. Save, export, save-as and
            ' memory renumbering become available.
            vcds = readvcds
            mnuSave.Enabled = True
            mnuExport.Enabled = True
            mnuNamedSave.Enabled = True
            mnuMemRenum.Enabled = True

            ' The list is emptied before the display mode is switched, so old rows do not stay
            ' beside the imported cards.
            ListView1.Items.Clear()
            ToolBar1.Buttons(frmMainButtons.Save).Enabled = True

            'ボタン状態、モードを表示すモードに変更
            ToolBar1.Buttons(frmMainButtons.Del).Enabled = False
            ToolBar1.Buttons(frmMainButtons.NUMBER).Pushed = False
            ToolBar1.Buttons(frmMainButtons.GROUP).Pushed = False

            ' Kana mode is shown as pushed and disabled so the active mode cannot be pressed
            ' again, while the number and group modes are released and enabled.
            ToolBar1.Buttons(frmMainButtons.KANA).Pushed = True
            ToolBar1.Buttons(frmMainButtons.KANA).Enabled = False

            ButtonStatus = eDispMode.KANA

            ToolBar1.Buttons(frmMainButtons.NUMBER).Enabled = True
            ToolBar1.Buttons(frmMainButtons.GROUP).Enabled = True

            ChangeDispMode(eDispMode.KANA)

            ' The imported cards count as unsaved, so discarding them later prompts the user.
            EditFlag = True

        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Thin menu handler. All import logic and confirmation live in inCSV.
    ''' </summary>
    Private Sub mnuCSVIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCSVIn.Click

        inCSV()

    End Sub

    ''' <summary>
    ''' Passes the "E" argument to OutCSV.
    ''' </summary>
    Private Sub mnuCSVOutE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCSVOutE.Click

        OutCSV("E")

    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click

        ' Marked as edited before the delete runs. subDel's returned position is applied only
        ' after ChangeDispMode rebuilds the display, so the cursor is placed on the redrawn list.
        EditFlag = True

        Dim pos As Integer
        pos = subDel()
        ChangeDispMode()
        CurPosSet(pos)

    End Sub

    ''' <summary>機能に対応した管理番号</summary>
    ''' <remarks>ツールバーのPushButtonアクセスに使用</remarks>
    Private Enum frmMainButtons
        ''' <summary>
        ''' Values are positions in ToolBar1.Buttons, so positions 2 and 6 have no member. Adding or
        ''' reordering toolbar buttons requires renumbering these.
        ''' </summary>
        Open = 0
        Save = 1
        Create = 3
        Del = 4
        Find = 5
        KANA = 7
        NUMBER = 8
        GROUP = 9
    End Enum


End Class
