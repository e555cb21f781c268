' Reads vCard files into a list of strvCard records, numbers each card and shows the list in the
' main form. OpenSub asks before dropping unsaved edits and lets the user pick a file. CheckModels
' then chooses between ReadvCardD and ReadvCard. Both readers parse the file line by line through
' a Select Case on the property name, and both end in ReductionCheck. ReductionCheck gives each
' card a free number below 500 and leaves its table of used numbers in mems. The form fields
' GroupName, mems, vcds and ButtonStatus carry results to ListDisp and CreateSub, which adds
' single cards later.
Option Strict On
Option Explicit On 

Imports System.Drawing.Printing
Imports System.IO

Partial Public Class vce
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each card is built in wk between BEGIN and END and is added to the result only at END, so a
    ''' card left open at the end of the file is dropped. On a BEGIN or END error the loop stops,
    ''' and the cards finished so far are still numbered and returned. The result is Nothing if
    ''' ReductionCheck runs out of numbers.
    ''' </summary>
    Private Function ReadvCard(ByVal fname As String, ByRef ercd As Integer) As ArrayList
        Dim wk As strvCard
        Dim fno As Integer, sfile As String
        Dim enmVer As String = ";:"
        Dim enmv As Char() = enmVer.ToCharArray
        Dim sarr() As String
        Dim groupNo As Integer
        Dim i As Integer
        Dim cols() As String

        ' The form is disabled before the Try, and the Finally block re-enables it.
        fno = FreeFile()
        subAllDisable()
        Try
            FileOpen(fno, fname, OpenMode.Input, OpenAccess.Read)
            ' GroupName is rebuilt for every file with indexes 0 to 19. Each END fills it from the
            ' card's X-GNO number and category.
            ReDim GroupName(19)
            ' chkFlag is 0 outside a card and 1 between BEGIN and END.
            Dim chkFlag As Integer = 0

            'ercd = 0 : OK
            '     = 1 : BEGION(err)
            '     = 2 : END(err)
            ercd = 0
            Dim rt As New ArrayList
            While Not EOF(fno)
                sfile = LineInput(fno)
