' Shows one address-book entry in an edit dialog and builds the edited result. Form2_Load copies
' the record given to the constructor (vcd) into the controls, decoding vCard-style values such as
' TEL and EMAIL type lists, the ADR field, "\N"-escaped text, the yyyyMMdd birthday and the GEO
' query string. cmdOK_Click checks the reading, asks for a memory number when the entry is new,
' and writes the controls back into the vCard field in the same encodings. Almost every change
' handler sets ChangeFlag and enables OK, and Form2_Closing refuses to close while ChangeFlag is
' set, so cmdOK_Click and a confirmed cmdCANCEL_Click clear it before closing. Helper buttons work
' out the constellation from the birthday, open the URL, and show or enter map coordinates.
Option Strict On
Option Explicit On 

Imports vce.Assistor.Tool

Public Class Form2

    ''' <summary>
    ''' Started in Form2_Load with txtName as the source box and txtFURIKANA as the reading box, and
    ''' set to half-width katakana with half-width characters allowed.
    ''' </summary>
    Private mclsKana As New AstKana
    ''' <summary>
    ''' The result of the dialog. Only cmdOK_Click writes into this structure, and it skips fields
    ''' whose controls are empty (URL, Note, XHobby, BirthDay, Geo, address and others), so those
    ''' fields keep whatever the structure held before.
    ''' </summary>
    Friend vCard As Module1.strvCard
    ''' <summary>
    ''' Slot availability from the caller. It is only passed on to the setMem dialog when a new
    ''' entry needs a memory number.
    ''' </summary>
    Public mems() As Boolean

    ''' <summary>
    ''' The record being edited, set by the constructor. Form2_Load fills the controls from it, and
    ''' cmdOK_Click checks its XReduction to tell a new entry from an existing one.
    ''' </summary>
    Dim vcd As strvCard
    Dim btm As ArrayList

    ''' <summary>
    ''' Datum of the shown coordinates. Form2_Load sets it from the GEO datum and the SetPosition
    ''' dialog can replace it. It decides whether cmdMAPDISP_Click converts with ConvWT and which
    ''' datum cmdOK_Click writes.
    ''' </summary>
    Dim MapKind As eMAPKind
    ''' <summary>
    ''' True once any control has changed after loading. While it is true, Form2_Closing cancels
    ''' every close, so it must be cleared before Close is called.
    ''' </summary>
    Private ChangeFlag As Boolean
    ''' <summary>
    ''' Working copy of the group names, indexed by group number. cmdEditGroup_Click replaces it and
    ''' cmdOK_Click copies it back to Module1.GroupName, so group edits are dropped if the dialog is
    ''' cancelled.
    ''' </summary>
    Dim gname() As String   'グループ名

    ''' <summary>
    ''' Image loaded from the decoded photo file. It is disposed right after being cloned into
    ''' NorOrgImg.
    ''' </summary>
    Private NorImg As Bitmap
    ''' <summary>
    ''' Clone shown in PictureBox1. It is disposed in Form2_Closing once the form is allowed to
    ''' close.
    ''' </summary>
    Private NorOrgImg As Bitmap

    ''' <summary>
    ''' An empty XReduction in vc marks a new entry; ms is the slot availability passed on to
    ''' setMem.
    ''' </summary>
    Friend Sub New(ByVal vc As Module1.strvCard, ByVal ms() As Boolean)
        MyBase.New()

        '----------------------------------------
        'Windows フォーム デザイナでサポートに必要です。
        '
        ' 注意: 次のように Windows フォーム エディタでは InitializeComponent() の内側に追加したコード
        ' は変更される可能性があります。
        '      ここでは InitializeComponent メソッド内に
        '      コードを追加しないでください。
        InitializeComponent()

        ' Only this copy is read by the form. The edited result goes to vCard, not back to vcd.
        vcd = vc
        mems = ms       'メモリの空き情報
    End Sub

    '----------------------------------------
    'この関数はフォーム編集中の操作ロックを目的とする
    Private Sub subAllDisable()
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
    End Sub

    '----------------------------------------
    'この関数はフォーム編集中の操作ロック解除を目的とする
    Private Sub subAllRestore()
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the controls from vcd. Setting control values here fires the TextChanged and
    ''' SelectedIndexChanged handlers, which set ChangeFlag and enable OK. Both are therefore reset
    ''' at each exit of this method: after the early return for a new entry and at the end.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared so that the shared photo path holds only this record's decoded photo, if it has
        ' one.
        photofile = ""
        '-----------------------------------------
        '画面の初期化
        Me.combADRTYPE.SelectedIndex = 0
        Me.combTELTYPE1.SelectedIndex = 0
        Me.combTELTYPE2.SelectedIndex = 0
        Me.combTELTYPE3.SelectedIndex = 0
        Me.combEMAILTYPE1.SelectedIndex = 0
        Me.combEMAILTYPE2.SelectedIndex = 0
        Me.combEMAILTYPE3.SelectedIndex = 0
        Me.cmbSTAR.SelectedIndex = 0
        Me.cmbBLOODTYPE.SelectedIndex = 0
        ' The type lists start disabled. The TextChanged handler of the matching text box enables
        ' each one once its text is set below or typed by the user.
        Me.combADRTYPE.Enabled = False
        Me.combTELTYPE1.Enabled = False
        Me.combTELTYPE2.Enabled = False
        Me.combTELTYPE3.Enabled = False
        Me.combEMAILTYPE1.Enabled = False
        Me.combEMAILTYPE2.Enabled = False
        Me.combEMAILTYPE3.Enabled = False

        'カナ入力の設定
        Me.mclsKana.StartKanaWatch(Me.txtName, Me.txtFURIKANA)
        Me.mclsKana.KanaMode = ImeMode.KatakanaHalf
        Me.mclsKana.HalfCharEnabled = True
        'グループ名の読み込み
        Me.gname = Module1.GroupName
        Dim i As Integer        'カウンタ
        ' The item index equals the group number, so SelectedIndex serves directly as XGno. For
        ' example, an empty name at position 2 shows as "2", and the name X at position 3 shows as
        ' "3-X".
        For i = 0 To Me.gname.Length - 1
            If Me.gname(i) = "" Then
                Me.combGROUPNO.Items.Add(i)
            Else
                Me.combGROUPNO.Items.Add(i.ToString & "-" & Me.gname(i))
            End If
        Next i

        ' An empty memory number marks a new record. The fields stay blank and group 0 is chosen;
        ' the flags are reset because the SelectedIndex changes above have already set them.
        If vcd.XReduction = "" Then
            'メモリ番号が無い場合のみ情報を消す
            Me.combGROUPNO.SelectedIndex = 0
            Me.ChangeFlag = False
            Me.cmdOK.Enabled = False
            Return      '処理を抜けます。
        Else
            ' The number is shown as stored, and cmdOK_Click writes this box back into XReduction.
            Me.txtNUMBER.Text = vcd.XReduction
            ' XGno is a number string used as the list index, which works because of the numbering
            ' above.
            Me.combGROUPNO.SelectedIndex = CInt(vcd.XGno)
        End If

        Me.txtName.Text = vcd.Name
        Me.txtFURIKANA.Text = vcd.SortString

        'リビジョンの設定
        If vcd.Rev <> "" Then
            ' REV is read as yyyyMMddThhmmss: the character at position 8 (the T) is skipped, and
            ' the value is shown as yyyy/MM/dd  hh:mm:ss. A value too short for these positions
            ' throws, and the box is left empty.
            Try
                Me.txtREV.Text = vcd.Rev.Substring(0, 4) & "/" & vcd.Rev.Substring(4, 2) & "/" & vcd.Rev.Substring(6, 2) & "  " & vcd.Rev.Substring(9, 2) & ":" & vcd.Rev.Substring(11, 2) & ":" & vcd.Rev.Substring(13, 2)
            Catch Exp As Exception
                Me.txtREV.Text = ""
            End Try
        End If

        'シークレット
        If vcd.vcClass <> "" Then
            ' Only PUBLIC and PRIVATE, in any case, change the check box; any other class leaves
            ' it as designed.
            Select Case vcd.vcClass.ToUpper
                Case "PUBLIC"
                    Me.chkSecret.Checked = False
                Case "PRIVATE"
                    Me.chkSecret.Checked = True
            End Select
        End If

        'TEL
        If vcd.Tel IsNot Nothing AndAlso vcd.Tel.Length > 0 Then
            'TEL1
            Me.txtTEL1.Text = vcd.Tel(0).Item
            ' Each type of the first number is checked in turn. PREF ticks the radio button, and
            ' the other known types pick a list entry, with the last one winning if several are
            ' present. For example, {"WORK","PREF"} gives index 2 and a ticked rdoTEL1, while an
            ' unknown type such as VOICE leaves index 0. Types are lower-cased first, so the case
            ' written by cmdOK_Click does not matter.
            If vcd.Tel(0).Types IsNot Nothing Then
                Dim j1 As Integer
                Dim s1 As String
                Me.combTELTYPE1.SelectedIndex = 0
                For j1 = 0 To vcd.Tel(0).Types.Length - 1
                    s1 = vcd.Tel(0).Types(j1).ToLower
                    Select Case s1
                        Case "pref"
                            Me.rdoTEL1.Checked = True
                        Case "home"
                            Me.combTELTYPE1.SelectedIndex = 1
                        Case "work"
                            Me.combTELTYPE1.SelectedIndex = 2
                        Case "fax"
                            Me.combTELTYPE1.SelectedIndex = 3
                        Case "cell"
                            Me.combTELTYPE1.SelectedIndex = 4
                        Case "pcs"
                            Me.combTELTYPE1.SelectedIndex = 5
                    End Select
                Next j1
            End If
            'TEL2
            If vcd.Tel.Length > 1 Then
                Me.txtTEL2.Text = vcd.Tel(1).Item
                If vcd.Tel(1).Types IsNot Nothing Then
                    Dim j1 As Integer
                    Dim s1 As String
                    Me.combTELTYPE2.SelectedIndex = 0
                    For j1 = 0 To vcd.Tel(1).Types.Length - 1
                        s1 = vcd.Tel(1).Types(j1).ToLower
                        Select Case s1
                            Case "pref"
                                Me.rdoTEL2.Checked = True
                            Case "home"
                                Me.combTELTYPE2.SelectedIndex = 1
                            Case "work"
                                Me.combTELTYPE2.SelectedIndex = 2
                            Case "fax"
                                Me.combTELTYPE2.SelectedIndex = 3
                            Case "cell"
                                Me.combTELTYPE2.SelectedIndex = 4
                            Case "pcs"
                                Me.combTELTYPE2.SelectedIndex = 5
                        End Select
                    Next j1
                End If
                'TEL3
                If vcd.Tel.Length > 2 Then
                    Me.txtTEL3.Text = vcd.Tel(2).Item
                    If vcd.Tel(2).Types IsNot Nothing Then
                        Dim j1 As Integer
                        Dim s1 As String
                        Me.combTELTYPE3.SelectedIndex = 0
                        For j1 = 0 To vcd.Tel(2).Types.Length - 1
                            s1 = vcd.Tel(2).Types(j1).ToLower
                            Select Case s1
                                Case "pref"
                                    Me.rdoTEL3.Checked = True
                                Case "home"
                                    Me.combTELTYPE3.SelectedIndex = 1
                                Case "work"
                                    Me.combTELTYPE3.SelectedIndex = 2
                                Case "fax"
                                    Me.combTELTYPE3.SelectedIndex = 3
                                Case "cell"
                                    Me.combTELTYPE3.SelectedIndex = 4
                                Case "pcs"
                                    Me.combTELTYPE3.SelectedIndex = 5
                            End Select
                        Next j1
                    End If
                End If
            End If
        End If

        'eMails
        If vcd.eMails IsNot Nothing AndAlso vcd.eMails.Length > 0 Then
            'EMAIL1
            Me.txtEMAIL1.Text = vcd.eMails(0).Item
            ' E-mail types use a different index order from the phone list: 1 cell, 2 pcs, 3 home,
            ' 4 school, 5 work. INTERNET matches no case and leaves index 0, which cmdOK_Click
            ' writes back as INTERNET.
            If vcd.eMails(0).Types IsNot Nothing Then
                Dim j1 As Integer
                Dim s1 As String
                Me.combEMAILTYPE1.SelectedIndex = 0
                For j1 = 0 To vcd.eMails(0).Types.Length - 1
                    s1 = vcd.eMails(0).Types(j1).ToLower
                    Select Case s1
                        Case "pref"
                            Me.rdoEMAIL1.Checked = True
                        Case "cell"
                            Me.combEMAILTYPE1.SelectedIndex = 1
                        Case "pcs"
                            Me.combEMAILTYPE1.SelectedIndex = 2
                        Case "home"
                            Me.combEMAILTYPE1.SelectedIndex = 3
                        Case "school"
                            Me.combEMAILTYPE1.SelectedIndex = 4
                        Case "work"
                            Me.combEMAILTYPE1.SelectedIndex = 5
                    End Select
                Next j1
            End If
            'EMAIL2
            If vcd.eMails.Length > 1 Then
                Me.txtEMAIL2.Text = vcd.eMails(1).Item
                If vcd.eMails(1).Types IsNot Nothing Then
                    Dim j1 As Integer
                    Dim s1 As String
                    Me.combEMAILTYPE2.SelectedIndex = 0
                    For j1 = 0 To vcd.eMails(1).Types.Length - 1
                        s1 = vcd.eMails(1).Types(j1).ToLower
                        Select Case s1
                            Case "pref"
                                Me.rdoEMAIL2.Checked = True
                            Case "cell"
                                Me.combEMAILTYPE2.SelectedIndex = 1
                            Case "pcs"
                                Me.combEMAILTYPE2.SelectedIndex = 2
                            Case "home"
                                Me.combEMAILTYPE2.SelectedIndex = 3
                            Case "school"
                                Me.combEMAILTYPE2.SelectedIndex = 4
                            Case "work"
                                Me.combEMAILTYPE2.SelectedIndex = 5
                        End Select
                    Next j1
                End If
                'EMAIL3
                If vcd.eMails.Length > 2 Then
                    Me.txtEMAIL3.Text = vcd.eMails(2).Item
                    If vcd.eMails(2).Types IsNot Nothing Then
                        Dim j1 As Integer
                        Dim s1 As String
                        Me.combEMAILTYPE3.SelectedIndex = 0
                        For j1 = 0 To vcd.eMails(2).Types.Length - 1
                            s1 = vcd.eMails(2).Types(j1).ToLower
                            Select Case s1
                                Case "pref"
                                    Me.rdoEMAIL3.Checked = True
                                Case "cell"
                                    Me.combEMAILTYPE3.SelectedIndex = 1
                                Case "pcs"
                                    Me.combEMAILTYPE3.SelectedIndex = 2
                                Case "home"
                                    Me.combEMAILTYPE3.SelectedIndex = 3
                                Case "school"
                                    Me.combEMAILTYPE3.SelectedIndex = 4
                                Case "work"
                                    Me.combEMAILTYPE3.SelectedIndex = 5
                            End Select
                        Next j1
                    End If
                End If
            End If
        End If

        '住所
        If vcd.Address IsNot Nothing Then
            ' Only the first address is shown. Its item is split on semicolons, and the second
            ' field holds the text, with "\N" turned into line breaks; this matches the
            ' ";text;;;;;" layout that cmdOK_Click writes.
            If vcd.Address(0).Item <> "" Then
                Me.combADRTYPE.SelectedIndex = 0
                Dim Tmp() As String
                Tmp = vcd.Address(0).Item.Split(";"c)
                If Tmp.Length > 0 Then
                    Dim Tmp2() As String
                    Tmp2 = Split(Tmp(1), "\N", -1, CompareMethod.Text)
                    Me.txtADDRESS.Text = Join(Tmp2, vbNewLine)
                End If
                ' Only the first type decides; "POSTAL", unknown and missing types keep index 0.
                If vcd.Address(0).Types IsNot Nothing Then
                    Select Case vcd.Address(0).Types(0).ToLower
                        Case "home"
                            Me.combADRTYPE.SelectedIndex = 1
                        Case "work"
                            Me.combADRTYPE.SelectedIndex = 2
                    End Select
                End If
            End If
        End If

        'URL
        If vcd.URL IsNot Nothing Then
            If vcd.URL <> "" Then Me.txtURL.Text = vcd.URL
        End If

        'Note
        If vcd.Note IsNot Nothing Then
            If vcd.Note <> "" Then
                Dim s(), t As String
                Dim Msg As String = ""

                ' Each "\N" piece is followed by a line break, so the box ends with one.
                ' EscapedLines trims it again on save: "a\Nb" shows as a, b and a trailing break,
                ' and is saved as "a\Nb" again.
                s = Split(vcd.Note, "\N", -1, CompareMethod.Text)
                For Each t In s
                    Msg &= t & vbNewLine
                Next
                Me.txtMEMO.Text = Msg
            End If
        End If

        'XHobby    'My追加
        If vcd.XHobby IsNot Nothing Then
            If vcd.XHobby <> "" Then
                Dim s(), t As String
                Dim Msg As String = ""

                ' Same decoding as the memo above.
                s = Split(vcd.XHobby, "\N", -1, CompareMethod.Text)
                For Each t In s
                    Msg &= t & vbNewLine
                Next
                Me.txtHOBBY.Text = Msg
            End If
        End If

        '誕生日
        If vcd.BirthDay IsNot Nothing AndAlso vcd.BirthDay <> "" Then
            ' Read at the fixed positions yyyyMMdd, the layout cmdOK_Click writes by padding month
            ' and day to two digits.
            Me.txtBYEAR.Text = vcd.BirthDay.Substring(0, 4)
            Me.txtBMONTH.Text = vcd.BirthDay.Substring(4, 2)
            Me.txtBDAY.Text = vcd.BirthDay.Substring(6, 2)
        End If

        '星座
        If vcd.XConstellation IsNot Nothing Then
            If vcd.XConstellation <> "" Then
                ' Indexes 1 to 12 follow the zodiac order starting with ARISE, which is matched as
                ' spelled and is also what cmdOK_Click writes. An unknown name keeps index 0.
                Select Case vcd.XConstellation.ToUpper
                    Case "ARISE"
                        Me.cmbSTAR.SelectedIndex = 1
                    Case "TAURUS"
                        Me.cmbSTAR.SelectedIndex = 2
                    Case "GEMINI"
                        Me.cmbSTAR.SelectedIndex = 3
                    Case "CANCER"
                        Me.cmbSTAR.SelectedIndex = 4
                    Case "LEO"
                        Me.cmbSTAR.SelectedIndex = 5
                    Case "VIRGO"
                        Me.cmbSTAR.SelectedIndex = 6
                    Case "LIBRA"
                        Me.cmbSTAR.SelectedIndex = 7
                    Case "SCORPIO"
                        Me.cmbSTAR.SelectedIndex = 8
                    Case "SAGITTARIUS"
                        Me.cmbSTAR.SelectedIndex = 9
                    Case "CAPRICORN"
                        Me.cmbSTAR.SelectedIndex = 10
                    Case "AQUARIUS"
                        Me.cmbSTAR.SelectedIndex = 11
                    Case "PISCES"
                        Me.cmbSTAR.SelectedIndex = 12
                End Select
            End If
        End If

        '血液型
        If vcd.XBloodtype IsNot Nothing Then
            If vcd.XBloodtype <> "" Then
                ' Index 0 stays for no blood type. The four known groups take indexes 1 to 4, the
                ' same ones cmdOK_Click maps back.
                Select Case vcd.XBloodtype.ToUpper
                    Case "A"
                        Me.cmbBLOODTYPE.SelectedIndex = 1
                    Case "B"
                        Me.cmbBLOODTYPE.SelectedIndex = 2
                    Case "O"
                        Me.cmbBLOODTYPE.SelectedIndex = 3
                    Case "AB"
                        Me.cmbBLOODTYPE.SelectedIndex = 4
                End Select
            End If
        End If

        '座標系
        If vcd.Geo IsNot Nothing Then
            If vcd.Geo <> "" Then
                Dim s() As String
                ' GEO is read by position as datum, unit, lat and lon, the order cmdOK_Click
                ' writes, and each value is the text after its "=". A string with fewer parts or
                ' another order does not fit these indexes.
                Dim s2() As String = vcd.Geo.Split("&"c)
                Dim lath As String = s2(2).Split("="c)(1)
                Dim lonh As String = s2(3).Split("="c)(1)
                Dim datum As String = s2(0).Split("="c)(1)
                Dim unit As String = s2(1).Split("="c)(1)
                Dim ido(3), keido(3) As Integer
                ' Unit 1 means decimal degrees, split into degrees, minutes, seconds and
                ' hundredths of a second. For example, 35.5001 gives 35, then 0.5001*60 = 30.006
                ' gives 30, then 0.006*60 = 0.36 gives 0, then 0.36*100 = 36, shown as 35.30.0.36.
                ' Floating-point error may shift the last part by one.
                If unit = "1" Then
                    Dim lat, lon As Double
                    lat = CDbl(lath)
                    lon = CDbl(lonh)

                    ido(0) = CInt(Int(lat))
                    lat = (lat - ido(0)) * 60 : ido(1) = CInt(Int(lat))
                    lat = (lat - ido(1)) * 60 : ido(2) = CInt(Int(lat))
                    lat = (lat - ido(2)) * 100 : ido(3) = CInt(lat)

                    keido(0) = CInt(Int(lon))
                    lon = (lon - keido(0)) * 60 : keido(1) = CInt(Int(lon))
                    lon = (lon - keido(1)) * 60 : keido(2) = CInt(Int(lon))
                    lon = (lon - keido(2)) * 100 : keido(3) = CInt(lon)
                Else
                    ' Any other unit is taken as the dotted form +dd.mm.ss.hh that cmdOK_Click
                    ' writes: the plus signs are trimmed and the four parts are read in order. The
                    ' loop reuses the counter i declared for the group list.
                    s = lath.Trim("+"c).Split("."c)
                    s2 = lonh.Trim("+"c).Split("."c)
                    For i = 0 To 3
                        ido(i) = CInt(s(i))
                        keido(i) = CInt(s2(i))
                    Next
                End If
                ' Datum 1 is the Tokyo datum; every other value is treated as WGS84.
                If datum = "1" Then
                    Me.lblMAP.Text = "測地系 : Tokyo97(旧日本測地系)"
                    Me.MapKind = eMAPKind.Tokyo
                Else
                    Me.lblMAP.Text = "測地系 : WGS84(世界測地系)"
                    Me.MapKind = eMAPKind.Wgs87
                End If
                ' Setting these boxes fires their TextChanged handlers, which enable the map
                ' button.
                Me.txtHOKUI.Text = ido(0).ToString & "." & ido(1).ToString & "." & ido(2).ToString & "." & ido(3).ToString
                Me.txtTOUKEI.Text = keido(0).ToString & "." & keido(1).ToString & "." & keido(2).ToString & "." & keido(3).ToString
            End If
        End If

        '写真
        If vcd.Photo IsNot Nothing AndAlso vcd.Photo <> "" Then
            ' The decoded result is assigned to photofile, and Module1.photofile is then opened as
            ' an image file.
            If vcd.PhotoData IsNot Nothing AndAlso vcd.PhotoData <> "" Then
                photofile = Base64Decode(vcd.PhotoData)
                '画像を代入します
                Me.NorImg = CType(Bitmap.FromFile(Module1.photofile), Bitmap)
                ' The clone is kept for display and the loaded bitmap is disposed at once;
                ' NorOrgImg itself is disposed in Form2_Closing.
                Me.NorOrgImg = CType(Me.NorImg.Clone, Bitmap)
                Me.PictureBox1.Image = Me.NorOrgImg
                Me.NorImg.Dispose()
            End If
        End If

        ' Loading fired the change handlers, so the flags are reset to mark the form as unchanged.
        Me.ChangeFlag = False
        Me.cmdOK.Enabled = False
    End Sub

    '誕生日による星座計算
    Private Sub cmdCONSTELLATION_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCONSTELLATION.Click
        Dim BDAY As Integer

        ' The button is enabled only while both boxes have text, and the KeyPress handlers limit
        ' typed input to digits.
        If Me.txtBMONTH.Text <> "" And Me.txtBDAY.Text <> "" Then
            BDAY = CInt(Me.txtBDAY.Text)
            Select Case CInt(Me.txtBMONTH.Text)
                Case 1
                    If BDAY < 20 Then
                        Me.cmbSTAR.SelectedIndex = 10
                    Else
                        Me.cmbSTAR.SelectedIndex = 11
                    End If
                Case 2
                    If BDAY < 19 Then
                        Me.cmbSTAR.SelectedIndex = 11
                    Else
                        Me.cmbSTAR.SelectedIndex = 12
                    End If
                Case 3
                    If BDAY < 21 Then
                        Me.cmbSTAR.SelectedIndex = 12
                    Else
                        Me.cmbSTAR.SelectedIndex = 1
                    End If
                Case 4
                    If BDAY < 20 Then
                        Me.cmbSTAR.SelectedIndex = 1
                    Else
                        Me.cmbSTAR.SelectedIndex = 2
                    End If
                Case 5
                    If BDAY < 21 Then
                        Me.cmbSTAR.SelectedIndex = 2
                    Else
                        Me.cmbSTAR.SelectedIndex = 3
                    End If
                Case 6
                    If BDAY < 22 Then
                        Me.cmbSTAR.SelectedIndex = 3
                    Else
                        Me.cmbSTAR.SelectedIndex = 4
                    End If
                Case 7
                    If BDAY < 23 Then
                        Me.cmbSTAR.SelectedIndex = 4
                    Else
                        Me.cmbSTAR.SelectedIndex = 5
                    End If
                Case 8
                    If BDAY < 23 Then
                        Me.cmbSTAR.SelectedIndex = 5
                    Else
                        Me.cmbSTAR.SelectedIndex = 6
                    End If
                Case 9
                    If BDAY < 23 Then
                        Me.cmbSTAR.SelectedIndex = 6
                    Else
                        Me.cmbSTAR.SelectedIndex = 7
                    End If
                Case 10
                    If BDAY < 24 Then
                        Me.cmbSTAR.SelectedIndex = 7
                    Else
                        Me.cmbSTAR.SelectedIndex = 8
                    End If
                Case 11
                    If BDAY < 22 Then
                        Me.cmbSTAR.SelectedIndex = 8
                    Else
                        Me.cmbSTAR.SelectedIndex = 9
                    End If
                Case 12
                    If BDAY < 22 Then
                        Me.cmbSTAR.SelectedIndex = 9
                    Else
                        Me.cmbSTAR.SelectedIndex = 10
                    End If
            End Select
        End If
    End Sub

    Private Sub txtBYEAR_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBYEAR.KeyPress
        ' Only digits and backspace pass; other keys are swallowed by setting Handled.
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And (e.KeyChar <> ControlChars.Back) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit filter as txtBYEAR_KeyPress.
    ''' </summary>
    Private Sub txtBMONTH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBMONTH.KeyPress
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And (e.KeyChar <> ControlChars.Back) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtBDAY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBDAY.KeyPress
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And (e.KeyChar <> ControlChars.Back) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the constellation button enabled only while month and day both have text, and marks
    ''' the form as changed.
    ''' </summary>
    Private Sub txtBMONTH_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBMONTH.TextChanged
        If Me.txtBMONTH.Text <> "" And Me.txtBDAY.Text <> "" Then
            Me.cmdCONSTELLATION.Enabled = True
        Else
            Me.cmdCONSTELLATION.Enabled = False
        End If
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtBDAY_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBDAY.TextChanged
        If Me.txtBMONTH.Text <> "" And Me.txtBDAY.Text <> "" Then
            Me.cmdCONSTELLATION.Enabled = True
        Else
            Me.cmdCONSTELLATION.Enabled = False
        End If
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' The URL button follows whether the box has text.
    ''' </summary>
    Private Sub txtURL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged
        If Me.txtURL.Text <> "" Then
            Me.cmdURL.Enabled = True
        Else
            Me.cmdURL.Enabled = False
        End If
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub cmdURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdURL.Click
        Try
            Dim target As Uri = Nothing
            Dim text As String = Me.txtURL.Text.Trim
            If Not Uri.TryCreate(text, UriKind.Absolute, target) Then
                Uri.TryCreate("http://" & text, UriKind.Absolute, target)
            End If
            If target Is Nothing OrElse (target.Scheme <> Uri.UriSchemeHttp AndAlso target.Scheme <> Uri.UriSchemeHttps) Then
                MsgBox("このURLは開けません。")
                Return
            End If
            System.Diagnostics.Process.Start(target.AbsoluteUri)
        Catch exp As Exception
            MsgBox("このURLは開けません。")
            Return
        End Try
    End Sub

    Private Sub txtHOKUI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHOKUI.TextChanged
        ' Map display is available while both coordinates are present.
        If Me.txtHOKUI.Text <> "" And Me.txtTOUKEI.Text <> "" Then
            Me.cmdMAPDISP.Enabled = True
        Else
            Me.cmdMAPDISP.Enabled = False
        End If
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtTOUKEI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTOUKEI.TextChanged
        If Me.txtHOKUI.Text <> "" And Me.txtTOUKEI.Text <> "" Then
            Me.cmdMAPDISP.Enabled = True
        Else
            Me.cmdMAPDISP.Enabled = False
        End If
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Coordinates are typed as dotted numbers, so the dot is allowed besides digits and backspace.
    ''' </summary>
    Private Sub txtHOKUI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHOKUI.KeyPress
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And (e.KeyChar <> ControlChars.Back) And (e.KeyChar <> "."c) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtTOUKEI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTOUKEI.KeyPress
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And (e.KeyChar <> ControlChars.Back) And (e.KeyChar <> "."c) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the coordinates in the map program chosen in the configuration. TextMap2Zahyou parses
    ''' the dotted texts, taking the east text before the north text. A WGS84 position then goes
    ''' through ConvWT, and a Tokyo-datum position is used unchanged.
    ''' </summary>
    Private Sub cmdMAPDISP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMAPDISP.Click
        Dim cnf As clsConfig
        Dim program As String
        Dim position As strZahyou = TextMap2Zahyou(Me.txtTOUKEI.Text, Me.txtHOKUI.Text)
        Dim WTPosition As strZahyou

        If MapKind = eMAPKind.Wgs87 Then
            WTPosition = ConvWT(position.N, position.E)
        Else
            WTPosition = position
        End If

        cnf = New clsConfig("Programs")
        ' The Map key of the Programs section selects the program: 0 opens a web map URL, and 1
        ' writes a script file and opens it. Any other number does nothing.
        program = cnf("Map")

        '起動するプログラムで分岐
        Select Case CInt(program)
            Case 0
                'ヤフー地図
                Dim URL As String = "http://map.yahoo.co.jp/pl?nl=" & WTPosition.hokui & "&el=" & WTPosition.toukei & "&la=1&sc=1&CE.x=250&CE.y=249"
                Try
                    System.Diagnostics.Process.Start(URL)
                Catch exp As Exception
                    MsgBox("このURLは開けません。")
                    Return
                End Try
            Case 1
                'プロアトラス
                Dim fp As Integer = FreeFile()
                FileOpen(fp, MapTmpFile, OpenMode.Output, OpenAccess.Write)

                PrintLine(fp, "mapserver script ver=""1.0"";")
                PrintLine(fp, "point" & vbTab & "oid=""0""")
                Dim tmp As String
                tmp = "pos=""" & WTPosition.N(0) & "/" & WTPosition.N(1) & "/" & WTPosition.N(2) & "." & WTPosition.N(3)
                tmp = tmp & "," & WTPosition.E(0) & "/" & WTPosition.E(1) & "/" & WTPosition.E(2) & "." & WTPosition.E(3) & """"
                PrintLine(fp, tmp)
                PrintLine(fp, "layerspec=""10000""")
                If Me.txtURL.Text <> "" Then
                    PrintLine(fp, "str= " & Me.txtURL.Text & " ")
                End If
                If Me.txtADDRESS.Text <> "" Then
                    Dim sb As New System.Text.StringBuilder
                    sb.Append("url=")
                    sb.Append(" "c)
                    sb.Append(Me.txtADDRESS.Text)
                    sb.Append(" "c)

                    PrintLine(fp, sb.ToString)
                End If
                PrintLine(fp, "str=""" & Me.txtName.Text & """")

                PrintLine(fp, "point" & vbTab & "oid=""1"";")
                PrintLine(fp, "mapserver end;")
                ' The file is closed before it is started, so the opening program sees every line.
                FileClose(fp)

                Try
                    ' The path is quoted so that a space in it is passed as one argument. The
                    ' dialog then waits up to 20000 ms for the process, and a start failure shows
                    ' a message naming the file.
                    Dim ps As System.Diagnostics.Process = Process.Start("""" & MapTmpFile & """")
                    ps.WaitForExit(20000)
                Catch exp As Exception
                    MsgBox("プロアトラスW/W3が開けません (" & MapTmpFile & ")")
                    Return
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Lets the user enter coordinates in the SetPosition dialog. On OK its datum and positions
    ''' replace the current ones; on Cancel nothing changes.
    ''' </summary>
    Private Sub cmdMAPIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMAPIN.Click
        Dim PosDialog As New SetPosition()

        '座標入力ダイアログの表示
        If PosDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then
            PosDialog = Nothing
            Return
        End If

        '座標系
        If PosDialog.MapKind = eMAPKind.Tokyo Then
            Me.lblMAP.Text = "測地系 : Tokyo97(旧日本測地系)"
            Me.MapKind = eMAPKind.Tokyo
        Else
            Me.lblMAP.Text = "測地系 : WGS84(世界測地系)"
            Me.MapKind = eMAPKind.Wgs87
        End If

        '座標
        Me.txtHOKUI.Text = PosDialog.nPosition
        Me.txtTOUKEI.Text = PosDialog.ePosition
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtFURIKANA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFURIKANA.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' The address type list is usable only while there is address text.
    ''' </summary>
    Private Sub txtADDRESS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtADDRESS.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
        If Me.txtADDRESS.Text = "" Then
            Me.combADRTYPE.Enabled = False
        Else
            Me.combADRTYPE.Enabled = True
        End If
    End Sub

    Private Sub combGROUPNO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combGROUPNO.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub combADRTYPE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combADRTYPE.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Each phone and e-mail box enables its type list only while it has text. cmdOK_Click skips an
    ''' empty box, so its type is not saved.
    ''' </summary>
    Private Sub txtTEL1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTEL1.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
        If Me.txtTEL1.Text = "" Then
            Me.combTELTYPE1.Enabled = False
        Else
            Me.combTELTYPE1.Enabled = True
        End If
    End Sub

    Private Sub combTELTYPE1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combTELTYPE1.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtTEL2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTEL2.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
        If Me.txtTEL2.Text = "" Then
            Me.combTELTYPE2.Enabled = False
        Else
            Me.combTELTYPE2.Enabled = True
        End If
    End Sub

    Private Sub combTELTYPE2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combTELTYPE2.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtTEL3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTEL3.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
        If Me.txtTEL3.Text = "" Then
            Me.combTELTYPE3.Enabled = False
        Else
            Me.combTELTYPE3.Enabled = True
        End If
    End Sub

    Private Sub combTELTYPE3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combTELTYPE3.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub rdoTEL1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTEL1.CheckedChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub rdoTEL2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTEL2.CheckedChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub rdoTEL3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTEL3.CheckedChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtEMAIL1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEMAIL1.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
        If Me.txtEMAIL1.Text = "" Then
            Me.combEMAILTYPE1.Enabled = False
        Else
            Me.combEMAILTYPE1.Enabled = True
        End If
    End Sub

    Private Sub combEMAILTYPE1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combEMAILTYPE1.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtEMAIL2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEMAIL2.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
        If Me.txtEMAIL2.Text = "" Then
            Me.combEMAILTYPE2.Enabled = False
        Else
            Me.combEMAILTYPE2.Enabled = True
        End If
    End Sub

    Private Sub combEMAILTYPE2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combEMAILTYPE2.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtEMAIL3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEMAIL3.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
        If Me.txtEMAIL3.Text = "" Then
            Me.combEMAILTYPE3.Enabled = False
        Else
            Me.combEMAILTYPE3.Enabled = True
        End If
    End Sub

    Private Sub combEMAILTYPE3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combEMAILTYPE3.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub rdoEMAIL1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEMAIL1.CheckedChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub rdoEMAIL2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEMAIL2.CheckedChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub rdoEMAIL3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEMAIL3.CheckedChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtBYEAR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBYEAR.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub cmbSTAR_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSTAR.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub cmbBLOODTYPE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBLOODTYPE.SelectedIndexChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtHOBBY_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHOBBY.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    Private Sub txtMEMO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMEMO.TextChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' With no changes, this handler does not close the form itself. With changes, the flag is
    ''' cleared after confirmation so that Form2_Closing lets the close go ahead; answering No keeps
    ''' the form open with its edits.
    ''' </summary>
    Private Sub cmdCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click
        If Me.ChangeFlag Then
            If MsgBox("変更を破棄してよろしいですか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Me.ChangeFlag = False
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the reading, gets a memory number for a new entry, and copies every control into
    ''' vCard in the encodings Form2_Load reads. It returns early, leaving the form open, when the
    ''' reading is empty or holds kanji, or when the number dialog is cancelled.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        If txtFURIKANA.Text = "" Then
            MsgBox("「ヨミ」を入力してください。")
            Exit Sub
        Else
            ' The reading is turned into katakana and then into half-width form before the check,
            ' so hiragana input is accepted. The converted text is written back to the box.
            txtFURIKANA.Text = StrConv(txtFURIKANA.Text, VbStrConv.Katakana)
            txtFURIKANA.Text = StrConv(txtFURIKANA.Text, VbStrConv.Narrow)
            Dim errmoji As Integer
            ' A positive result from Chk_HanZenString, reported to the user as kanji in the
            ' reading, stops the save.
            errmoji = CInt(Chk_HanZenString(txtFURIKANA.Text, 1))
            If errmoji > 0 Then
                MsgBox("[ヨミ]の項目に漢字が含まれています。" & vbNewLine & _
                "記入しなおしてください")
                Exit Sub
            End If
        End If

        '新規のメモ設定
        If Me.vcd.XReduction = "" Then
            ' Only a new entry asks for a memory number. setMem receives the slot availability
            ' from the constructor, and its Number reaches XReduction through txtNUMBER.
            Dim sm As setMem = New setMem(Me.mems)
            If sm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                sm = Nothing
                Exit Sub
            End If
            ' Setting txtNUMBER here lets the common code below take XReduction from the box for
            ' both new and existing entries.
            Me.txtNUMBER.Text = CStr(sm.Number)
            sm = Nothing
        End If

        'グループ
        Module1.GroupName = Me.gname
        vCard.ProductId = ""
        ' XGno is the list index as text, and Categories is the name of that group, which may be
        ' empty.
        vCard.XGno = Me.combGROUPNO.SelectedIndex.ToString.Trim
        vCard.Categories = Module1.GroupName(CInt(vCard.XGno))

        '名前
        vCard.Name = txtName.Text
        ' Name and FullName both take the single name box.
        vCard.FullName = txtName.Text

        'ヨミ
        vCard.SortString = Me.txtFURIKANA.Text

        'メモリ番号
        vCard.XReduction = Me.txtNUMBER.Text

        'シークレット
        Select Case Me.chkSecret.Checked
            ' Unticked writes PUBLIC and ticked writes PRIVATE, matching how Form2_Load reads the
            ' class.
            Case False
                Me.vCard.vcClass = "PUBLIC"
            Case True
                Me.vCard.vcClass = "PRIVATE"
        End Select

        'tel
        Dim eCnt As Integer = 0
        Dim typeCnt As Integer = 0
        ' Phone entries are packed: an empty box is skipped and the next filled box takes the next
        ' free position, so with only TEL2 and TEL3 filled they become Tel(0) and Tel(1). TEL1
        ' uses ReDim and the later boxes use ReDim Preserve so that earlier entries are kept as
        ' the array grows. If all three boxes are empty, Tel is not touched.
        If Me.txtTEL1.Text <> "" Then
            ReDim vCard.Tel(eCnt)
            Me.vCard.Tel(eCnt).Item = Me.txtTEL1.Text

            Select Case Me.combTELTYPE1.SelectedIndex
                Case 1  '自宅
                    ' Index 0 adds no type. A chosen type goes first and PREF is appended with
                    ' ReDim Preserve, so WORK with the radio ticked gives Types {"WORK","PREF"},
                    ' and a ticked radio alone gives {"PREF"}.
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "HOME"
                    typeCnt += 1
                Case 2  '仕事
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "WORK"
                    typeCnt += 1
                Case 3  'FAX
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "FAX"
                    typeCnt += 1
                Case 4  '携帯電話
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "CELL"
                    typeCnt += 1
                Case 5  'PHS
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "PCS"
                    typeCnt += 1
            End Select
            If Me.rdoTEL1.Checked Then
                ReDim Preserve vCard.Tel(eCnt).Types(typeCnt)
                Me.vCard.Tel(eCnt).Types(typeCnt) = "PREF"
                typeCnt += 1
            End If
            eCnt += 1
        End If
        ' typeCnt restarts for each number because it indexes that number's own Types array.
        typeCnt = 0
        If Me.txtTEL2.Text <> "" Then
            ReDim Preserve vCard.Tel(eCnt)
            Me.vCard.Tel(eCnt).Item = Me.txtTEL2.Text
            Select Case Me.combTELTYPE2.SelectedIndex
                Case 1  '自宅
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "HOME"
                    typeCnt += 1
                Case 2  '仕事
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "WORK"
                    typeCnt += 1
                Case 3  'FAX
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    ' Form2_Load lower-cases types before comparing, so this lower-case fax reads
                    ' back the same as FAX.
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "fax"
                    typeCnt += 1
                Case 4  '携帯電話
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "CELL"
                    typeCnt += 1
                Case 5  'PHS
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "PCS"
                    typeCnt += 1
            End Select
            If Me.rdoTEL2.Checked Then
                ReDim Preserve vCard.Tel(eCnt).Types(typeCnt)
                Me.vCard.Tel(eCnt).Types(typeCnt) = "PREF"
                typeCnt += 1
            End If
            eCnt += 1
        End If
        typeCnt = 0
        If Me.txtTEL3.Text <> "" Then
            ReDim Preserve vCard.Tel(eCnt)
            Me.vCard.Tel(eCnt).Item = Me.txtTEL3.Text
            Select Case Me.combTELTYPE3.SelectedIndex
                Case 1  '自宅
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "HOME"
                    typeCnt += 1
                Case 2  '仕事
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "WORK"
                    typeCnt += 1
                Case 3  'FAX
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "fax"
                    typeCnt += 1
                Case 4  '携帯電話
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "CELL"
                    typeCnt += 1
                Case 5  'PHS
                    ReDim vCard.Tel(eCnt).Types(typeCnt)
                    Me.vCard.Tel(eCnt).Types(typeCnt) = "PCS"
                    typeCnt += 1
            End Select
            If Me.rdoTEL3.Checked Then
                ReDim Preserve vCard.Tel(eCnt).Types(typeCnt)
                Me.vCard.Tel(eCnt).Types(typeCnt) = "PREF"
                typeCnt += 1
            End If
            eCnt += 1
        End If

        'Tel終了
        eCnt = 0
        typeCnt = 0
        If Me.txtEMAIL1.Text <> "" Then
            ReDim vCard.eMails(eCnt)
            Me.vCard.eMails(eCnt).Item = Me.txtEMAIL1.Text

            Select Case Me.combEMAILTYPE1.SelectedIndex
                Case 0  '指定なし
                    ' Unlike phones, index 0 stores INTERNET, so a saved e-mail with no chosen
                    ' type still gets a type.
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "INTERNET"
                    typeCnt += 1
                Case 1  '携帯電話
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "CELL"
                    typeCnt += 1
                Case 2  'PHS
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "PCS"
                    typeCnt += 1
                Case 3  '自宅
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "HOME"
                    typeCnt += 1
                Case 4  '学校
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "SCHOOL"
                    typeCnt += 1
                Case 5  '会社
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "WORK"
                    typeCnt += 1
            End Select
            If Me.rdoEMAIL1.Checked Then
                ReDim Preserve vCard.eMails(eCnt).Types(typeCnt)
                Me.vCard.eMails(eCnt).Types(typeCnt) = "PREF"
                typeCnt += 1
            End If
            eCnt += 1
        End If
        typeCnt = 0
        If Me.txtEMAIL2.Text <> "" Then
            ReDim Preserve vCard.eMails(eCnt)
            Me.vCard.eMails(eCnt).Item = Me.txtEMAIL2.Text

            Select Case Me.combEMAILTYPE2.SelectedIndex
                Case 0  '指定なし
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "INTERNET"
                    typeCnt += 1
                Case 1  '携帯電話
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "CELL"
                    typeCnt += 1
                Case 2  'PHS
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "PCS"
                    typeCnt += 1
                Case 3  '自宅
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "HOME"
                    typeCnt += 1
                Case 4  '学校
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "SCHOOL"
                    typeCnt += 1
                Case 5  '会社
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "WORK"
                    typeCnt += 1
            End Select
            If Me.rdoEMAIL2.Checked Then
                ReDim Preserve vCard.eMails(eCnt).Types(typeCnt)
                Me.vCard.eMails(eCnt).Types(typeCnt) = "PREF"
                typeCnt += 1
            End If
            eCnt += 1
        End If
        typeCnt = 0
        If Me.txtEMAIL3.Text <> "" Then
            ReDim Preserve vCard.eMails(eCnt)
            Me.vCard.eMails(eCnt).Item = Me.txtEMAIL3.Text

            Select Case Me.combEMAILTYPE3.SelectedIndex
                Case 0  '指定なし
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "INTERNET"
                    typeCnt += 1
                Case 1  '携帯電話
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "CELL"
                    typeCnt += 1
                Case 2  'PHS
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "PCS"
                    typeCnt += 1
                Case 3  '自宅
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "HOME"
                    typeCnt += 1
                Case 4  '学校
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "SCHOOL"
                    typeCnt += 1
                Case 5  '会社
                    ReDim vCard.eMails(eCnt).Types(typeCnt)
                    Me.vCard.eMails(eCnt).Types(typeCnt) = "WORK"
                    typeCnt += 1
            End Select
            If Me.rdoEMAIL3.Checked Then
                ReDim Preserve vCard.eMails(eCnt).Types(typeCnt)
                Me.vCard.eMails(eCnt).Types(typeCnt) = "PREF"
                typeCnt += 1
            End If
            eCnt += 1
        End If

        '住所
        If Me.txtADDRESS.Text <> "" Then
            ' The text goes into the second ADR field, its lines joined with "\N" like the memo,
            ' followed by five empty fields; an unspecified type is stored as "POSTAL".
            ReDim vCard.Address(0)
            vCard.Address(0).Item = ";" & EscapedLines(Me.txtADDRESS.Text) & ";;;;;"
            ' Exactly one type is stored; the address list index picks POSTAL, HOME or WORK.
            ReDim vCard.Address(0).Types(0)
            Select Case Me.combADRTYPE.SelectedIndex
                Case 0  '指定なし
                    vCard.Address(0).Types(0) = "POSTAL"
                Case 1  '自宅
                    vCard.Address(0).Types(0) = "HOME"
                Case 2  '仕事
                    vCard.Address(0).Types(0) = "WORK"
            End Select
        End If

        'URL
        If Me.txtURL.Text <> "" Then
            ' This field and the optional ones after it are written only when their box has text;
            ' otherwise the vCard field is left as it was.
            vCard.URL = Me.txtURL.Text
        End If

        'メモ
        If Me.txtMEMO.Text <> "" Then
            ' EscapedLines turns the box's line breaks into "\N", which Form2_Load splits on.
            vCard.Note = EscapedLines(Me.txtMEMO.Text)
        End If

        'XHobby        'My追加
        If Me.txtHOBBY.Text <> "" Then
            vCard.XHobby = EscapedLines(Me.txtHOBBY.Text)
        End If

        '誕生日
        If Me.txtBYEAR.Text <> "" Then
            ' Month and day are padded to two digits, as Form2_Load reads fixed positions yyyyMMdd.
            vCard.BirthDay = Me.txtBYEAR.Text & Me.txtBMONTH.Text.PadLeft(2, "0"c) & Me.txtBDAY.Text.PadLeft(2, "0"c)
        End If

        '星座
        Select Case Me.cmbSTAR.SelectedIndex
            ' Index 0 writes nothing, so clearing the choice leaves XConstellation as it was. The
            ' names match the ones Form2_Load recognises.
            Case 1
                vCard.XConstellation = "ARISE"
            Case 2
                vCard.XConstellation = "TAURUS"
            Case 3
                vCard.XConstellation = "GEMINI"
            Case 4
                vCard.XConstellation = "CANCER"
            Case 5
                vCard.XConstellation = "LEO"
            Case 6
                vCard.XConstellation = "VIRGO"
            Case 7
                vCard.XConstellation = "LIBRA"
            Case 8
                vCard.XConstellation = "SCORPIO"
            Case 9
                vCard.XConstellation = "SAGITTARIUS"
            Case 10
                vCard.XConstellation = "CAPRICORN"
            Case 11
                vCard.XConstellation = "AQUARIUS"
            Case 12
                vCard.XConstellation = "PISCES"
        End Select

        '血液型
        Select Case Me.cmbBLOODTYPE.SelectedIndex
            ' Same rule as the constellation: index 0 writes nothing.
            Case 1
                vCard.XBloodtype = "A"
            Case 2
                vCard.XBloodtype = "B"
            Case 3
                vCard.XBloodtype = "O"
            Case 4
                vCard.XBloodtype = "AB"
        End Select

        '座標作成
        If Me.txtHOKUI.Text <> "" And Me.txtTOUKEI.Text <> "" Then
            Dim geo As String
            Select Case Me.MapKind
                Case eMAPKind.Tokyo
                    geo = "datum=1"
                Case eMAPKind.Wgs87
                    geo = "datum=0"
            End Select
            geo = geo & "&unit=0"     '単位を10進系にする
            geo = geo & "&lat=+" & Me.txtHOKUI.Text.Trim
            geo = geo & "&lon=+" & Me.txtTOUKEI.Text.Trim
            geo = geo & "&fm=0"

            vCard.Geo = geo
        End If

        '------------------------------------------
        'リビジョン作成
        ' REV is written in UTC, as its "Z" says.
        Dim s1 As String = CStr(Now.ToUniversalTime)
        ' The UTC time is formatted by the current culture, and the date is cut from characters
        ' 0-3, 5-6 and 8-9. This assumes a four-digit year first, one separator after the year and
        ' one after the month, and two-digit month and day, as in yyyy/MM/dd. The time after the
        ' first space is split on colons.
        Dim s3() As String = s1.Split(" "c)
        Dim s4() As String
        vCard.Rev = s1.Substring(0, 4) & s1.Substring(5, 2) & s1.Substring(8, 2) & "T"
        Dim s2(2) As String
        ' A time part shorter than two characters gets a leading zero, and a missing part becomes
        ' 00. For example, 9:05:07 gives 090507, so REV reads yyyyMMddT090507Z, the layout
        ' Form2_Load splits by position. With no time part, 000000Z is used.
        If s3.Length > 1 Then
            s4 = s3(1).Split(":"c)
            Try
                If s4(0).Length = 1 Then
                    s2(0) = "0" & s4(0)
                Else
                    s2(0) = s4(0)
                End If
            Catch exp As Exception
                s2(0) = "00"
            End Try
            Try
                If s4(1).Length = 1 Then
                    s2(1) = "0" & s4(1)
                Else
                    s2(1) = s4(1)
                End If
            Catch exp As Exception
                s2(1) = "00"
            End Try
            Try
                If s4(2).Length = 1 Then
                    s2(2) = "0" & s4(2)
                Else
                    s2(2) = s4(2)
                End If
            Catch exp As Exception
                s2(2) = "00"
            End Try
            vCard.Rev = vCard.Rev & s2(0) & s2(1) & s2(2) & "Z"
        Else
            vCard.Rev = vCard.Rev & "000000Z"
        End If

        ' Cleared before Close so that Form2_Closing lets the form go. The result is set again:
        ' a close check run when the button set it (as Mono does) was cancelled and cleared it.
        Me.ChangeFlag = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The lines of a multi-line box as one vCard value. A Return typed under Mono gives LF
    ''' alone, so CR LF is made LF first. Lines are split on LF, with the trailing break trimmed,
    ''' and joined with "\N".
    ''' </summary>
    Private Function EscapedLines(ByVal text As String) As String
        ' For example, a, CR LF, b, CR LF becomes a LF b LF; the trim removes the final LF, giving
        ' a\Nb. The trim also drops line breaks at the start, and empty text gives an empty
        ' string.
        Return Join(Split(Replace(text, vbCrLf, vbLf).Trim(ControlChars.Lf), vbLf), "\N")
    End Function

    ''' <summary>
    ''' Blocks every close while ChangeFlag is set, including the title-bar close. Otherwise it
    ''' frees the displayed photo, so NorOrgImg is disposed only when the close goes ahead.
    ''' </summary>
    Private Sub Form2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.ChangeFlag Then
            e.Cancel = True
        Else
            If Not Me.NorOrgImg Is Nothing Then
                Me.NorOrgImg.Dispose()
            End If
        End If
    End Sub

    Private Sub chkSecret_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSecret.CheckedChanged
        Me.ChangeFlag = True
        Me.cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Edits the group names in SetGroupName, starting from the working copy. On OK the list is
    ''' rebuilt with the same numbering as Form2_Load, and the previous selection is restored by
    ''' index.
    ''' </summary>
    Private Sub cmdEditGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditGroup.Click
        Dim sgn As SetGroupName = New SetGroupName()
        Dim CurrentNo As Integer = Me.combGROUPNO.SelectedIndex

        sgn.GroupNames = Me.gname
        If sgn.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The working copy is replaced, but Module1.GroupName changes only when OK is pressed
            ' in this form.
            Me.gname = sgn.GroupNames
            Me.combGROUPNO.Items.Clear()

            Dim i As Integer        'カウンタ
            For i = 0 To Me.gname.Length - 1
                If Me.gname(i) = "" Then
                    Me.combGROUPNO.Items.Add(i)
                Else
                    Me.combGROUPNO.Items.Add(i.ToString & "-" & Me.gname(i))
                End If
            Next i
            Me.combGROUPNO.SelectedIndex = CurrentNo
        End If
        sgn = Nothing
    End Sub

End Class
