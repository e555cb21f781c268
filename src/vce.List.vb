' Fills ListView1 with contact cards from vcds in one of three modes: by reading-initial tabs, by
' group tabs, or every card in group order with no tabs. TabControl1 is rebuilt to match the
' chosen mode. Each list routine copies vcds into the shared field vcdstmp, sorts that copy,
' clears the view and adds one row per listed card. tabenabled is held False while the tabs are
' rebuilt. subAllDisable and subAllRestore save and restore control enabled states through btm, so
' they must be called as a pair. The subReadVCard overloads and subReadVCardD each append one
' parsed vCard property line to a ByRef array, and fncNote pulls the value out of a note line.
Option Explicit On 

Partial Public Class vce
    Inherits System.Windows.Forms.Form

    ' 一覧表示
    Private sub subListDisp(ByVal cf As Char, ByVal ce As Char)
        ' Lists cards whose reading starts with a character from cf to ce. Columns are filled in
        ' this order: XReduction, group, Name, SortString, phone, address.
        Dim cntv, cntp As Integer
        Dim str As String
        Dim str2() As String
        ' vcdstmp is a form field rebuilt on every call, so sorting it leaves the order of the
        ' vcds list itself unchanged.
        vcdstmp = New ArrayList

        If vcds IsNot Nothing Then
            For Each card As strvCard In vcds
                vcdstmp.Add(card)
            Next

            ' Rows are added in the order CompstrvCard gives, because the loop below walks this
            ' sorted copy and not vcds.
            vcdstmp.Sort(New CompstrvCard)
        End If

        ListView1.Items.Clear()

        If vcds IsNot Nothing Then
            For Each card As strvCard In vcdstmp
                ' The test is inclusive at both ends. For ChangeKANA's range "ｱ"c to "ｵ"c, a card
                ' whose SortString starts with ｳ is listed and one starting with ｶ is not.
                If card.SortString.Chars(0) >= cf And card.SortString.Chars(0) <= ce Then
                    Dim item1 As ListViewItem = ListView1.Items.Add(card.XReduction)
                    Dim grpno As Integer
                    ' XGno must hold an integer string, because it indexes GroupName. For example,
                    ' XGno "3" with GroupName(3) = "Work" shows "3-Work", and with an empty
                    ' GroupName(3) it shows just "3".
                    If card.XGno <> "" Then
                        grpno = CType(card.XGno, Integer)
                        If GroupName(grpno) <> "" Then
                            item1.SubItems.Add(card.XGno & "-" & GroupName(grpno))
                        Else
                            item1.SubItems.Add(card.XGno)
                        End If
                    Else
                        item1.SubItems.Add("")
                    End If
                    item1.SubItems.Add(card.Name)
                    item1.SubItems.Add(card.SortString)
                    ' A Tel of Nothing adds a blank phone sub-item. An empty Tel array falls into
                    ' Case 0, which adds no sub-item at all.
                    If card.Tel IsNot Nothing Then
                        Select Case card.Tel.Length
                            Case 0
                            Case 1
                                item1.SubItems.Add(card.Tel(0).Item)
                            Case Else
                                ' With several numbers the first one is the default. It is
                                ' replaced by any number tagged PREF, which is upper-cased before
                                ' the compare so "pref" also matches.
                                str = (card.Tel(0).Item)
                                For cntv = 0 To card.Tel.Length - 1
                                    If card.Tel(cntv).Types IsNot Nothing Then
                                        For cntp = 0 To card.Tel(cntv).Types.Length - 1
                                            If card.Tel(cntv).Types(cntp).ToUpper = "PREF" Then
                                                str = (card.Tel(cntv).Item)
                                                ' Exit For leaves only the inner tag loop, so the
                                                ' outer loop keeps going and the last PREF-tagged
                                                ' number wins. If Tel(1) and Tel(2) are both tagged
                                                ' PREF, Tel(2) is shown.
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Next
                                item1.SubItems.Add(str)
                        End Select
                    Else
                        item1.SubItems.Add("")
                    End If

                    ' Only the first address is used, and the column shows its second
                    ' ';'-separated field. For an Item built by subReadVCardD, that field is the
                    ' postal code and the street joined by a space.
                    If card.Address IsNot Nothing AndAlso card.Address(0).Item <> "" Then
                        str2 = card.Address(0).Item.Split(";"c)
                        item1.SubItems.Add(str2(1))
                    Else
                        item1.SubItems.Add("")
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Lists only the cards of one group. gn is a tab index into TabControl1, and the tab's text,
    ''' which ChangeGROUP writes as "number name", supplies the group number. For example, a tab "2
    ''' Friends" lists the cards with XGno "2", and also any with "02", since both sides go through
    ''' CInt.
    ''' </summary>
    Private sub subListDispG(ByVal gn As Integer)
        'グループ
        Dim cntv, cntp As Integer
        Dim str As String
        Dim str2() As String
        vcdstmp = New ArrayList

        If vcds IsNot Nothing Then
            For Each card As strvCard In vcds
                vcdstmp.Add(card)
            Next

            vcdstmp.Sort(New CompstrvCard)
        End If

        ListView1.Items.Clear()

        ' The text before the first space is parsed as the group number, so the tab text must keep
        ' that leading number.
        Dim strr() As String = TabControl1.TabPages(gn).Text.Split(" "c)
        Dim grpno As Integer = CInt(strr(0))
        For Each card As strvCard In vcdstmp
            ' AndAlso stops CInt from running on an empty XGno, which would throw.
            If card.XGno <> "" AndAlso CInt(card.XGno) = grpno Then
                Dim item1 As ListViewItem = ListView1.Items.Add(card.XReduction)
                If card.XGno <> "" Then
                    Dim gn2 As Integer = CType(card.XGno, Integer)
                    If GroupName(gn2) <> "" Then
                        item1.SubItems.Add(card.XGno & "-" & GroupName(gn2))
                    Else
                        item1.SubItems.Add(card.XGno)
                    End If
                Else
                    item1.SubItems.Add("")
                End If
                item1.SubItems.Add(card.Name)
                item1.SubItems.Add(card.SortString)
                ' The phone and address columns follow the same rules as in subListDisp, including
                ' the last-PREF-wins search.
                If card.Tel IsNot Nothing Then
                    Select Case card.Tel.Length
                        Case 0
                        Case 1
                            item1.SubItems.Add(card.Tel(0).Item)
                        Case Else
                            str = (card.Tel(0).Item)
                            For cntv = 0 To card.Tel.Length - 1
                                If card.Tel(cntv).Types IsNot Nothing Then
                                    For cntp = 0 To card.Tel(cntv).Types.Length - 1
                                        If card.Tel(cntv).Types(cntp).ToUpper = "PREF" Then
                                            str = (card.Tel(cntv).Item)
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                            item1.SubItems.Add(str)
                    End Select
                Else
                    item1.SubItems.Add("")
                End If

                If card.Address IsNot Nothing AndAlso card.Address(0).Item <> "" Then
                    str2 = card.Address(0).Item.Split(";"c)
                    item1.SubItems.Add(str2(1))
                Else
                    item1.SubItems.Add("")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists every card with no filter. ChangeNUMBER uses this with an empty tab strip.
    ''' </summary>
    Private sub subListDispN()
        'No
        Dim cntv, cntp As Integer
        Dim str As String
        Dim str2() As String
        vcdstmp = New ArrayList

        If vcds IsNot Nothing Then
            For Each card As strvCard In vcds
                vcdstmp.Add(card)
            Next

            ' CompstrvCardGroup is used here instead of CompstrvCard, so this mode has its own row
            ' order.
            vcdstmp.Sort(New CompstrvCardGroup)
        End If

        ListView1.Items.Clear()

        If vcds IsNot Nothing Then
            For Each card As strvCard In vcdstmp
                Dim item1 As ListViewItem = ListView1.Items.Add(card.XReduction)
                If card.XGno <> "" Then
                    Dim gn2 As Integer = CType(card.XGno, Integer)
                    If GroupName(gn2) <> "" Then
                        item1.SubItems.Add(card.XGno & "-" & GroupName(gn2))
                    Else
                        item1.SubItems.Add(card.XGno)
                    End If
                Else
                    item1.SubItems.Add("")
                End If
                item1.SubItems.Add(card.Name)
                item1.SubItems.Add(card.SortString)
                If card.Tel IsNot Nothing Then
                    Select Case card.Tel.Length
                        Case 0
                        Case 1
                            item1.SubItems.Add(card.Tel(0).Item)
                        Case Else
                            str = (card.Tel(0).Item)
                            For cntv = 0 To card.Tel.Length - 1
                                If card.Tel(cntv).Types IsNot Nothing Then
                                    For cntp = 0 To card.Tel(cntv).Types.Length - 1
                                        If card.Tel(cntv).Types(cntp).ToUpper = "PREF" Then
                                            str = (card.Tel(cntv).Item)
                                            Exit For
                                        End If
                                    Next
                                End If
                            Next
                            item1.SubItems.Add(str)
                    End Select
                Else
                    item1.SubItems.Add("")
                End If

                If card.Address IsNot Nothing AndAlso card.Address(0).Item <> "" Then
                    str2 = card.Address(0).Item.Split(";"c)
                    item1.SubItems.Add(str2(1))
                Else
                    item1.SubItems.Add("")
                End If
            Next

        End If
    End Sub

    Private sub ChangeKANA()
        ' tabenabled stays False from here until the first list is drawn, which covers the tab
        ' changes caused by the Clear and Add calls below.
        tabenabled = False
        'かな
        Dim tp1 As New TabPage
        Dim tp2 As New TabPage
        Dim tp3 As New TabPage
        Dim tp4 As New TabPage
        Dim tp5 As New TabPage
        Dim tp6 As New TabPage
        Dim tp7 As New TabPage
        Dim tp8 As New TabPage
        Dim tp9 As New TabPage
        Dim tp10 As New TabPage
        Dim tp11 As New TabPage
        ' The ten kana tabs are the heads of the kana rows, and a final "A" tab follows them.
        tp1.Text = "あ"
        tp2.Text = "か"
        tp3.Text = "さ"
        tp4.Text = "た"
        tp5.Text = "な"
        tp6.Text = "は"
        tp7.Text = "ま"
        tp8.Text = "や"
        tp9.Text = "ら"
        tp10.Text = "わ"
        tp11.Text = "A"

        ' Clearing first means the tab indexes are 0 for "あ" through 10 for "A" after this block.
        TabControl1.TabPages.Clear()
        TabControl1.TabPages.Add(tp1)
        TabControl1.TabPages.Add(tp2)
        TabControl1.TabPages.Add(tp3)
        TabControl1.TabPages.Add(tp4)
        TabControl1.TabPages.Add(tp5)
        TabControl1.TabPages.Add(tp6)
        TabControl1.TabPages.Add(tp7)
        TabControl1.TabPages.Add(tp8)
        TabControl1.TabPages.Add(tp9)
        TabControl1.TabPages.Add(tp10)
        TabControl1.TabPages.Add(tp11)
        ' Shows the first tab's cards at once, using the half-width katakana range ｱ through ｵ for
        ' the "あ" tab.
        subListDisp("ｱ"c, "ｵ"c)
        tabenabled = True
    End Sub

    ''' <summary>
    ''' Builds one tab for each group that has at least one card, then lists the first of those
    ''' groups.
    ''' </summary>
    Private sub ChangeGROUP()
        tabenabled = False
        ' Both arrays are indexed by group number from 0 to GroupName.Length - 1, so every XGno
        ' must fall in that range.
        Dim tp1(GroupName.Length - 1) As TabPage
        Dim grpno(GroupName.Length - 1) As Integer
        TabControl1.TabPages.Clear()
        If vcds IsNot Nothing Then
            ' With no cards, or with vcds set to Nothing, the tab strip stays empty, nothing is
            ' listed and tabenabled is left False.
            If vcds.Count = 0 Then
                Exit Sub
            End If

            For Each card As strvCard In vcds
                Dim str As String = card.XGno
                If str <> "" Then
                    ' Counts cards per group. For example, if GroupName has 4 entries and the
                    ' cards have XGno "1", "1" and "3", grpno becomes {0, 2, 0, 1}, and only the
                    ' tabs "1 name" and "3 name" are added.
                    grpno(CType(str, Integer)) += 1
                End If
            Next

            For i As Integer = 0 To tp1.Length - 1
                If grpno(i) > 0 Then
                    tp1(i) = New TabPage
                    ' This "number name" text is the format that subListDispG parses to find the
                    ' group.
                    tp1(i).Text = CStr(i) & " " & GroupName(i)
                    TabControl1.TabPages.Add(tp1(i))
                End If
            Next

            ' Index 0 is the first tab added, which is the lowest group number that has cards.
            subListDispG(0)
            tabenabled = True
        End If
    End Sub

    ''' <summary>
    ''' Number mode has no tabs. The list comes from subListDispN, and tabenabled is left False.
    ''' </summary>
    Private sub ChangeNUMBER()
        tabenabled = False
        TabControl1.TabPages.Clear()
        subListDispN()
    End Sub

    ''' <summary>
    ''' Records the current enabled states, disables the toolbar, the menus, the list and the tabs,
    ''' and shows a wait cursor.
    ''' </summary>
    Private sub subAllDisable()
        Me.Cursor = Cursors.WaitCursor
        ListView1.Cursor = Cursors.WaitCursor

        ' btm holds one Boolean per toolbar button in Buttons order, followed by mnuFile, mnuTool,
        ' mnuDisp, ListView1 and TabControl1. A second call before subAllRestore replaces the
        ' saved states with all False.
        btm = New ArrayList
        ' bt is typed Object, so its enabled property is reached through late binding.
        For Each bt As Object In ToolBar1.Buttons
            btm.Add(bt.enabled)
            bt.enabled = False
        Next

        btm.Add(mnuFile.Enabled)
        mnuFile.Enabled = False
        btm.Add(mnuTool.Enabled)
        mnuTool.Enabled = False
        btm.Add(mnuDisp.Enabled)
        mnuDisp.Enabled = False
        btm.Add(ListView1.Enabled)
        ListView1.Enabled = False
        btm.Add(TabControl1.Enabled)
        TabControl1.Enabled = False
    End Sub

    ''' <summary>
    ''' Must follow subAllDisable, with the same number of toolbar buttons present. For example,
    ''' with three buttons, mnuFile is read from btm(3) and TabControl1 from btm(7).
    ''' </summary>
    Private sub subAllRestore()
        Dim i As Integer = 0
        For Each bt As Object In ToolBar1.Buttons
            bt.enabled = btm.Item(i)
            i += 1
        Next

        mnuFile.Enabled = CType(btm.Item(i), Boolean)
        i += 1
        mnuTool.Enabled = CType(btm.Item(i), Boolean)
        i += 1
        mnuDisp.Enabled = CType(btm.Item(i), Boolean)
        i += 1
        ListView1.Enabled = CType(btm.Item(i), Boolean)
        i += 1
        TabControl1.Enabled = CType(btm.Item(i), Boolean)
        i += 1
        ListView1.Cursor = Cursors.Default
        Me.Cursor = Cursors.Default
    End Sub

    Private sub subReadVCard(ByRef strcitm() as strTel, ByVal istr As String, ByVal ver As String)
        Dim cnt As Integer
        ' Each call grows the array by one. cnt is the index of the new last entry, which is 0
        ' when the array starts as Nothing.
        If strcitm Is Nothing Then
            ReDim strcitm(0)
            cnt = 0
        Else
            cnt = strcitm.Length
            ReDim Preserve strcitm(cnt)
        End If

        ' Item takes the text after the last colon, so "TEL;HOME:0123" gives Item "0123". The name
        ' part "TEL;HOME" is split at ';', and its first piece, the property name, is not stored.
        Dim str1() As String = istr.Split(":"c)
        Dim str2() As String = str1(0).Split(";"c)
        strcitm(cnt).Item = str1(UBound(str1))
        If str2.Length > 1 Then
            ' For version "2.1", each parameter is stored whole, so "TEL;HOME;PREF:…" gives Types
            ' {"HOME", "PREF"}. For any other version, only the first parameter is read, split at
            ' commas, keeping the text after "=" or the bare word. So "TEL;TYPE=work,pref:…" gives
            ' {"work", "pref"}, and any key, not only TYPE, contributes its value.
            Select Case ver
                Case "2.1"
                    For i As Integer = 1 To str2.Length - 1
                        Dim j As Integer = 0
                        ' Types grows one element per parameter, starting from a one-element array
                        ' when it is Nothing.
                        If strcitm(cnt).Types Is Nothing Then
                            j = 0
                            ReDim strcitm(cnt).Types(0)
                        Else
                            j = strcitm(cnt).Types.Length
                            ReDim Preserve strcitm(cnt).Types(j)
                        End If
                        strcitm(cnt).Types(j) = str2(i)
                    Next
                Case Else
                    Dim str3() As String = str2(1).Split(","c)
                    Dim str As String
                    Dim str4 As String
                    Dim str5() As String
                    For Each str4 In str3
                        str5 = str4.Split("="c)
                        If str5.Length > 1 Then
                            If str5(0) <> "TYPE" Then
                            End If
                            str = str5(1)
                        Else
                            str = str5(0)
                        End If
                        Dim j As Integer = 0
                        If strcitm(cnt).Types Is Nothing Then
                            j = 0
                            ReDim strcitm(cnt).Types(0)
                        Else
                            j = strcitm(cnt).Types.Length
                            ReDim Preserve strcitm(cnt).Types(j)
                        End If
                        strcitm(cnt).Types(j) = str
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as the TEL overload, but the value is passed through QP2SJIS before it is
    ''' stored.
    ''' </summary>
    Private sub subReadVCard(ByRef strcitm() as strAdr, ByVal istr As String, ByVal ver As String)
        Dim cnt As Integer
        If strcitm Is Nothing Then
            ReDim strcitm(0)
            cnt = 0
        Else
            cnt = strcitm.Length
            ReDim Preserve strcitm(cnt)
        End If

        Dim str1() As String = istr.Split(":"c)
        strcitm(cnt).Item = QP2SJIS(str1(UBound(str1)))

        Dim str2() As String = str1(0).Split(";"c)
        If str2.Length > 1 Then
            Select Case ver
                Case "2.1"
                    For i As Integer = 1 To str2.Length - 1
                        ' In version "2.1", the exact strings "CHARSET=SHIFT_JIS" and
                        ' "ENCODING=QUOTED-PRINTABLE" are not kept as types. The compare is
                        ' case-sensitive, so a lower-case "charset=shift_jis" would be stored.
                        If str2(i) <> "CHARSET=SHIFT_JIS" And _
                            str2(i) <> "ENCODING=QUOTED-PRINTABLE" Then
                            Dim j As Integer = 0
                            If strcitm(cnt).Types Is Nothing Then
                                j = 0
                                ReDim strcitm(cnt).Types(0)
                            Else
                                j = strcitm(cnt).Types.Length
                                ReDim Preserve strcitm(cnt).Types(j)
                            End If
                            strcitm(cnt).Types(j) = str2(i)
                        End If
                    Next
                Case Else
                    Dim str3() As String = str2(1).Split(","c)
                    Dim str As String
                    Dim str4 As String
                    Dim str5() As String
                    For Each str4 In str3
                        str5 = str4.Split("="c)
                        If str5.Length > 1 Then
                            If str5(0) <> "TYPE" Then
                            End If
                            str = str5(1)
                        Else
                            str = str5(0)
                        End If
                        Dim j As Integer = 0
                        If strcitm(cnt).Types Is Nothing Then
                            j = 0
                            ReDim strcitm(cnt).Types(0)
                        Else
                            j = strcitm(cnt).Types.Length
                            ReDim Preserve strcitm(cnt).Types(j)
                        End If
                        strcitm(cnt).Types(j) = str
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as the TEL overload, applied to e-mail lines. The value is stored as found
    ''' after the last colon, with no decoding.
    ''' </summary>
    Private sub subReadVCard(ByRef strcitm() as streMail, ByVal istr As String, ByVal ver As String)
        Dim cnt As Integer
        If strcitm Is Nothing Then
            ReDim strcitm(0)
            cnt = 0
        Else
            cnt = strcitm.Length
            ReDim Preserve strcitm(cnt)
        End If

        Dim str1() As String = istr.Split(":"c)
        Dim str2() As String = str1(0).Split(";"c)
        strcitm(cnt).Item = str1(UBound(str1))

        If str2.Length > 1 Then
            Select Case ver
                Case "2.1"
                    For i As Integer = 1 To str2.Length - 1
                        Dim j As Integer = 0
                        If strcitm(cnt).Types Is Nothing Then
                            j = 0
                            ReDim strcitm(cnt).Types(0)
                        Else
                            j = strcitm(cnt).Types.Length
                            ReDim Preserve strcitm(cnt).Types(j)
                        End If
                        strcitm(cnt).Types(j) = str2(i)
                    Next
                Case Else
                    Dim str3() As String = str2(1).Split(","c)
                    Dim str As String
                    Dim str4 As String
                    Dim str5() As String
                    For Each str4 In str3
                        str5 = str4.Split("="c)
                        If str5.Length > 1 Then
                            If str5(0) <> "TYPE" Then
                            End If
                            str = str5(1)
                        Else
                            str = str5(0)
                        End If
                        Dim j As Integer = 0
                        If strcitm(cnt).Types Is Nothing Then
                            j = 0
                            ReDim strcitm(cnt).Types(0)
                        Else
                            j = strcitm(cnt).Types.Length
                            ReDim Preserve strcitm(cnt).Types(j)
                        End If
                        strcitm(cnt).Types(j) = str
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Parses a structured address line and reduces it to the postal code and street, laid out in
    ''' the field position that the list views read.
    ''' </summary>
    Private sub subReadVCardD(ByRef strcitm() as strAdr, ByVal istr As String, ByVal ver As String)
        Dim cnt As Integer
        If strcitm Is Nothing Then
            ReDim strcitm(0)
            cnt = 0
        Else
            cnt = strcitm.Length
            ReDim Preserve strcitm(cnt)
        End If

        Dim str1() As String = istr.Split(":"c)
        Dim str2() As String = str1(0).Split(";"c)

        Dim tmps As String = QP2SJIS(str1(UBound(str1)))
        ' Fields follow the vCard ADR order: PO box, extended, street, locality, region, postal
        ' code, country. Index 2 is the street and index 5 is the postal code, and any fields
        ' after index 5 are ignored.
        Dim ste() As String = tmps.Split(";"c)
        ' With no ';' in the value the entry is still appended, but Item stays Nothing. The list
        ' views compare that equal to "" and show a blank address. A shorter value is padded with
        ' empty fields up to the postal code.
        If ste.Length > 1 Then
            If ste.Length < 6 Then ReDim Preserve ste(5)
            Dim adr As String = ste(5)
            ' The leading ';' places the text at split index 1 for the list views. For example,
            ' "PO;EXT;STREET;CITY;REGION;CODE;COUNTRY" gives Item ";CODE STREET", and a padded
            ' "a;b" gives "; ".
            strcitm(cnt).Item = ";" & adr & " " & ste(2)
        End If

        ' The parameters are handled exactly as in the address overload of subReadVCard, whatever
        ' the value held.
        If str2.Length > 1 Then
            Select Case ver
                Case "2.1"
                    For i As Integer = 1 To str2.Length - 1
                        If str2(i) <> "CHARSET=SHIFT_JIS" And _
                            str2(i) <> "ENCODING=QUOTED-PRINTABLE" Then
                            Dim j As Integer = 0
                            If strcitm(cnt).Types Is Nothing Then
                                j = 0
                                ReDim strcitm(cnt).Types(0)
                            Else
                                j = strcitm(cnt).Types.Length
                                ReDim Preserve strcitm(cnt).Types(j)
                            End If
                            strcitm(cnt).Types(j) = str2(i)
                        End If
                    Next
                Case Else
                    Dim str3() As String = str2(1).Split(","c)
                    Dim str As String
                    Dim str4 As String
                    Dim str5() As String
                    For Each str4 In str3
                        str5 = str4.Split("="c)
                        If str5.Length > 1 Then
                            If str5(0) <> "TYPE" Then
                            End If
                            str = str5(1)
                        Else
                            str = str5(0)
                        End If
                        Dim j As Integer = 0
                        If strcitm(cnt).Types Is Nothing Then
                            j = 0
                            ReDim strcitm(cnt).Types(0)
                        Else
                            j = strcitm(cnt).Types.Length
                            ReDim Preserve strcitm(cnt).Types(j)
                        End If
                        strcitm(cnt).Types(j) = str
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns everything after the first colon of a property line, or Nothing when the line has no
    ''' colon.
    ''' </summary>
    Private Function fncNote(ByVal s As String) as string
        Dim st() As String = s.Split(":"c)
        ' A line ending in a colon, such as "NOTE:", splits into two pieces and returns "", not
        ' Nothing.
        If st.Length <= 1 Then
            Return Nothing
        Else
            '１個目は項目ID
            Dim st2(st.Length - 2) As String
            For i As Integer = 1 To st.Length - 1
                st2(i - 1) = st(i)
            Next
            ' Joining the pieces back with ":" keeps any colons inside the value, so "NOTE:a:b"
            ' gives "a:b".
            Return Join(st2, ":")
        End If
    End Function

End Class