' The PHOTO branch jumps back here with a line it has already read, so that line is parsed without
' another LineInput.
R100:
                ' Splitting on both ';' and ':' puts the property name in sarr(0) and parameters
                ' before values. For example, "TEL;CELL:123" gives {"TEL", "CELL", "123"} and
                ' "VERSION:2.1" gives {"VERSION", "2.1"}. Names match in any case because of
                ' ToUpper.
                sarr = sfile.Split(enmv)
                If sarr Is Nothing Then GoTo R150

                Select Case sarr(0).ToUpper
                    Case "BEGIN"
                        ' A second BEGIN before END sets ercd to 1.
                        If chkFlag <> 0 Then
                            ercd = 1
                            GoTo R200
                        End If
                        chkFlag = 1
                        wk = New strvCard
                        wk.Begin = sarr(1)

                    Case "END"
                        If chkFlag <> 1 Then
                            ercd = 2
                            GoTo R200
                        End If
                        ' X-GNO "3" with category "Friends" sets GroupName(3) to "Friends". A card
                        ' with no X-GNO is put in group "0", and GroupName(0) is cleared.
                        If wk.XGno <> "" Then
                            groupNo = CInt(wk.XGno)
                            GroupName(groupNo) = wk.Categories
                        Else
                            wk.XGno = "0"
                            GroupName(0) = ""
                        End If
                        chkFlag = 0
                        rt.Add(wk)

                    Case "VERSION"
                        wk.Version = sarr(1)
                    Case "PRODID"
                        wk.ProductId = sarr(1)
                    Case "N"
                        ' With no parameters the line starts "N:", so sarr(1) is the name. With
                        ' one parameter, as in "N;CHARSET=X:Name", sarr(2) is the name and also
                        ' sets FullName. Only the first name component is kept: "N:Yamada;Taro"
                        ' gives "Yamada".
                        If sfile(1) = ":"c Then
                            wk.Name = sarr(1)
                        Else
                            wk.Name = sarr(2)
                            wk.FullName = sarr(2)
                        End If
                    Case "FN"
                        wk.FullName = sarr(1)
                    Case "SORT-STRING"
                        wk.SortString = sarr(1)
                    Case "NICKNAME"
                        wk.NickName = sarr(1)
                    Case "ORG"
                        ' Org always has two slots. "ORG:Company;Dept" gives Org(0) = "Company"
                        ' and Org(1) = "Dept". With one component, Org(1) stays empty.
                        ReDim wk.Org(1)
                        wk.Org(0) = sarr(1)
                        If sarr.Length > 2 Then wk.Org(1) = sarr(2)
                    Case "TITLE"
                        wk.Title = sarr(1)
                    Case "TEL"
                        ' TEL, ADR and EMAIL hand the whole raw line to subReadVCard with the
                        ' version read so far. A VERSION line that comes after them is not seen by
                        ' them.
                        subReadVCard(wk.Tel, sfile, wk.Version)
                    Case "ADR"
                        subReadVCard(wk.Address, sfile, wk.Version)

                    Case "EMAIL"
                        subReadVCard(wk.eMails, sfile, wk.Version)
                    Case "URL"
                        wk.URL = fncNote(sfile)
                    Case "ROLE"
                        wk.Role = sarr(1)
                    Case "BDAY"
                        wk.BirthDay = sarr(1)
                    Case "NOTE"
                        ' Only version "2.1" text goes through QP2SJIS. Other versions keep what
                        ' fncNote returns.
                        If wk.Version = "2.1" Then
                            wk.Note = QP2SJIS(fncNote(sfile))
                        Else
                            wk.Note = fncNote(sfile)
                        End If
                    Case "REV"
                        wk.Rev = sarr(1)
                    Case "X-REDUCTION"
                        wk.XReduction = sarr(1)
                    Case "X-HOBBY"
                        If wk.Version = "2.1" Then
                            wk.XHobby = QP2SJIS(fncNote(sfile))
                        Else
                            wk.XHobby = fncNote(sfile)
                        End If
                    ' The group number stored here is read at END to index GroupName.
                    Case "X-GNO"
                        wk.XGno = sarr(1)
                    Case "X-GN"
                        ' The category is taken from sarr(2), after one parameter. An X-GN line
                        ' without a parameter leaves Categories as it was.
                        If sarr.Length > 2 Then wk.Categories = sarr(2)

                    Case "X-CONSTELLATION"
                        wk.XConstellation = sarr(1)
                    Case "X-BLOODTYPE"
                        wk.XBloodtype = sarr(1)
                    ' CLASS and X-CLASS fill the same field, so whichever line comes later wins.
                    Case "CLASS"
                        wk.vcClass = sarr(1)
                    Case "X-CLASS"
                        wk.vcClass = sarr(1)
                    Case "GEO"
                        wk.Geo = sarr(1)

                    ' CATEGORIES and X-GN both write Categories. The later line decides what END
                    ' stores in GroupName.
                    Case "CATEGORIES"
                        wk.Categories = sarr(1)
                    Case "SOUND"
                        Dim strcol() As String
                        Dim lbl() As String
                        ' Parameters after SOUND go into Sound, and the first value field becomes
                        ' SortString. Example: "SOUND;A;B:x;y" gives Sound = {A, B} and SortString =
                        ' "x". This replaces any earlier SORT-STRING.
                        strcol = sfile.Split(New Char() {":"c})
                        lbl = strcol(0).Split(New Char() {";"c})
                        If lbl.Length > 1 Then
                            ReDim wk.Sound(lbl.Length - 2)
                            For i = 1 To lbl.Length - 1
                                wk.Sound(i - 1) = lbl(i)
                            Next
                        End If
                        cols = strcol(1).Split(New Char() {";"c})
                        wk.SortString = cols(0)
                    Case "PHOTO"
                        Dim photoWk As New Text.StringBuilder
                        Dim xx() As String
                        Dim fstFlg As Boolean = False

                        ' Photo keeps the header line, and PhotoData starts with the text after
                        ' its first ':'. Continuation lines start with a space and are appended
                        ' with that space kept. Each one after the first is preceded by CRLF, and
                        ' blank lines are skipped. Example: "PHOTO;X:AAA", " BBB", " CCC" gives
                        ' "AAA BBB" + CRLF + " CCC".
                        wk.Photo = sfile
                        xx = sfile.Split(New Char() {":"c})
                        If xx.Length > 1 Then
                            photoWk.Append(xx(1))
                        End If
                        While Not EOF(fno)
                            Dim addPhotoData As String
                            addPhotoData = LineInput(fno)
                            If addPhotoData = "" Then
                            ElseIf addPhotoData(0) = " "c Then
                                If fstFlg Then
                                    photoWk.Append(vbCrLf)
                                Else
                                    fstFlg = True
                                End If
                                photoWk.Append(addPhotoData)
                            Else
                                ' The first line that does not start with a space ends the photo.
                                ' It is parsed at R100 as the next property so it is not lost.
                                wk.PhotoData = photoWk.ToString
                                sfile = addPhotoData
                                GoTo R100
                            End If
                        End While
                        ' Reached only when the file ends inside the photo data.
                        wk.PhotoData = photoWk.ToString
                    Case Else
                        ' Unrecognised lines are kept raw in Others, in the order read. The array
                        ' grows by one slot for each line.
                        Dim r As Integer = 0
                        If wk.Others Is Nothing Then
                            ReDim wk.Others(r)
                        Else
                            r = wk.Others.Length
                            ReDim Preserve wk.Others(r)
                        End If
                        wk.Others(r) = sfile
                End Select
