Partial Public Class Form2
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFURIKANA As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNUMBER As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents combTELTYPE1 As System.Windows.Forms.ComboBox
    Friend WithEvents combTELTYPE2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtEMAIL2 As System.Windows.Forms.TextBox
    Friend WithEvents txtEMAIL1 As System.Windows.Forms.TextBox
    Friend WithEvents combEMAILTYPE2 As System.Windows.Forms.ComboBox
    Friend WithEvents combEMAILTYPE1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents combGROUPNO As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoTEL1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTEL2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoEMAIL1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents rdoEMAIL2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtHOKUI As System.Windows.Forms.TextBox
    Friend WithEvents txtTOUKEI As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtADDRESS As System.Windows.Forms.TextBox
    Friend WithEvents chkSecret As System.Windows.Forms.CheckBox
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtBMONTH As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbSTAR As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBLOODTYPE As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtHOBBY As System.Windows.Forms.TextBox
    Friend WithEvents cmdMAPIN As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmdCONSTELLATION As System.Windows.Forms.Button
    Friend WithEvents cmdURL As System.Windows.Forms.Button
    Friend WithEvents cmdMAPDISP As System.Windows.Forms.Button
    Friend WithEvents lblMAP As System.Windows.Forms.Label
    Friend WithEvents txtMEMO As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents txtBYEAR As System.Windows.Forms.TextBox
    Friend WithEvents txtBDAY As System.Windows.Forms.TextBox
    Friend WithEvents txtTEL1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTEL2 As System.Windows.Forms.TextBox
    Friend WithEvents combADRTYPE As System.Windows.Forms.ComboBox
    Friend WithEvents txtTEL3 As System.Windows.Forms.TextBox
    Friend WithEvents rdoTEL3 As System.Windows.Forms.RadioButton
    Friend WithEvents combTELTYPE3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents combEMAILTYPE3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtEMAIL3 As System.Windows.Forms.TextBox
    Friend WithEvents rdoEMAIL3 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdEditGroup As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label20 As System.Windows.Forms.Label

    'フォームが Component を上書きしてクリーンアップ処理を実行します。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtREV As System.Windows.Forms.TextBox
    ' メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form2))
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtFURIKANA = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNUMBER = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtTEL1 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtTEL2 = New System.Windows.Forms.TextBox
        Me.combTELTYPE1 = New System.Windows.Forms.ComboBox
        Me.combTELTYPE2 = New System.Windows.Forms.ComboBox
        Me.txtEMAIL2 = New System.Windows.Forms.TextBox
        Me.txtEMAIL1 = New System.Windows.Forms.TextBox
        Me.combEMAILTYPE2 = New System.Windows.Forms.ComboBox
        Me.combEMAILTYPE1 = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.combGROUPNO = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoTEL1 = New System.Windows.Forms.RadioButton
        Me.rdoTEL2 = New System.Windows.Forms.RadioButton
        Me.txtTEL3 = New System.Windows.Forms.TextBox
        Me.rdoTEL3 = New System.Windows.Forms.RadioButton
        Me.combTELTYPE3 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rdoEMAIL1 = New System.Windows.Forms.RadioButton
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.rdoEMAIL2 = New System.Windows.Forms.RadioButton
        Me.combEMAILTYPE3 = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtEMAIL3 = New System.Windows.Forms.TextBox
        Me.rdoEMAIL3 = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblMAP = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtHOKUI = New System.Windows.Forms.TextBox
        Me.txtTOUKEI = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmdMAPDISP = New System.Windows.Forms.Button
        Me.cmdMAPIN = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtADDRESS = New System.Windows.Forms.TextBox
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmbSTAR = New System.Windows.Forms.ComboBox
        Me.cmbBLOODTYPE = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtHOBBY = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtMEMO = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCANCEL = New System.Windows.Forms.Button
        Me.txtBYEAR = New System.Windows.Forms.TextBox
        Me.txtBMONTH = New System.Windows.Forms.TextBox
        Me.txtBDAY = New System.Windows.Forms.TextBox
        Me.combADRTYPE = New System.Windows.Forms.ComboBox
        Me.cmdCONSTELLATION = New System.Windows.Forms.Button
        Me.cmdURL = New System.Windows.Forms.Button
        Me.chkSecret = New System.Windows.Forms.CheckBox
        Me.txtREV = New System.Windows.Forms.TextBox
        Me.cmdEditGroup = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(56, 76)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(192, 19)
        Me.txtName.TabIndex = 4
        Me.txtName.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "名前"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(32, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ヨミ"
        '
        'txtFURIKANA
        '
        Me.txtFURIKANA.Location = New System.Drawing.Point(56, 104)
        Me.txtFURIKANA.Name = "txtFURIKANA"
        Me.txtFURIKANA.Size = New System.Drawing.Size(192, 19)
        Me.txtFURIKANA.TabIndex = 5
        Me.txtFURIKANA.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "メモリ番号"
        '
        'txtNUMBER
        '
        Me.txtNUMBER.Location = New System.Drawing.Point(72, 12)
        Me.txtNUMBER.Name = "txtNUMBER"
        Me.txtNUMBER.ReadOnly = True
        Me.txtNUMBER.Size = New System.Drawing.Size(44, 19)
        Me.txtNUMBER.TabIndex = 0
        Me.txtNUMBER.TabStop = False
        Me.txtNUMBER.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "1"
        '
        'txtTEL1
        '
        Me.txtTEL1.Location = New System.Drawing.Point(28, 24)
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.Size = New System.Drawing.Size(136, 19)
        Me.txtTEL1.TabIndex = 8
        Me.txtTEL1.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "2"
        '
        'txtTEL2
        '
        Me.txtTEL2.Location = New System.Drawing.Point(28, 52)
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.Size = New System.Drawing.Size(136, 19)
        Me.txtTEL2.TabIndex = 11
        Me.txtTEL2.Text = ""
        '
        'combTELTYPE1
        '
        Me.combTELTYPE1.Items.AddRange(New Object() {"指定なし", "自宅", "仕事", "FAX", "携帯電話", "PHS"})
        Me.combTELTYPE1.Location = New System.Drawing.Point(176, 24)
        Me.combTELTYPE1.Name = "combTELTYPE1"
        Me.combTELTYPE1.Size = New System.Drawing.Size(84, 20)
        Me.combTELTYPE1.TabIndex = 9
        '
        'combTELTYPE2
        '
        Me.combTELTYPE2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combTELTYPE2.Items.AddRange(New Object() {"指定なし", "自宅", "仕事", "FAX", "携帯電話", "PHS"})
        Me.combTELTYPE2.Location = New System.Drawing.Point(176, 52)
        Me.combTELTYPE2.Name = "combTELTYPE2"
        Me.combTELTYPE2.Size = New System.Drawing.Size(84, 20)
        Me.combTELTYPE2.TabIndex = 12
        '
        'txtEMAIL2
        '
        Me.txtEMAIL2.Location = New System.Drawing.Point(28, 56)
        Me.txtEMAIL2.Name = "txtEMAIL2"
        Me.txtEMAIL2.Size = New System.Drawing.Size(136, 19)
        Me.txtEMAIL2.TabIndex = 20
        Me.txtEMAIL2.Text = ""
        '
        'txtEMAIL1
        '
        Me.txtEMAIL1.Location = New System.Drawing.Point(28, 24)
        Me.txtEMAIL1.Name = "txtEMAIL1"
        Me.txtEMAIL1.Size = New System.Drawing.Size(136, 19)
        Me.txtEMAIL1.TabIndex = 17
        Me.txtEMAIL1.Text = ""
        '
        'combEMAILTYPE2
        '
        Me.combEMAILTYPE2.Items.AddRange(New Object() {"指定なし", "携帯電話", "PHS", "自宅", "学校", "仕事"})
        Me.combEMAILTYPE2.Location = New System.Drawing.Point(176, 52)
        Me.combEMAILTYPE2.Name = "combEMAILTYPE2"
        Me.combEMAILTYPE2.Size = New System.Drawing.Size(84, 20)
        Me.combEMAILTYPE2.TabIndex = 21
        '
        'combEMAILTYPE1
        '
        Me.combEMAILTYPE1.Items.AddRange(New Object() {"指定なし", "携帯電話", "PHS", "自宅", "学校", "仕事"})
        Me.combEMAILTYPE1.Location = New System.Drawing.Point(176, 24)
        Me.combEMAILTYPE1.Name = "combEMAILTYPE1"
        Me.combEMAILTYPE1.Size = New System.Drawing.Size(84, 20)
        Me.combEMAILTYPE1.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "グループ番号-名"
        '
        'combGROUPNO
        '
        Me.combGROUPNO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combGROUPNO.Location = New System.Drawing.Point(108, 40)
        Me.combGROUPNO.Name = "combGROUPNO"
        Me.combGROUPNO.Size = New System.Drawing.Size(176, 20)
        Me.combGROUPNO.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoTEL1, Me.Label6, Me.txtTEL2, Me.Label5, Me.txtTEL1, Me.combTELTYPE2, Me.combTELTYPE1, Me.rdoTEL2, Me.txtTEL3, Me.rdoTEL3, Me.combTELTYPE3, Me.Label4})
        Me.GroupBox1.Location = New System.Drawing.Point(20, 148)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 112)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "電話番号"
        '
        'rdoTEL1
        '
        Me.rdoTEL1.Location = New System.Drawing.Point(264, 28)
        Me.rdoTEL1.Name = "rdoTEL1"
        Me.rdoTEL1.Size = New System.Drawing.Size(56, 16)
        Me.rdoTEL1.TabIndex = 10
        Me.rdoTEL1.Text = "優先"
        '
        'rdoTEL2
        '
        Me.rdoTEL2.Location = New System.Drawing.Point(264, 56)
        Me.rdoTEL2.Name = "rdoTEL2"
        Me.rdoTEL2.Size = New System.Drawing.Size(56, 16)
        Me.rdoTEL2.TabIndex = 13
        Me.rdoTEL2.Text = "優先"
        '
        'txtTEL3
        '
        Me.txtTEL3.Location = New System.Drawing.Point(28, 84)
        Me.txtTEL3.Name = "txtTEL3"
        Me.txtTEL3.Size = New System.Drawing.Size(136, 19)
        Me.txtTEL3.TabIndex = 14
        Me.txtTEL3.Text = ""
        '
        'rdoTEL3
        '
        Me.rdoTEL3.Location = New System.Drawing.Point(264, 84)
        Me.rdoTEL3.Name = "rdoTEL3"
        Me.rdoTEL3.Size = New System.Drawing.Size(56, 16)
        Me.rdoTEL3.TabIndex = 16
        Me.rdoTEL3.Text = "優先"
        '
        'combTELTYPE3
        '
        Me.combTELTYPE3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combTELTYPE3.Items.AddRange(New Object() {"指定なし", "自宅", "仕事", "FAX", "携帯電話", "PHS"})
        Me.combTELTYPE3.Location = New System.Drawing.Point(176, 80)
        Me.combTELTYPE3.Name = "combTELTYPE3"
        Me.combTELTYPE3.Size = New System.Drawing.Size(84, 20)
        Me.combTELTYPE3.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "3"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoEMAIL1, Me.Label10, Me.Label11, Me.rdoEMAIL2, Me.txtEMAIL2, Me.combEMAILTYPE2, Me.combEMAILTYPE1, Me.txtEMAIL1, Me.combEMAILTYPE3, Me.Label13, Me.txtEMAIL3, Me.rdoEMAIL3})
        Me.GroupBox2.Location = New System.Drawing.Point(20, 280)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(324, 112)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "E-Mail"
        '
        'rdoEMAIL1
        '
        Me.rdoEMAIL1.Location = New System.Drawing.Point(264, 28)
        Me.rdoEMAIL1.Name = "rdoEMAIL1"
        Me.rdoEMAIL1.Size = New System.Drawing.Size(56, 16)
        Me.rdoEMAIL1.TabIndex = 19
        Me.rdoEMAIL1.Text = "優先"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "2"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 28)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "1"
        '
        'rdoEMAIL2
        '
        Me.rdoEMAIL2.Location = New System.Drawing.Point(264, 56)
        Me.rdoEMAIL2.Name = "rdoEMAIL2"
        Me.rdoEMAIL2.Size = New System.Drawing.Size(56, 16)
        Me.rdoEMAIL2.TabIndex = 22
        Me.rdoEMAIL2.Text = "優先"
        '
        'combEMAILTYPE3
        '
        Me.combEMAILTYPE3.Items.AddRange(New Object() {"指定なし", "携帯電話", "PHS", "自宅", "学校", "仕事"})
        Me.combEMAILTYPE3.Location = New System.Drawing.Point(176, 80)
        Me.combEMAILTYPE3.Name = "combEMAILTYPE3"
        Me.combEMAILTYPE3.Size = New System.Drawing.Size(84, 20)
        Me.combEMAILTYPE3.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 80)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 16)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "3"
        '
        'txtEMAIL3
        '
        Me.txtEMAIL3.Location = New System.Drawing.Point(28, 80)
        Me.txtEMAIL3.Name = "txtEMAIL3"
        Me.txtEMAIL3.Size = New System.Drawing.Size(136, 19)
        Me.txtEMAIL3.TabIndex = 23
        Me.txtEMAIL3.Text = ""
        '
        'rdoEMAIL3
        '
        Me.rdoEMAIL3.Location = New System.Drawing.Point(264, 84)
        Me.rdoEMAIL3.Name = "rdoEMAIL3"
        Me.rdoEMAIL3.Size = New System.Drawing.Size(56, 16)
        Me.rdoEMAIL3.TabIndex = 25
        Me.rdoEMAIL3.Text = "優先"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMAP, Me.Label7, Me.txtHOKUI, Me.txtTOUKEI, Me.Label8, Me.cmdMAPDISP, Me.cmdMAPIN})
        Me.GroupBox3.Location = New System.Drawing.Point(20, 412)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(324, 120)
        Me.GroupBox3.TabIndex = 44
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "座標"
        '
        'lblMAP
        '
        Me.lblMAP.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMAP.Location = New System.Drawing.Point(24, 20)
        Me.lblMAP.Name = "lblMAP"
        Me.lblMAP.Size = New System.Drawing.Size(212, 20)
        Me.lblMAP.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 16)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "北緯"
        '
        'txtHOKUI
        '
        Me.txtHOKUI.Location = New System.Drawing.Point(56, 48)
        Me.txtHOKUI.Name = "txtHOKUI"
        Me.txtHOKUI.Size = New System.Drawing.Size(136, 19)
        Me.txtHOKUI.TabIndex = 36
        Me.txtHOKUI.Text = ""
        '
        'txtTOUKEI
        '
        Me.txtTOUKEI.Location = New System.Drawing.Point(56, 80)
        Me.txtTOUKEI.Name = "txtTOUKEI"
        Me.txtTOUKEI.Size = New System.Drawing.Size(136, 19)
        Me.txtTOUKEI.TabIndex = 38
        Me.txtTOUKEI.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 16)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "東経"
        '
        'cmdMAPDISP
        '
        Me.cmdMAPDISP.Enabled = False
        Me.cmdMAPDISP.Location = New System.Drawing.Point(224, 84)
        Me.cmdMAPDISP.Name = "cmdMAPDISP"
        Me.cmdMAPDISP.Size = New System.Drawing.Size(68, 20)
        Me.cmdMAPDISP.TabIndex = 39
        Me.cmdMAPDISP.Text = "地図表示"
        '
        'cmdMAPIN
        '
        Me.cmdMAPIN.Location = New System.Drawing.Point(224, 44)
        Me.cmdMAPIN.Name = "cmdMAPIN"
        Me.cmdMAPIN.Size = New System.Drawing.Size(68, 20)
        Me.cmdMAPIN.TabIndex = 37
        Me.cmdMAPIN.Text = "座標入力"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(268, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 16)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "住所"
        '
        'txtADDRESS
        '
        Me.txtADDRESS.Location = New System.Drawing.Point(308, 72)
        Me.txtADDRESS.Multiline = True
        Me.txtADDRESS.Name = "txtADDRESS"
        Me.txtADDRESS.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtADDRESS.Size = New System.Drawing.Size(216, 60)
        Me.txtADDRESS.TabIndex = 6
        Me.txtADDRESS.Text = ""
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(408, 152)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(192, 19)
        Me.txtURL.TabIndex = 26
        Me.txtURL.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtURL, "URLを記入します。")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(360, 192)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 16)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "誕生日"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(480, 192)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 16)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "/"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(544, 192)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 16)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "/"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(360, 224)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(44, 16)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "星座"
        '
        'cmbSTAR
        '
        Me.cmbSTAR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSTAR.Items.AddRange(New Object() {"指定なし", "牡羊座", "牡牛座", "双子座", "蟹座", "獅子座", "乙女座", "天秤座", "蠍座", "射手座", "山羊座", "水瓶座", "魚座"})
        Me.cmbSTAR.Location = New System.Drawing.Point(408, 220)
        Me.cmbSTAR.Name = "cmbSTAR"
        Me.cmbSTAR.Size = New System.Drawing.Size(72, 20)
        Me.cmbSTAR.TabIndex = 32
        '
        'cmbBLOODTYPE
        '
        Me.cmbBLOODTYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBLOODTYPE.Items.AddRange(New Object() {"指定なし", "A", "B", "O", "AB"})
        Me.cmbBLOODTYPE.Location = New System.Drawing.Point(408, 252)
        Me.cmbBLOODTYPE.Name = "cmbBLOODTYPE"
        Me.cmbBLOODTYPE.Size = New System.Drawing.Size(72, 20)
        Me.cmbBLOODTYPE.TabIndex = 33
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(360, 256)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 16)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "血液型"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(360, 288)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(44, 16)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "趣味"
        '
        'txtHOBBY
        '
        Me.txtHOBBY.Location = New System.Drawing.Point(408, 284)
        Me.txtHOBBY.Multiline = True
        Me.txtHOBBY.Name = "txtHOBBY"
        Me.txtHOBBY.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHOBBY.Size = New System.Drawing.Size(208, 52)
        Me.txtHOBBY.TabIndex = 34
        Me.txtHOBBY.Text = ""
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(360, 356)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 16)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "メモ"
        '
        'txtMEMO
        '
        Me.txtMEMO.Location = New System.Drawing.Point(408, 356)
        Me.txtMEMO.Multiline = True
        Me.txtMEMO.Name = "txtMEMO"
        Me.txtMEMO.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMEMO.Size = New System.Drawing.Size(208, 72)
        Me.txtMEMO.TabIndex = 35
        Me.txtMEMO.Text = ""
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(212, 580)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(60, 24)
        Me.cmdOK.TabIndex = 40
        Me.cmdOK.Text = "適用"
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCANCEL.Location = New System.Drawing.Point(336, 580)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(60, 24)
        Me.cmdCANCEL.TabIndex = 41
        Me.cmdCANCEL.Text = "キャンセル"
        '
        'txtBYEAR
        '
        Me.txtBYEAR.Location = New System.Drawing.Point(408, 188)
        Me.txtBYEAR.Name = "txtBYEAR"
        Me.txtBYEAR.Size = New System.Drawing.Size(68, 19)
        Me.txtBYEAR.TabIndex = 28
        Me.txtBYEAR.Text = ""
        '
        'txtBMONTH
        '
        Me.txtBMONTH.Location = New System.Drawing.Point(496, 188)
        Me.txtBMONTH.Name = "txtBMONTH"
        Me.txtBMONTH.Size = New System.Drawing.Size(40, 19)
        Me.txtBMONTH.TabIndex = 29
        Me.txtBMONTH.Text = ""
        '
        'txtBDAY
        '
        Me.txtBDAY.Location = New System.Drawing.Point(560, 188)
        Me.txtBDAY.Name = "txtBDAY"
        Me.txtBDAY.Size = New System.Drawing.Size(40, 19)
        Me.txtBDAY.TabIndex = 30
        Me.txtBDAY.Text = ""
        '
        'combADRTYPE
        '
        Me.combADRTYPE.Items.AddRange(New Object() {"指定なし", "自宅", "仕事"})
        Me.combADRTYPE.Location = New System.Drawing.Point(532, 72)
        Me.combADRTYPE.Name = "combADRTYPE"
        Me.combADRTYPE.Size = New System.Drawing.Size(80, 20)
        Me.combADRTYPE.TabIndex = 7
        '
        'cmdCONSTELLATION
        '
        Me.cmdCONSTELLATION.Enabled = False
        Me.cmdCONSTELLATION.Location = New System.Drawing.Point(496, 220)
        Me.cmdCONSTELLATION.Name = "cmdCONSTELLATION"
        Me.cmdCONSTELLATION.Size = New System.Drawing.Size(80, 20)
        Me.cmdCONSTELLATION.TabIndex = 31
        Me.cmdCONSTELLATION.Text = "誕生日から"
        Me.ToolTip1.SetToolTip(Me.cmdCONSTELLATION, "誕生日から星座を設定します。")
        '
        'cmdURL
        '
        Me.cmdURL.Enabled = False
        Me.cmdURL.Location = New System.Drawing.Point(364, 152)
        Me.cmdURL.Name = "cmdURL"
        Me.cmdURL.Size = New System.Drawing.Size(36, 20)
        Me.cmdURL.TabIndex = 0
        Me.cmdURL.TabStop = False
        Me.cmdURL.Text = "URL"
        Me.ToolTip1.SetToolTip(Me.cmdURL, "URLページを表示します。")
        '
        'chkSecret
        '
        Me.chkSecret.Location = New System.Drawing.Point(148, 16)
        Me.chkSecret.Name = "chkSecret"
        Me.chkSecret.Size = New System.Drawing.Size(84, 16)
        Me.chkSecret.TabIndex = 1
        Me.chkSecret.Text = "シークレット"
        '
        'txtREV
        '
        Me.txtREV.Location = New System.Drawing.Point(468, 12)
        Me.txtREV.Name = "txtREV"
        Me.txtREV.ReadOnly = True
        Me.txtREV.Size = New System.Drawing.Size(132, 19)
        Me.txtREV.TabIndex = 0
        Me.txtREV.TabStop = False
        Me.txtREV.Text = ""
        '
        'cmdEditGroup
        '
        Me.cmdEditGroup.Location = New System.Drawing.Point(300, 40)
        Me.cmdEditGroup.Name = "cmdEditGroup"
        Me.cmdEditGroup.Size = New System.Drawing.Size(92, 20)
        Me.cmdEditGroup.TabIndex = 3
        Me.cmdEditGroup.Text = "グループ名編集"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(440, 444)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 160)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 33
        Me.PictureBox1.TabStop = False
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(360, 452)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 16)
        Me.Label20.TabIndex = 34
        Me.Label20.Text = "添付イメージ"
        '
        'Form2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.cmdCANCEL
        Me.ClientSize = New System.Drawing.Size(640, 618)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label20, Me.PictureBox1, Me.cmdEditGroup, Me.txtREV, Me.txtBYEAR, Me.txtMEMO, Me.txtHOBBY, Me.txtName, Me.txtFURIKANA, Me.txtNUMBER, Me.txtADDRESS, Me.txtURL, Me.txtBMONTH, Me.txtBDAY, Me.chkSecret, Me.cmdURL, Me.cmdCONSTELLATION, Me.combADRTYPE, Me.cmdOK, Me.Label15, Me.Label16, Me.GroupBox3, Me.GroupBox1, Me.combGROUPNO, Me.Label1, Me.Label2, Me.Label3, Me.Label9, Me.GroupBox2, Me.Label12, Me.Label14, Me.Label17, Me.cmbSTAR, Me.cmbBLOODTYPE, Me.Label18, Me.Label19, Me.Label22, Me.cmdCANCEL})
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form2"
        Me.Text = "詳細情報画面"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
