' Handles the contact list form's tab switching, list double-click editing, group renaming from a
' tab, renumbering, and enabling of the delete and edit controls by selection, and writes every
' card in vcds to a CSV file. Export runs from mnuCSVOut_Click through OutCSV, which prepares
' SaveFileDialog1 with the directory remembered in clsConfig, to subCSVSave, which sorts vcds,
' writes a header from ConstItems and then one row per card. The ef flag travels the whole path;
' "E" changes the dialog title and writes the telephone columns as Excel formulas. The form state
' shared here is vcds, EditFlag, tabenabled and GroupName, and the write is bracketed by
' subAllDisable and subAllRestore.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms
Partial Public Class vce
	Inherits System.Windows.Forms.Form
    
	' 他のタブに切り替え
	Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
		' While tabenabled is False a tab change is ignored and ListDisp is not run.
		If tabenabled = False Then
			Exit Sub
		End If
		ListDisp()
	End Sub

    ''' <summary>
    ''' A double-click on the list opens the same edit path as the edit commands, through subEdit.
    ''' </summary>
    Private Sub ListView1_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        subEdit()
    End Sub

    Private Sub TabControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.DoubleClick
        ' Renaming is allowed only while the group button is pushed.
        If ToolBar1.Buttons(frmMainButtons.GROUP).Pushed Then
            Dim f As New SetGroupNameSub
            ' The tab text is read as "number name". Its first space-separated part is converted
            ' to Int32 implicitly under Option Strict Off, so a non-numeric prefix throws
            ' InvalidCastException.
            Dim s() As String = TabControl1.SelectedTab.Text.Split(" "c)
            Dim Gn As Int32 = s(0)
            f.GroupName = GroupName(Gn)
            f.GroupNumber = Gn
            If f.ShowDialog() = DialogResult.OK Then
                ' The text is rebuilt in the same "number name" form that the split above parses,
                ' so a later double-click still finds the number.
                TabControl1.SelectedTab.Text = f.GroupNumber + " " + f.GroupName
                ' The new name reaches GroupName and the Categories of every card, as after an edit.
                GroupName(Gn) = f.GroupName
                subGroupNameSync()
                ListDisp()
            End If
            f = Nothing
            ' EditFlag is set once the dialog closes, whether or not OK was pressed.
            EditFlag = True
        End If
    End Sub  ' タブのナンバーを指定するフォームへ

	' ListView1の選択状態の変更
	Private Sub ListView1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
		' The delete button and the three delete and edit menu items are enabled only while a
		' contact is selected.
		If ListView1.SelectedIndices.Count = 0 Then
			ToolBar1.Buttons.Item(frmMainButtons.Del).Enabled = False
			mnuDelete.Enabled = False
			cmnuDel.Enabled = False
			cmnuEdit.Enabled = False
		Else
			ToolBar1.Buttons.Item(frmMainButtons.Del).Enabled = True
			mnuDelete.Enabled = True
			cmnuDel.Enabled = True
			cmnuEdit.Enabled = True
		End If
	End Sub

    Private Sub mnuMemRenum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMemRenum.Click
        ' MemRenum returns the renumbered collection, which replaces vcds outright.
        vcds = MemRenum(vcds)
        ' The slot table is rebuilt from the new numbers, so a card added next gets a free one.
        ReductionCheck(vcds)
        EditFlag = True
        ' The list is emptied before ChangeDispMode, so the old rows with their old numbers are
        ' not left on display.
        ListView1.Items.Clear()
        ChangeDispMode()
    End Sub

    Private Sub mnuCSVOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCSVOut.Click
        OutCSV("")
    End Sub


    ''' <summary>
    ''' ef is "E" for the Excel variant and "" for plain CSV. Only the dialog title and the
    ''' telephone columns differ between the two.
    ''' </summary>
    Private Sub OutCSV(ByVal ef As String)
        Dim cf As New clsConfig("Save.CSV")
        Dim File As String
        Dim fname() As String
        Dim extg() As String
        ' The "Path" value in the Save.CSV config holds the directory of the last export. When it
        ' is set, Reset clears the dialog, including FileName, before the directory is applied.
        Dim d As String = cf("Path")
        If d <> "" Then
            SaveFileDialog1.Reset()
            SaveFileDialog1.InitialDirectory = d
        End If
        If ef = "E" Then
            SaveFileDialog1.Title = "CSV for Excel保存"
        Else
            SaveFileDialog1.Title = "CSV保存"
        End If
        ' This swaps the extension of any name left in the dialog. For example, C:\a\b.vcf gives
        ' {"b","vcf"} and becomes C:\a\b.csv. An empty name, or one without a dot, splits into a
        ' single part and is left unchanged.
        fname = SaveFileDialog1.FileName.Split("\"c)
        extg = fname(fname.Length - 1).Split("."c)
        If extg.Length > 1 Then
            extg(extg.Length - 1) = "csv"
            fname(fname.Length - 1) = Join(extg, ".")
            SaveFileDialog1.FileName = Join(fname, "\")
        End If
        SaveFileDialog1.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            File = SaveFileDialog1.FileName
            ' The chosen directory is saved so the next export opens there.
            cf("Path") = System.IO.Path.GetDirectoryName(File)
            subCSVSave(File, ef)
        End If
    End Sub


#Region "CSV保存部分"

    ''' <summary>
    ''' CRLF pairs become the literal text \crlf so a multi-line field stays on one CSV line. A lone
    ''' CR or LF is not replaced, and Nothing becomes "".
    ''' </summary>
    Private Function ChangeCRLF(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace(ControlChars.CrLf, "\crlf")
    End Function

    ''' <summary>
    ''' This reverses ChangeCRLF: each \crlf becomes a CRLF pair again, and Nothing becomes "".
    ''' </summary>
    Private Function RevChangeCRLF(ByVal s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("\crlf", ControlChars.CrLf)
    End Function

    ''' <summary>
    ''' A value holding a comma is put in double quotes, its own quotes doubled, so it stays one
    ''' column. Other values are written as they are.
    ''' </summary>
    Private Function CSVText(ByVal s As String) As String
        ' Only a comma triggers quoting. For example, a,"b becomes "a,""b", while a value with
        ' quotes but no comma passes through unchanged. Nothing comes back as Nothing, and Join
        ' writes it as an empty column.
        If s Is Nothing OrElse s.IndexOf(","c) < 0 Then Return s
        Return """" & s.Replace("""", """""") & """"
    End Function

    Private Sub subCSVSave(ByVal csvfname As String, ByVal ef As String)

        Dim fnum As Integer
        Dim cnt As Integer
        Dim sline() As String
        Dim cl As strvCard


        ' The UI is disabled for the whole write. subAllRestore is called both on the open-failure
        ' path and after the close.
        subAllDisable()

        ' vcds is sorted in place, so rows come out in CompstrvCardGroup order and the in-memory
        ' order changes too.
        vcds.Sort(New CompstrvCardGroup) ' 再ソート

        '1)ファイルを開く
        fnum = FreeFile()
        Try
            ' Output mode creates the file or truncates an existing one. If the open fails, the UI
            ' is restored and the message names the file.
            FileOpen(fnum, csvfname, OpenMode.Output, OpenAccess.Write, OpenShare.Default, -1)
        Catch e As Exception
            subAllRestore()
            MsgBox(e.Message + ControlChars.NewLine + csvfname + "に書けません")
            Exit Sub
        End Try

        '2)項目見出しを書く
        PrintLine(fnum, Join(ConstItems, ","))

        '3)データを書く
        For Each cl In vcds
            ' Each row is sized to ConstItems, so every row has as many columns as the header. Any
            ' column not filled below stays "". The indices used run up to 36.
            ReDim sline(UBound(ConstItems))
            For cnt = 0 To UBound(sline)
                sline(cnt) = ""
            Next cnt

            ' XReduction, like BirthDay, Rev, XGno and the other plain fields further down, is
            ' written without CSVText.
            sline(0) = cl.XReduction
            sline(1) = CSVText(cl.Name)
            sline(2) = CSVText(cl.FullName)
            sline(3) = CSVText(cl.SortString)
            ' Org fills at most two columns, 4 and 5. Any further elements are dropped.
            If cl.Org IsNot Nothing Then

                If cl.Org.Length < 2 Then
                    sline(4) = CSVText(cl.Org(0))
                Else
                    sline(4) = CSVText(cl.Org(0))
                    sline(5) = CSVText(cl.Org(1))
                End If
            End If
            sline(6) = CSVText(cl.Title)
            '電話
            If cl.Tel IsNot Nothing Then


                ' Only the first three are written. Each case fills its columns from the first one
                ' up.
                Select Case cl.Tel.Length
                    ' Telephone numbers and their joined types are always quoted, comma or not.
                    ' For example, Item 012 with Types {HOME,VOICE} gives "012" in column 7 and
                    ' "HOME;VOICE" in column 8. With ef "E", column 7 becomes ="012", which Excel
                    ' reads as a text formula and keeps the leading zero. Only the first three
                    ' entries are written.
                    Case 0
                        '0件
                    Case 1
                        sline(7) = """" + cl.Tel(0).Item + """"
                        If cl.Tel(0).Types IsNot Nothing Then sline(8) = """" + Join(cl.Tel(0).Types, ";") + """"
                        If ef = "E" Then
                            sline(7) = "=" + sline(7)
                        End If
                    Case 2
                        sline(7) = """" + cl.Tel(0).Item + """"
                        If cl.Tel(0).Types IsNot Nothing Then sline(8) = """" + Join(cl.Tel(0).Types, ";") + """"
                        sline(9) = """" + cl.Tel(1).Item + """"
                        If cl.Tel(1).Types IsNot Nothing Then sline(10) = """" + Join(cl.Tel(1).Types, ";") + """"
                        If ef = "E" Then
                            sline(7) = "=" + sline(7)
                            sline(9) = "=" + sline(9)
                        End If
                    Case Is >= 3
                        sline(7) = """" + cl.Tel(0).Item + """"
                        If cl.Tel(0).Types IsNot Nothing Then sline(8) = """" + Join(cl.Tel(0).Types, ";") + """"
                        sline(9) = """" + cl.Tel(1).Item + """"
                        If cl.Tel(1).Types IsNot Nothing Then sline(10) = """" + Join(cl.Tel(1).Types, ";") + """"
                        sline(11) = """" + cl.Tel(2).Item + """"
                        If cl.Tel(2).Types IsNot Nothing Then sline(12) = """" + Join(cl.Tel(2).Types, ";") + """"
                        If ef = "E" Then
                            sline(7) = "=" + sline(7)
                            sline(9) = "=" + sline(9)
                            sline(11) = "=" + sline(11)
                        End If
                End Select
            End If

            '住所
            If cl.Address IsNot Nothing Then

                Select Case cl.Address.Length
                    Case 0
                        '0件
                    Case 1
                        ' Semicolons are trimmed only at the ends. For example, ;;Street;City;;
                        ' becomes Street;City. The value then has its CRLFs encoded and is quoted
                        ' if it holds a comma. Addresses use columns 13 to 18 in item and type
                        ' pairs.
                        If cl.Address(0).Item IsNot Nothing Then sline(13) = CSVText(ChangeCRLF(cl.Address(0).Item.Trim(";"c)))
                        If cl.Address(0).Types IsNot Nothing Then sline(14) = """" + Join(cl.Address(0).Types, ";") + """"
                    Case 2
                        If cl.Address(0).Item IsNot Nothing Then sline(13) = CSVText(ChangeCRLF(cl.Address(0).Item.Trim(";"c)))
                        If cl.Address(0).Types IsNot Nothing Then sline(14) = """" + Join(cl.Address(0).Types, ";") + """"
                        If cl.Address(1).Item IsNot Nothing Then sline(15) = CSVText(ChangeCRLF(cl.Address(1).Item.Trim(";"c)))
                        If cl.Address(1).Types IsNot Nothing Then sline(16) = """" + Join(cl.Address(1).Types, ";") + """"
                    Case Is >= 3
                        If cl.Address(0).Item IsNot Nothing Then sline(13) = CSVText(ChangeCRLF(cl.Address(0).Item.Trim(";"c)))
                        If cl.Address(0).Types IsNot Nothing Then sline(14) = """" + Join(cl.Address(0).Types, ";") + """"
                        If cl.Address(1).Item IsNot Nothing Then sline(15) = CSVText(ChangeCRLF(cl.Address(1).Item.Trim(";"c)))
                        If cl.Address(1).Types IsNot Nothing Then sline(16) = """" + Join(cl.Address(1).Types, ";") + """"
                        If cl.Address(2).Item IsNot Nothing Then sline(17) = CSVText(ChangeCRLF(cl.Address(2).Item.Trim(";"c)))
                        If cl.Address(2).Types IsNot Nothing Then sline(18) = """" + Join(cl.Address(2).Types, ";") + """"
                End Select
            End If
            '電子メール
            If cl.eMails IsNot Nothing Then


                ' E-mails fill columns 19 to 24 in item and type pairs, and no more than three are
                ' written. The address is quoted only if it contains a comma, but the types are
                ' always quoted.
                Select Case cl.eMails.Length
                    Case 0
                        '0件
                    Case 1
                        sline(19) = CSVText(cl.eMails(0).Item)
                        If cl.eMails(0).Types IsNot Nothing Then sline(20) = """" + Join(cl.eMails(0).Types, ";") + """"
                    Case 2
                        sline(19) = CSVText(cl.eMails(0).Item)
                        If cl.eMails(0).Types IsNot Nothing Then sline(20) = """" + Join(cl.eMails(0).Types, ";") + """"
                        sline(21) = CSVText(cl.eMails(1).Item)
                        If cl.eMails(1).Types IsNot Nothing Then sline(22) = """" + Join(cl.eMails(1).Types, ";") + """"
                    Case Is >= 3
                        sline(19) = CSVText(cl.eMails(0).Item)
                        If cl.eMails(0).Types IsNot Nothing Then sline(20) = """" + Join(cl.eMails(0).Types, ";") + """"
                        sline(21) = CSVText(cl.eMails(1).Item)
                        If cl.eMails(1).Types IsNot Nothing Then sline(22) = """" + Join(cl.eMails(1).Types, ";") + """"
                        sline(23) = CSVText(cl.eMails(2).Item)
                        If cl.eMails(2).Types IsNot Nothing Then sline(24) = """" + Join(cl.eMails(2).Types, ";") + """"
                End Select
            End If


            sline(25) = CSVText(cl.URL)
            sline(26) = CSVText(cl.Role)
            sline(27) = cl.BirthDay
            sline(28) = cl.Rev
            ' XHobby and Note at column 36 are the other fields that get CRLF encoding, so
            ' multi-line text keeps each card on one line.
            If cl.XHobby IsNot Nothing Then sline(29) = CSVText(ChangeCRLF(cl.XHobby))
            sline(30) = cl.XGno
            sline(31) = cl.XConstellation
            sline(32) = cl.XBloodtype
            sline(33) = cl.vcClass
            sline(34) = cl.Geo
            ' For example, a Categories value of A,B is written as "A,B", so it stays in column
            ' 35.
            sline(35) = CSVText(cl.Categories)
            If cl.Note IsNot Nothing Then sline(36) = CSVText(ChangeCRLF(cl.Note))
            ' Join writes Nothing entries as empty columns, so the row keeps its full column
            ' count.
            PrintLine(fnum, Join(sline, ","))
        Next cl

        '4)クローズ
        FileClose(fnum)
        ' The UI is re-enabled only after FileClose, once the file has been written out.
        subAllRestore()
    End Sub

#End Region
End Class