R150:
            End While
R200:
            ' Numbering also runs after a BEGIN or END error, so a partial list comes back
            ' numbered.
            rt = ReductionCheck(rt)
            Return rt
        Finally
            ' An exception while reading still closes the file and gives the window back.
            FileClose(fno)
            subAllRestore()
        End Try
    End Function

    ''' <summary>
    ''' Works like ReadvCard with these differences: ADR goes to subReadVCardD, a 2.1 NOTE joins
    ''' continued lines first, and the memory number comes from X-NO instead of X-REDUCTION.
    ''' </summary>
    Private Function ReadvCardD(ByVal fname As String, ByRef ercd As Integer) As ArrayList
        Dim wk As strvCard
        Dim fno As Integer, sfile As String
        Dim enmVer As String = ";:"
        Dim enmv As Char() = enmVer.ToCharArray
        Dim sarr() As String
        Dim groupNo As Integer
        Dim i As Integer
        Dim cols() As String

        fno = FreeFile()
        subAllDisable()
        Try
            FileOpen(fno, fname, OpenMode.Input, OpenAccess.Read)
            ReDim GroupName(19)
            Dim chkFlag As Integer = 0

            'ercd = 0 : OK
            '     = 1 : BEGION(err)
            '     = 2 : END(err)
            ercd = 0
            Dim rt As New ArrayList
            While Not EOF(fno)
                sfile = LineInput(fno)
