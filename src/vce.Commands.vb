' Handles the main window's commands for the card list held in vcds. Toolbar, menu and
' context-menu clicks lead to opening, saving, adding, deleting, editing and switching the display
' mode. Load must run first: it sets the title, the caution acceptance, the help path, the map
' temp file, the toolbar state and the mems and GroupName arrays. Delete and edit match list rows
' to cards by comparing the first column text with XReduction, then redraw the list. EditFlag is
' set by edits and deletions, cleared by a successful vCard 3.0 save, and checked on close; the
' separate version 2.1 export leaves it alone.
Option Strict Off
Option Explicit On 
Imports System.Text
Imports System.ComponentModel

Partial Public Class vce
    Inherits System.Windows.Forms.Form

    '添付ファイルとして記録している可否

    '編集中の場合Trueが入る

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        '押されたボタンによって機能を割り振る
        Select Case ToolBar1.Buttons.IndexOf(e.Button)
            ' The clicked button's position in the Buttons collection is compared with
            ' frmMainButtons values, and the same values index Buttons elsewhere, so enum values
            ' and button order must agree.
            Case frmMainButtons.Open '開く
                OpenSub()
            Case frmMainButtons.Save '保存
                Save()
            Case frmMainButtons.Create '追加
                CreateSub()
            Case frmMainButtons.Del '削除
                ' EditFlag is set before subDel runs. subDel returns the index where the removed
                ' block started, or -1 when nothing was selected, and CurPosSet receives it after
                ' the list is redrawn.
                EditFlag = True
                Dim calpos As Integer = subDel()
                ChangeDispMode()
                CurPosSet(calpos)
            ' The three display-mode buttons behave as one exclusive group: the chosen one is
            ' disabled and the other two are enabled and released. The ButtonStatus check skips
            ' the redraw when that mode is already shown.
            Case frmMainButtons.KANA 'あいうえお
                ToolBar1.Buttons(frmMainButtons.KANA).Enabled = False
                ToolBar1.Buttons(frmMainButtons.NUMBER).Enabled = True
                ToolBar1.Buttons(frmMainButtons.GROUP).Enabled = True
                ToolBar1.Buttons(frmMainButtons.NUMBER).Pushed = False
                ToolBar1.Buttons(frmMainButtons.GROUP).Pushed = False
                If ButtonStatus <> eDispMode.KANA Then
                    ButtonStatus = eDispMode.KANA
                    ChangeDispMode(eDispMode.KANA)
                End If
            Case frmMainButtons.NUMBER '数字
                ToolBar1.Buttons(frmMainButtons.NUMBER).Enabled = False
                ToolBar1.Buttons(frmMainButtons.KANA).Enabled = True
                ToolBar1.Buttons(frmMainButtons.GROUP).Enabled = True
                ToolBar1.Buttons(frmMainButtons.KANA).Pushed = False
                ToolBar1.Buttons(frmMainButtons.GROUP).Pushed = False
                If ButtonStatus <> eDispMode.NUMBER Then
                    ButtonStatus = eDispMode.NUMBER
                    ChangeDispMode(eDispMode.NUMBER)
                End If
            Case frmMainButtons.GROUP 'グループ
                ToolBar1.Buttons(frmMainButtons.GROUP).Enabled = False
                ToolBar1.Buttons(frmMainButtons.KANA).Enabled = True
                ToolBar1.Buttons(frmMainButtons.NUMBER).Enabled = True
                ToolBar1.Buttons(frmMainButtons.KANA).Pushed = False
                ToolBar1.Buttons(frmMainButtons.NUMBER).Pushed = False
                If ButtonStatus <> eDispMode.GROUP Then
                    ButtonStatus = eDispMode.GROUP
                    ChangeDispMode(eDispMode.GROUP)
                End If
        End Select
        GC.Collect()
    End Sub

    Private Sub vce_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim hmss() As String
        Dim i As Integer

        Dim splitVer() As String
        splitVer = ProductVersion.Split(".")

        Me.Text = Me.ProductName & "  Ver " & _
                    splitVer(0) & "." & splitVer(1) & VerBeta

        '注意書きの確認
        Dim cs As New clsConfig("Programs")
        ' The caution dialog appears until it is accepted once. Declining closes the form and
        ' skips the rest of the setup; the close is queued, because closing a form inside its
        ' Load throws under Mono.
        If cs("Accept") <> "OK" Then
            Dim fca As New frmCaution
            fca.ShowDialog()
            If fca.accept Then
                cs("Accept") = "OK"
            Else
                Me.BeginInvoke(New MethodInvoker(AddressOf Close))
                Exit Sub
            End If
        End If

        ' Cleared here so that closing a form nobody has edited does not raise the discard prompt.
        EditFlag = False

        ButtonStatus = eDispMode.KANA

        ' ReDim without Preserve gives 20 entries, indexes 0 to 19, each Nothing.
        ReDim GroupName(19)

        Dim WBuff() As String
        ' The help file is looked for next to the running assembly: a location of C:\App\vce.exe
        ' splits on backslashes and becomes C:\App\Help.chm.
        WBuff = System.Reflection.Assembly.GetExecutingAssembly.Location.Split("\")
        WBuff(WBuff.Length - 1) = "Help.chm"
        HelpProvider1.HelpNamespace = Join(WBuff, "\")

        Dim vh As String = cs("Map")

        ' A missing Map setting is stored as "0", so later reads find a value.
        If vh = "" Then cs("Map") = "0"

        '地図の一時ファイル名を作る
        Dim fcname As String
        ' GetTempFileName creates an empty .tmp file. MapTmpFile is that name with the text after
        ' the last dot changed to "mps", so tmp1A.tmp becomes tmp1A.mps, and the file is renamed
        ' to it. The .mps file is deleted on close.
        fcname = System.IO.Path.GetTempFileName()
        hmss = fcname.Split(".")
        hmss(hmss.Length - 1) = "mps"
        MapTmpFile = Join(hmss, ".")
        Try
            System.IO.File.Move(fcname, MapTmpFile)
        Catch ex As Exception
            ' If the rename fails, the empty .tmp file is removed, but MapTmpFile still holds the
            ' .mps name.
            System.IO.File.Delete(fcname)
        End Try

        ' At startup KANA is shown pressed, and all three mode buttons are disabled. DispModeFlag
        ' and ButtonStatus both start at KANA, so the first KANA toolbar click does not redraw.
        ToolBar1.Buttons(frmMainButtons.KANA).Pushed = True
        ToolBar1.Buttons(frmMainButtons.KANA).Enabled = False
        ToolBar1.Buttons(frmMainButtons.NUMBER).Enabled = False
        ToolBar1.Buttons(frmMainButtons.GROUP).Enabled = False
        DispModeFlag = eDispMode.KANA
        ChangeDispMode(DispModeFlag)


        ' mems holds 500 flags, indexes 0 to 499, all False, and is handed to Form2 on every edit.
        ReDim mems(499)

        For i = 0 To 499
            mems(i) = False
        Next i


        ' Sizes GroupName again, which drops anything stored in it since the earlier ReDim,
        ' including during ChangeDispMode.
        ReDim GroupName(19)
    End Sub

    ''' <summary>
    ''' Removes cards only from vcds; callers redraw the ListView themselves. The result is the last
    ''' selected index minus the selection count plus one, so selected rows 3, 4 and 5 give 5 - 2 =
    ''' 3, the top of a contiguous block. With no selection the result is -1.
    ''' </summary>
    Private Function subDel() As Integer
        '削除メニュー処理

        Dim i, j As Integer
        subDel = -1

        '選択されているときIndex作成
        If ListView1.SelectedIndices.Count > 0 Then
            subDel = ListView1.SelectedIndices.Item(ListView1.SelectedIndices.Count - 1)
            subDel -= ListView1.SelectedIndices.Count - 1

            For i = 0 To ListView1.SelectedIndices.Count - 1
                ' Each selected row is matched to a card by comparing its first column text with
                ' XReduction. Scanning backward removes only the last matching card, so cards
                ' sharing a value lose one entry per selected row.
                For j = vcds.Count - 1 To 0 Step -1
                    If vcds(j).XReduction = ListView1.SelectedItems(i).SubItems(0).Text Then
                        vcds.RemoveAt(j)
                        Exit For
                    End If
                Next
            Next
        End If
    End Function

    ''' <summary>
    ''' Edits the first selected row's card. The loop leaves i at the first card whose XReduction
    ''' equals that row's first column.
    ''' </summary>
    Private Sub subEdit()
        If ListView1.SelectedIndices.Count > 0 Then
            Dim i As Integer
            Dim sel As String = ListView1.SelectedItems.Item(0).SubItems(0).Text

            For i = 0 To vcds.Count - 1
                If vcds(i).XReduction = sel Then Exit For
            Next

            ' On OK the returned vCard replaces the card at the same index. Categories are then
            ' refreshed from GroupName, the list is redrawn and EditFlag is set. On cancel vcds is
            ' unchanged.
            Dim frm As New Form2(vcds(i), mems)

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                vcds(i) = frm.vCard
                subGroupNameSync()
                ListDisp()
                EditFlag = True
            End If
            frm = Nothing

            ' Any file named by photofile is deleted after the dialog closes, whatever the result.
            ' A failed delete is only reported in a message box.
            If photofile = "" Then
            ElseIf photofile <> "" Then
                GC.Collect()
                Try
                    System.IO.File.Delete(photofile)
                Catch exp As Exception
                    MsgBox(exp.Message)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies each card out, sets its Categories to the GroupName entry selected by XGno, and
    ''' stores it back at the same index. XGno is a string, so under Option Strict Off "3" selects
    ''' GroupName(3).
    ''' </summary>
    Private Sub subGroupNameSync()
        Dim j As Integer
        For j = 0 To vcds.Count - 1
            Dim csg As strvCard
            csg = vcds(j)
            csg.Categories = GroupName(csg.XGno)
            vcds(j) = csg
        Next j
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        subEdit()
    End Sub

    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
        CreateSub()
    End Sub

    ''' <summary>
    ''' Unlike the toolbar handler, the menu versions press the chosen button themselves and always
    ''' call ChangeDispMode, even when that mode is already showing.
    ''' </summary>
    Private Sub mnuAIUEO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAIUEO.Click
        ToolBar1.Buttons(frmMainButtons.KANA).Pushed = True
        ButtonStatus = eDispMode.KANA
        ToolBar1.Buttons(frmMainButtons.KANA).Enabled = False
        ToolBar1.Buttons(frmMainButtons.NUMBER).Enabled = True
        ToolBar1.Buttons(frmMainButtons.GROUP).Enabled = True
        ToolBar1.Buttons(frmMainButtons.NUMBER).Pushed = False
        ToolBar1.Buttons(frmMainButtons.GROUP).Pushed = False
        ChangeDispMode(eDispMode.KANA)
    End Sub

    Private Sub mnuMEMNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMEMNumber.Click
        ToolBar1.Buttons(frmMainButtons.NUMBER).Pushed = True
        ButtonStatus = eDispMode.NUMBER
        ToolBar1.Buttons(frmMainButtons.NUMBER).Enabled = False
        ToolBar1.Buttons(frmMainButtons.KANA).Enabled = True
        ToolBar1.Buttons(frmMainButtons.GROUP).Enabled = True
        ToolBar1.Buttons(frmMainButtons.KANA).Pushed = False
        ToolBar1.Buttons(frmMainButtons.GROUP).Pushed = False
        ChangeDispMode(eDispMode.NUMBER)
    End Sub

    Private Sub mnuGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGroup.Click
        ToolBar1.Buttons(frmMainButtons.GROUP).Pushed = True
        ButtonStatus = eDispMode.GROUP
        ToolBar1.Buttons(frmMainButtons.GROUP).Enabled = False
        ToolBar1.Buttons(frmMainButtons.KANA).Enabled = True
        ToolBar1.Buttons(frmMainButtons.NUMBER).Enabled = True
        ToolBar1.Buttons(frmMainButtons.KANA).Pushed = False
        ToolBar1.Buttons(frmMainButtons.NUMBER).Pushed = False
        ChangeDispMode(eDispMode.GROUP)
    End Sub

    ''' <summary>
    ''' Delete and edit commands are available only while at least one row is selected; all four
    ''' controls are switched together.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ListView1.SelectedIndices.Count = 0 Then
            ToolBar1.Buttons(frmMainButtons.Del).Enabled = False
            mnuDelete.Enabled = False
            cmnuDel.Enabled = False
            cmnuEdit.Enabled = False
        Else
            ToolBar1.Buttons(frmMainButtons.Del).Enabled = True
            mnuDelete.Enabled = True
            cmnuDel.Enabled = True
            cmnuEdit.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sorting with CompstrvCardGroup reorders vcds in memory as well as in the file. FileOpen in
    ''' Output mode replaces any existing file. If it cannot open, a message is shown and EditFlag
    ''' stays set.
    ''' </summary>
    Private Sub subSave()
        '表示順ソート
        vcds.Sort(New CompstrvCardGroup)

        Dim fno As Integer
        fno = FreeFile()
        Try
            FileOpen(fno, fname, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & fname & "に書けません")
            Exit Sub
        End Try

        Dim scard As strvCard
        For Each scard In vcds
            PrintLine(fno, "BEGIN:VCARD")
            PrintLine(fno, "VERSION:3.0")
            ' The whole name goes into the first N component, with the four remaining components
            ' left empty.
            PrintLine(fno, "N:" & scard.Name & ";;;;")
            PrintLine(fno, "FN:" & scard.FullName)
            '2.1のSOUND;X-IRMC-N属性をSORT-STRING属性に変更
            PrintLine(fno, "SORT-STRING:" & scard.SortString)

            If Not scard.Tel Is Nothing Then
                Dim Tels As strTel
                For Each Tels In scard.Tel
                    Dim csb As New StringBuilder
                    csb.Append("TEL")
                    ' Types are joined with commas into a single TYPE parameter: HOME and VOICE
                    ' give TEL;TYPE=HOME,VOICE:number.
                    If Not Tels.Types Is Nothing Then csb.Append(";TYPE=" & Join(Tels.Types, ","))
                    csb.Append(":" & Tels.Item)
                    PrintLine(fno, csb.ToString)
                Next Tels
            End If

            If Not scard.eMails Is Nothing Then
                Dim Mails As streMail
                For Each Mails In scard.eMails
                    Dim csb As New StringBuilder
                    csb.Append("EMAIL")
                    If Not Mails.Types Is Nothing Then csb.Append(";TYPE=" & Join(Mails.Types, ","))
                    csb.Append(":" & Mails.Item)
                    PrintLine(fno, csb.ToString)
                Next Mails
            End If

            If Not scard.Address Is Nothing Then
                Dim Adrs As strAdr
                For Each Adrs In scard.Address
                    Dim csb As New StringBuilder
                    csb.Append("ADR")
                    If Not Adrs.Types Is Nothing Then
                        csb.Append(";TYPE=" & Join(Adrs.Types, ","))
                    End If
                    ' Line breaks in an address become the two characters \N, keeping each
                    ' property on one line.
                    csb.Append(":" & Replace(Adrs.Item, vbCrLf, "\N"))
                    PrintLine(fno, csb.ToString)
                Next
            End If

            ' Each optional property is written only when it is neither Nothing nor empty.
            If Not scard.URL Is Nothing Then If scard.URL <> "" Then PrintLine(fno, "URL:" & scard.URL)
            If Not scard.BirthDay Is Nothing Then If scard.BirthDay <> "" Then PrintLine(fno, "BDAY:" & scard.BirthDay)
            If Not scard.XBloodtype Is Nothing Then If scard.XBloodtype <> "" Then PrintLine(fno, "X-BLOODTYPE:" & scard.XBloodtype)
            If Not scard.XConstellation Is Nothing Then If scard.XConstellation <> "" Then PrintLine(fno, "X-CONSTELLATION:" & scard.XConstellation)
            If Not scard.XHobby Is Nothing Then If scard.XHobby <> "" Then PrintLine(fno, "X-HOBBY:" & Replace(scard.XHobby, vbCrLf, "\N"))
            If Not scard.Note Is Nothing Then If scard.Note <> "" Then PrintLine(fno, "NOTE:" & Replace(scard.Note, vbCrLf, "\N"))
            If Not scard.XReduction Is Nothing Then If scard.XReduction <> "" Then PrintLine(fno, "X-REDUCTION:" & scard.XReduction)
            If Not scard.XGno Is Nothing Then If scard.XGno <> "" Then PrintLine(fno, "X-GNO:" & scard.XGno)
            If Not scard.Geo Is Nothing Then If scard.Geo <> "" Then PrintLine(fno, "GEO:" & scard.Geo)
            'DCMで新規追加されたCATEGORIES属性
            If Not scard.Categories Is Nothing Then If scard.Categories <> "" Then PrintLine(fno, "CATEGORIES:" & scard.Categories)
            'DCMで新規追加されたCLASS属性
            If Not scard.vcClass Is Nothing Then If scard.vcClass <> "" Then PrintLine(fno, "CLASS:" & scard.vcClass)
            'DCMで新規追加されたREV属性
            If Not scard.Rev Is Nothing Then If scard.Rev <> "" Then PrintLine(fno, "REV:" & scard.Rev)

            'Photoがあれば付記
            If Not scard.Photo Is Nothing Then
                ' Photo is written exactly as stored, as a complete line, and PhotoData follows as
                ' a line of its own when present.
                If scard.Photo <> "" Then
                    PrintLine(fno, scard.Photo)

                    If Not scard.PhotoData Is Nothing Then
                        PrintLine(fno, scard.PhotoData)
                    End If
                End If
            End If

            '最終行
            PrintLine(fno, "END:VCARD")

        Next scard

        ' EditFlag is cleared only after every card has been written and the file closed.
        FileClose(fno)

        '更新はらい
        EditFlag = False
    End Sub

    ''' <summary>
    ''' Prompts for a file name only when fname is empty; cancelling leaves fname empty and writes
    ''' nothing. The starting folder comes from the Open section's Path, and the dialog is reset
    ''' only when such a path exists.
    ''' </summary>
    Private Sub Save()
        Dim cs As clsConfig
        Dim Path As String

        If fname = "" Then
            cs = New clsConfig("Open")
            Path = cs("Path")
            If Path <> "" Then
                SaveFileDialog1.Reset()
                SaveFileDialog1.InitialDirectory = Path
            End If

            SaveFileDialog1.Title = "VCARD保存"
            SaveFileDialog1.Filter = "VCF files (*.vcf)|*.vcf|All files (*.*)|*.*"
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If

            fname = SaveFileDialog1.FileName
        End If

        subSave()
    End Sub

    ''' <summary>
    ''' Always prompts. On OK, fname is replaced, so later plain saves go to the new file.
    ''' </summary>
    Private Sub NamedSave()
        Dim cs As clsConfig
        Dim Path As String

        cs = New clsConfig("Open")
        Path = cs("Path")
        If Path <> "" Then
            SaveFileDialog1.Reset()
            SaveFileDialog1.InitialDirectory = Path
        End If

        SaveFileDialog1.Title = "VCARD保存"
        SaveFileDialog1.Filter = "VCF files (*.vcf)|*.vcf|All files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fname = SaveFileDialog1.FileName
            subSave()
        End If
    End Sub


    Private Sub cmnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAdd.Click
        CreateSub()
    End Sub

    ''' <summary>
    ''' Same as the toolbar delete, except that the list is redrawn through ListDisp rather than
    ''' ChangeDispMode.
    ''' </summary>
    Private Sub cmnuDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDel.Click
        EditFlag = True
        Dim calpos As Integer = subDel()
        ListDisp()
        CurPosSet(calpos)
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Save()
    End Sub

    Private Sub mnuNamedSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNamedSave.Click
        NamedSave()
    End Sub

    Private Sub mnuSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSet.Click
        Dim csf As New frmSet
        csf.ShowDialog()
        csf = Nothing
    End Sub

    ''' <summary>
    ''' When there are unsaved edits, answering No cancels the close and keeps the map temp file.
    ''' Otherwise the temp file is deleted, and any error from that is ignored.
    ''' </summary>
    Private Sub vce_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If EditFlag Then
            If MsgBox("編集中のデータを破棄してもいいですか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                EditFlag = False
            Else
                e.Cancel = True
                Exit Sub
            End If
        End If

        'ゴミファイルは削除
        Try
            System.IO.File.Delete(MapTmpFile)
        Catch
        End Try
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim cam As New frmAboutMe
        cam.ShowDialog()
        cam = Nothing
    End Sub

    Private Sub mnuHelpIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpIndex.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TableOfContents)
    End Sub

    Private Sub cmnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuEdit.Click
        subEdit()
    End Sub

    ''' <summary>
    ''' Exports a version 2.1 copy. The local fname hides the form's field, so the current file name
    ''' and EditFlag are unchanged. The chosen folder is stored under Save.Ex for the next export.
    ''' </summary>
    Private Sub mnuVer21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVer21.Click
        Dim fno As Integer
        Dim fname As String

        Dim cs As clsConfig
        Dim Path As String
        cs = New clsConfig("Save.Ex")
        Path = cs("Path")
        If Path <> "" Then
            SaveFileDialog1.Reset()
            SaveFileDialog1.InitialDirectory = Path
        End If

        SaveFileDialog1.Title = "VCARD Ver2.1保存"
        SaveFileDialog1.Filter = "VCF files (*.vcf)|*.vcf|All files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
        Else
            Exit Sub '中断
        End If
        fname = SaveFileDialog1.FileName
        cs("Path") = System.IO.Path.GetDirectoryName(fname)


        '表示順ソート
        vcds.Sort(New CompstrvCardGroup)

        fno = FreeFile()
        Try
            FileOpen(fno, fname, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & fname & "に書けません")
            Exit Sub
        End Try

        Dim scard As strvCard
        For Each scard In vcds
            PrintLine(fno, "BEGIN:VCARD")
            PrintLine(fno, "VERSION:2.1")
            ' Only N, SORT-STRING as SOUND, X-HOBBY, ADR, NOTE and Categories carry the SHIFT_JIS
            ' label. No FN, photo or X-REDUCTION line is written.
            PrintLine(fno, "N;CHARSET=SHIFT_JIS:" & scard.Name & ";;;;")
            PrintLine(fno, "SOUND;X-IRMC-N;CHARSET=SHIFT_JIS:" & scard.SortString)

            If Not scard.Tel Is Nothing Then
                Dim Tels As strTel
                For Each Tels In scard.Tel
                    Dim csb As New StringBuilder
                    csb.Append("TEL")
                    ' In 2.1 form each type becomes its own bare parameter: HOME and VOICE give
                    ' TEL;HOME;VOICE:number.
                    If Not Tels.Types Is Nothing Then csb.Append(";" & Join(Tels.Types, ";"))
                    csb.Append(":" & Tels.Item)
                    PrintLine(fno, csb.ToString)
                Next Tels
            End If

            If Not scard.eMails Is Nothing Then
                Dim Mails As streMail
                For Each Mails In scard.eMails
                    Dim csb As New StringBuilder
                    csb.Append("EMAIL")
                    If Not Mails.Types Is Nothing Then csb.Append(";" & Join(Mails.Types, ";"))
                    csb.Append(":" & Mails.Item)
                    PrintLine(fno, csb.ToString)
                Next Mails
            End If

            ' Here a property is written whenever it is not Nothing, so an empty value still
            ' yields a line such as "BDAY:".
            If Not scard.BirthDay Is Nothing Then PrintLine(fno, "BDAY:" & scard.BirthDay)
            If Not scard.XConstellation Is Nothing Then PrintLine(fno, "X-CONSTELLATION:" & scard.XConstellation)
            If Not scard.XBloodtype Is Nothing Then PrintLine(fno, "X-BLOODTYPE:" & scard.XBloodtype)
            ' Stored \N markers are turned back into real line breaks before SJIS2QP encodes the
            ' text; with CompareMethod.Text, \n is matched too.
            If Not scard.XHobby Is Nothing Then PrintLine(fno, "X-HOBBY;CHARSET=SHIFT_JIS;ENCODING=QUOTED-PRINTABLE:" & SJIS2QP(Replace(scard.XHobby, "\N", vbCrLf, , , CompareMethod.Text)))
            If Not scard.Address Is Nothing Then
                Dim Adrs As strAdr
                For Each Adrs In scard.Address
                    Dim csb As New StringBuilder
                    csb.Append("ADR")
                    If Not Adrs.Types Is Nothing Then csb.Append(";" & Join(Adrs.Types, ";"))
                    csb.Append(";CHARSET=SHIFT_JIS;ENCODING=QUOTED-PRINTABLE:" & SJIS2QP(Replace(Adrs.Item, "\N", vbCrLf, , , CompareMethod.Text)))
                    PrintLine(fno, csb.ToString)
                Next
            End If
            If Not scard.URL Is Nothing Then PrintLine(fno, "URL:" & scard.URL)
            If Not scard.Note Is Nothing Then PrintLine(fno, "NOTE;CHARSET=SHIFT_JIS;ENCODING=QUOTED-PRINTABLE:" & SJIS2QP(Replace(scard.Note, "\N", vbCrLf, , , CompareMethod.Text)))
            ' Categories is written under the X-GN name in this format.
            If Not scard.Categories Is Nothing Then PrintLine(fno, "X-GN;CHARSET=SHIFT_JIS:" & scard.Categories)
            If Not scard.Geo Is Nothing Then PrintLine(fno, "GEO:" & scard.Geo)
            If Not scard.XGno Is Nothing Then PrintLine(fno, "X-GNO:" & scard.XGno)

            'DCMで新規追加されたCLASS属性
            If Not scard.vcClass Is Nothing Then PrintLine(fno, "CLASS:" & scard.vcClass)
            'DCMで新規追加されたREV属性
            If Not scard.Rev Is Nothing Then PrintLine(fno, "REV:" & scard.Rev)

            '最終行
            PrintLine(fno, "END:VCARD")
        Next scard

        ' Nothing is reset after the export, so EditFlag keeps its state.
        FileClose(fno)
    End Sub
End Class