R100:
                sarr = sfile.Split(enmv)
                If sarr Is Nothing Then GoTo R150

                Select Case sarr(0).ToUpper
                    Case "BEGIN"
                        If chkFlag <> 0 Then
                            ercd = 1
                            GoTo R200
                        End If
                        chkFlag = 1
                        wk = New strvCard
                        wk.Begin = sarr(1)

                    Case "END"
                        If chkFlag <> 1 Then
                            ercd = 2
                            GoTo R200
                        End If
                        If wk.XGno <> "" Then
                            groupNo = CInt(wk.XGno)
                            GroupName(groupNo) = wk.Categories
                        Else
                            wk.XGno = "0"
                            GroupName(0) = ""
                        End If
                        chkFlag = 0
                        rt.Add(wk)

                    Case "VERSION"
                        wk.Version = sarr(1)
                    Case "PRODID"
                        wk.ProductId = sarr(1)
                    Case "N"
                        If sfile(1) = ":"c Then
                            wk.Name = sarr(1)
                        Else
                            wk.Name = sarr(2)
                            wk.FullName = sarr(2)
                        End If
                    Case "FN"
                        wk.FullName = sarr(1)
                    Case "SORT-STRING"
                        wk.SortString = sarr(1)
                    Case "NICKNAME"
                        wk.NickName = sarr(1)
                    Case "ORG"
                        ReDim wk.Org(1)
                        wk.Org(0) = sarr(1)
                        If sarr.Length > 2 Then wk.Org(1) = sarr(2)
                    Case "TITLE"
                        wk.Title = sarr(1)
                    Case "TEL"
                        subReadVCard(wk.Tel, sfile, wk.Version)
                    Case "ADR"
                        ' Only ADR uses the separate subReadVCardD; TEL and EMAIL still go through
                        ' subReadVCard.
                        subReadVCardD(wk.Address, sfile, wk.Version)

                    Case "EMAIL"
                        subReadVCard(wk.eMails, sfile, wk.Version)

                    Case "URL"
                        wk.URL = fncNote(sfile)
                    Case "ROLE"
                        wk.Role = sarr(1)
                    Case "BDAY"
                        wk.BirthDay = sarr(1)
                    Case "NOTE"
                        If wk.Version = "2.1" Then
                            ' A trailing '=' marks a continued line. The '=' is removed and the
                            ' next line appended, until a line is empty or does not end in '=';
                            ' that last line is still appended. Example: "NOTE;X:AB=", "CD=", "EF"
                            ' becomes "NOTE;X:ABCDEF" before decoding.
                            If sfile.Substring(sfile.Length - 1) = "=" Then
                                sfile = sfile.Substring(0, sfile.Length - 1)
                                While Not EOF(fno)
                                    Dim sPhoneData As String
                                    sPhoneData = LineInput(fno)
                                    If sPhoneData <> "" AndAlso sPhoneData.Substring(sPhoneData.Length - 1) = "=" Then
                                        sPhoneData = sPhoneData.Substring(0, sPhoneData.Length - 1)
                                        sfile = sfile & sPhoneData
                                    Else
                                        sfile = sfile & sPhoneData
                                        Exit While
                                    End If
                                End While
                            End If
                            wk.Note = QP2SJIS(fncNote(sfile))
                        Else
                            wk.Note = fncNote(sfile)
                        End If
                    Case "REV"
                        wk.Rev = sarr(1)
                    Case "X-NO"
                        ' An empty X-NO becomes "0". ReductionCheck then treats the card as owning
                        ' slot 0 instead of giving it a free number.
                        If sarr(1) = "" Then sarr(1) = "0"
                        wk.XReduction = sarr(1)
                    Case "X-HOBBY"
                        If wk.Version = "2.1" Then
                            wk.XHobby = QP2SJIS(fncNote(sfile))
                        Else
                            wk.XHobby = fncNote(sfile)
                        End If
                    Case "X-GNO"
                        wk.XGno = sarr(1)
                    Case "X-GN"
                        If sarr.Length > 2 Then wk.Categories = sarr(2)

                    Case "X-CONSTELLATION"
                        wk.XConstellation = sarr(1)
                    Case "X-BLOODTYPE"
                        wk.XBloodtype = sarr(1)
                    Case "CLASS"
                        wk.vcClass = sarr(1)
                    Case "X-CLASS"
                        wk.vcClass = sarr(1)
                    Case "GEO"
                        wk.Geo = sarr(1)
                    Case "CATEGORIES"
                        wk.Categories = sarr(1)
                    Case "SOUND"
                        Dim strcol() As String
                        Dim lbl() As String
                        strcol = sfile.Split(New Char() {":"c})
                        lbl = strcol(0).Split(New Char() {";"c})
                        If lbl.Length > 1 Then
                            ReDim wk.Sound(lbl.Length - 2)
                            For i = 1 To lbl.Length - 1
                                wk.Sound(i - 1) = lbl(i)
                            Next
                        End If
                        cols = strcol(1).Split(New Char() {";"c})
                        wk.SortString = cols(0)
                    Case "PHOTO"
                        Dim photoWk As New Text.StringBuilder
                        Dim xx() As String
                        Dim fstFlg As Boolean = False

                        wk.Photo = sfile
                        xx = sfile.Split(New Char() {":"c})
                        If xx.Length > 1 Then
                            photoWk.Append(xx(1))
                        End If
                        While Not EOF(fno)
                            Dim addPhotoData As String
                            addPhotoData = LineInput(fno)
                            If addPhotoData = "" Then
                            ElseIf addPhotoData(0) = " "c Then
                                If fstFlg Then
                                    photoWk.Append(vbCrLf)
                                Else
                                    fstFlg = True
                                End If
                                photoWk.Append(addPhotoData)
                            Else
                                wk.PhotoData = photoWk.ToString
                                sfile = addPhotoData
                                GoTo R100
                            End If
                        End While
                        wk.PhotoData = photoWk.ToString
                    Case Else
                        Dim r As Integer = 0
                        If wk.Others Is Nothing Then
                            ReDim wk.Others(r)
                        Else
                            r = wk.Others.Length
                            ReDim Preserve wk.Others(r)
                        End If
                        wk.Others(r) = sfile
                End Select
R150:
            End While
R200:
            rt = ReductionCheck(rt)
            Return rt
        Finally
            ' An exception while reading still closes the file and gives the window back.
            FileClose(fno)
            subAllRestore()
        End Try
    End Function

    ''' <summary>
    ''' The first pass marks in mem every number below 500 already held by a card. Numbers of 500 or
    ''' more show a message and are left unmarked. The second pass gives each card with a blank or
    ''' too-large number the lowest free slot at or after candi, and candi only moves forward.
    ''' Example: numbers "0", "", "2", "700" mark 0 and 2; the blank gets 1, and 700 skips 1 and 2
    ''' to get 3.
    ''' </summary>
    Private Function ReductionCheck(ByVal vcx As ArrayList) As ArrayList
        Dim retvc As New ArrayList
        Dim candi As Integer = 0
        Dim cnt As Integer
        Dim mem(499) As Boolean
        Dim vc As strvCard
        For cnt = 0 To mem.Length - 1
            mem(cnt) = False
        Next

        For Each vc In vcx
            If vc.XReduction <> "" Then
                Dim t As Integer = CInt(vc.XReduction)
                If t >= 500 Then
                    MsgBox(vc.Name & vbCrLf & "のメモリ番号が500を越えていますので、再設定します。")
                    Continue For
                End If
                mem(t) = True
            End If
        Next

        cnt = 0
        ' Every card, changed or not, is written back at lbl_continue, so the new numbers end up
        ' in the list.
        For cnt = 0 To vcx.Count - 1
            vc = CType(vcx(cnt), strvCard)
            If vc.XReduction = "" Then GoTo lbl_nonred
            Dim t As Integer = CInt(vc.XReduction)
            If t < 500 Then GoTo lbl_continue

            'Numbering assign!
            Do While mem(candi)
                candi = candi + 1
                ' When candi reaches 500 there is no free slot left. Nothing is returned, and mems
                ' is left as it was.
                If candi >= 500 Then
                    MsgBox("データの件数が500を越えています。500以内にしてください。")
                    Return Nothing
                End If
            Loop

            'assign
            vc.XReduction = CStr(candi)
            mem(candi) = True


            GoTo lbl_continue
lbl_nonred:
            Do While mem(candi)
                candi = candi + 1
                If candi >= 500 Then
                    MsgBox("データの件数が500を越えています。500以内にしてください。")
                    Return Nothing
                End If
            Loop
            vc.XReduction = CStr(candi)
            mem(candi) = True

lbl_continue:
            vcx(cnt) = vc
        Next
        ' mems keeps the table of used numbers so CreateSub and Form2 see which slots are taken.
        mems = mem
        ' The list returned is the same ArrayList that was passed in, changed in place.
        Return vcx
    End Function

    ''' <summary>
    ''' The file is counted as Models.DoCoMo as soon as any line starts with exactly "X-NO:" in
    ''' upper case at column 0. Otherwise it stays Models.au. The choice picks which reader OpenSub
    ''' calls.
    ''' </summary>
    Private Function CheckModels(ByVal FileName As String) As Models
        Dim fno As Integer, sfile As String
        fno = FreeFile()
        FileOpen(fno, FileName, OpenMode.Input, OpenAccess.Read)
        CheckModels = Models.au
        While Not EOF(fno)
            sfile = LineInput(fno)
            If sfile.IndexOf("X-NO:") = 0 Then
                CheckModels = Models.DoCoMo
                Exit While
            End If
        End While

        FileClose(fno)
        Exit Function
    End Function
    Private Sub OpenSub()
        ' If edits are unsaved and the user does not answer Yes, nothing changes.
        If EditFlag Then
            If MsgBox("編集中のデータを破棄してもいいですか？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
            EditFlag = False
        End If

        Dim Reg As New clsConfig("Open")
        Dim ercd As Integer
        ' The last folder used is remembered: the folder of the chosen file.
        Dim dn As String = Reg("Path")

        If dn <> "" Then
            ' Reset clears earlier dialog settings, so the title, filter and folder are set after
            ' it.
            Me.OpenFileDialog1.Reset()
            Me.OpenFileDialog1.InitialDirectory = dn
        End If
        Me.OpenFileDialog1.Title = "vCardファイル読込み"
        Me.OpenFileDialog1.Filter = _
           "VCF files (*.vcf)|*.vcf|All files (*.*)|*.*"
        Me.OpenFileDialog1.FilterIndex = 1
        If dn <> "" Then Me.OpenFileDialog1.InitialDirectory = dn
        If Me.OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Reg("Path") = Path.GetDirectoryName(Me.OpenFileDialog1.FileName)
            ' fname records the opened file for the rest of the form.
            fname = Me.OpenFileDialog1.FileName
            ' ModelInfo records which format the list came from. vcds holds the result, which is
            ' Nothing if numbering failed.
            Dim Model As Models = CheckModels(Me.OpenFileDialog1.FileName)
            Select Case Model
                Case Models.DoCoMo
                    ModelInfo = Models.DoCoMo
                    vcds = ReadvCardD(Me.OpenFileDialog1.FileName, ercd)
                Case Models.au
                    ModelInfo = Models.au
                    vcds = ReadvCard(Me.OpenFileDialog1.FileName, ercd)
            End Select
            ' A misplaced BEGIN or END ends the read; the cards read before it are listed.
            If ercd <> 0 Then MsgBox("BEGINとENDの対応が正しくありません。" & vbCrLf & "その前までのデータを読み込みました。")
            'Enable MenuItems
            Me.mnuSave.Enabled = True
            ' The save, export and renumber menus are enabled even when the read stopped early.
            Me.mnuExport.Enabled = True
            Me.mnuNamedSave.Enabled = True
            Me.mnuMemRenum.Enabled = True
            'Clear ListView
            Me.ListView1.Items.Clear()
            'Enable ToolBar
            Me.ToolBar1.Buttons.Item(frmMainButtons.Save).Enabled = True
            ' The kana button is shown pushed and disabled because kana is the mode being set, and
            ' the number and group buttons are left free to switch.
            Me.ToolBar1.Buttons.Item(frmMainButtons.Del).Enabled = False
            Me.ToolBar1.Buttons.Item(frmMainButtons.NUMBER).Pushed = False
            Me.ToolBar1.Buttons.Item(frmMainButtons.GROUP).Pushed = False
            Me.ToolBar1.Buttons.Item(frmMainButtons.KANA).Pushed = True
            ' ListDisp branches on ButtonStatus, so it is set to kana before the display mode is
            ' changed.
            ButtonStatus = eDispMode.KANA
            Me.ToolBar1.Buttons.Item(frmMainButtons.KANA).Enabled = False
            Me.ToolBar1.Buttons.Item(frmMainButtons.NUMBER).Enabled = True
            Me.ToolBar1.Buttons.Item(frmMainButtons.GROUP).Enabled = True
            ChangeDispMode(eDispMode.KANA)
        End If
    End Sub

    ''' <summary>
    ''' The Open menu item and any other caller of OpenSub share the same checks and dialog.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        OpenSub()
    End Sub

    ''' <summary>
    ''' Closing the form is the whole of this menu action.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the list for the tab that is currently selected.
    ''' </summary>
    Private Sub ListDisp()
        ListDisp(Me.TabControl1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Number mode ignores the tab. Kana mode takes its range from TabControl1.SelectedIndex, while
    ''' group mode uses the tab argument.
    ''' </summary>
    Private Sub ListDisp(ByVal tab As Integer)
        If ButtonStatus = eDispMode.NUMBER Then
            subListDispN()
            GoTo exitResult
        End If

        If ButtonStatus = eDispMode.KANA Then
            Select Case Me.TabControl1.SelectedIndex
                ' Each tab gives a first and last half-width kana letter for subListDisp. For
                ' example, tab 1 covers ｶ to ｺ, and tab 10 covers the characters '!' to '}'.
                Case 0 : subListDisp("ｱ"c, "ｵ"c)
                Case 1 : subListDisp("ｶ"c, "ｺ"c)
                Case 2 : subListDisp("ｻ"c, "ｿ"c)
                Case 3 : subListDisp("ﾀ"c, "ﾄ"c)
                Case 4 : subListDisp("ﾅ"c, "ﾉ"c)
                Case 5 : subListDisp("ﾊ"c, "ﾎ"c)
                Case 6 : subListDisp("ﾏ"c, "ﾓ"c)
                Case 7 : subListDisp("ﾔ"c, "ﾖ"c)
                Case 8 : subListDisp("ﾗ"c, "ﾛ"c)
                Case 9 : subListDisp("ﾜ"c, "ﾝ"c)
                Case 10 : subListDisp("!"c, "}"c)
            End Select
        Else
            subListDispG(tab)
        End If
exitResult:
        ' The delete button is disabled after every list refresh.
        Me.ToolBar1.Buttons.Item(frmMainButtons.Del).Enabled = False
    End Sub

    ''' <summary>
    ''' Form2 starts from an empty strvCard and the used-number table mems. On OK the new card is
    ''' added to vcds, its number is marked used, the menus are enabled and EditFlag is set.
    ''' </summary>
    Private Sub CreateSub()
        Dim frm As Form2
        Dim param As strvCard

        frm = New Form2(param, mems)
        If frm.ShowDialog() = DialogResult.OK Then
            ' When no file has been loaded, the list is created and the kana button is set up as
            ' after a read. ButtonStatus is not changed here.
            If vcds Is Nothing Then
                vcds = New ArrayList
                Me.ToolBar1.Buttons.Item(frmMainButtons.KANA).Pushed = True
                Me.ToolBar1.Buttons.Item(frmMainButtons.KANA).Enabled = False
                Me.ToolBar1.Buttons.Item(frmMainButtons.NUMBER).Enabled = True
                Me.ToolBar1.Buttons.Item(frmMainButtons.GROUP).Enabled = True
            End If
            vcds.Add(frm.vCard)

            Dim wk As strvCard = frm.vCard
            ' Marking the number keeps mems in step with vcds, as ReductionCheck left it after a
            ' read.
            mems(CInt(wk.XReduction)) = True

            ChangeDispMode(wk)
            Me.mnuSave.Enabled = True
            Me.mnuExport.Enabled = True
            Me.mnuNamedSave.Enabled = True
            Me.mnuMemRenum.Enabled = True
            Me.ToolBar1.Buttons.Item(frmMainButtons.Save).Enabled = True
            EditFlag = True
        End If
        ' The file named by photofile is deleted whether the dialog ended with OK or not. A
        ' failure only shows the error message.
        If photofile <> "" Then
            Try
                System.IO.File.Delete(photofile)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Selects the item at index rt and moves focus to the list. An index of -1 or one beyond the
    ''' item count is ignored.
    ''' </summary>
    Private Sub CurPosSet(ByVal rt As Integer)
        If rt > -1 AndAlso rt < ListView1.Items.Count Then
            ListView1.Items.Item(rt).Selected = True
            ListView1.Focus()
        End If
    End Sub

End Class
