Partial Public Class vce
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(vce))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.mnuNamedSave = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuExport = New System.Windows.Forms.MenuItem
        Me.mnuVer21 = New System.Windows.Forms.MenuItem
        Me.mnuCSVOut = New System.Windows.Forms.MenuItem
        Me.mnuCSVOutE = New System.Windows.Forms.MenuItem
        Me.mnuImport = New System.Windows.Forms.MenuItem
        Me.mnuCSVIn = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuAdd = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuFind = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuMemRenum = New System.Windows.Forms.MenuItem
        Me.mnuDisp = New System.Windows.Forms.MenuItem
        Me.mnuChangeDisp = New System.Windows.Forms.MenuItem
        Me.mnuAIUEO = New System.Windows.Forms.MenuItem
        Me.mnuMEMNumber = New System.Windows.Forms.MenuItem
        Me.mnuGroup = New System.Windows.Forms.MenuItem
        Me.mnuTool = New System.Windows.Forms.MenuItem
        Me.mnuSet = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpIndex = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.cmnuAdd = New System.Windows.Forms.MenuItem
        Me.cmnuDel = New System.Windows.Forms.MenuItem
        Me.cmnuEdit = New System.Windows.Forms.MenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 353)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(672, 24)
        Me.StatusBar1.TabIndex = 1
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.MinWidth = 100
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel2.Width = 278
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel3.Width = 278
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuDisp, Me.mnuTool, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.mnuSave, Me.mnuNamedSave, Me.MenuItem7, Me.mnuExport, Me.mnuImport, Me.MenuItem5, Me.MenuItem6})
        Me.mnuFile.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
        Me.mnuFile.Text = "ファイル"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "開く"
        '
        'mnuSave
        '
        Me.mnuSave.Enabled = False
        Me.mnuSave.Index = 1
        Me.mnuSave.Text = "保存"
        '
        'mnuNamedSave
        '
        Me.mnuNamedSave.Enabled = False
        Me.mnuNamedSave.Index = 2
        Me.mnuNamedSave.Text = "名前をつけて保存"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "-"
        '
        'mnuExport
        '
        Me.mnuExport.Enabled = False
        Me.mnuExport.Index = 4
        Me.mnuExport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVer21, Me.mnuCSVOut, Me.mnuCSVOutE})
        Me.mnuExport.Text = "エクスポート"
        '
        'mnuVer21
        '
        Me.mnuVer21.Index = 0
        Me.mnuVer21.Text = "VCARD Ver2.1"
        '
        'mnuCSVOut
        '
        Me.mnuCSVOut.Index = 1
        Me.mnuCSVOut.Text = "CSV"
        '
        'mnuCSVOutE
        '
        Me.mnuCSVOutE.Index = 2
        Me.mnuCSVOutE.Text = "CSV for Excel"
        '
        'mnuImport
        '
        Me.mnuImport.Index = 5
        Me.mnuImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCSVIn})
        Me.mnuImport.Text = "インポート"
        '
        'mnuCSVIn
        '
        Me.mnuCSVIn.Index = 0
        Me.mnuCSVIn.Text = "CSV"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.Text = "-"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 7
        Me.MenuItem6.Text = "終了"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAdd, Me.MenuItem8, Me.mnuFind, Me.MenuItem1, Me.mnuDelete, Me.MenuItem4, Me.mnuMemRenum})
        Me.mnuEdit.Text = "編集"
        '
        'mnuAdd
        '
        Me.mnuAdd.Index = 0
        Me.mnuAdd.Text = "レコード追加"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "-"
        '
        'mnuFind
        '
        Me.mnuFind.Enabled = False
        Me.mnuFind.Index = 2
        Me.mnuFind.Text = "検索"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'mnuDelete
        '
        Me.mnuDelete.Enabled = False
        Me.mnuDelete.Index = 4
        Me.mnuDelete.Text = "レコード削除"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 5
        Me.MenuItem4.Text = "-"
        '
        'mnuMemRenum
        '
        Me.mnuMemRenum.Enabled = False
        Me.mnuMemRenum.Index = 6
        Me.mnuMemRenum.Text = "メモリ番号リナンバリング"
        '
        'mnuDisp
        '
        Me.mnuDisp.Index = 2
        Me.mnuDisp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangeDisp})
        Me.mnuDisp.Text = "表示"
        '
        'mnuChangeDisp
        '
        Me.mnuChangeDisp.Index = 0
        Me.mnuChangeDisp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAIUEO, Me.mnuMEMNumber, Me.mnuGroup})
        Me.mnuChangeDisp.Text = "表示切替"
        '
        'mnuAIUEO
        '
        Me.mnuAIUEO.Index = 0
        Me.mnuAIUEO.Text = "あいうえお順"
        '
        'mnuMEMNumber
        '
        Me.mnuMEMNumber.Index = 1
        Me.mnuMEMNumber.Text = "メモリ番号順"
        '
        'mnuGroup
        '
        Me.mnuGroup.Index = 2
        Me.mnuGroup.Text = "グループごと"
        '
        'mnuTool
        '
        Me.mnuTool.Index = 3
        Me.mnuTool.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSet})
        Me.mnuTool.Text = "ツール"
        '
        'mnuSet
        '
        Me.mnuSet.Index = 0
        Me.mnuSet.Text = "設定"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 4
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpIndex, Me.MenuItem3, Me.mnuAbout})
        Me.mnuHelp.Text = "ヘルプ"
        '
        'mnuHelpIndex
        '
        Me.mnuHelpIndex.Index = 0
        Me.mnuHelpIndex.Text = "Index"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 2
        Me.mnuAbout.Text = "cveについて"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.ToolTipText = "新規作成"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton2.ToolTipText = "ファイルを開く"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Enabled = False
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.ToolTipText = "保存する"
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton1, Me.ToolBarButton11, Me.ToolBarButton7, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton8, Me.ToolBarButton10, Me.ToolBarButton9})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(23, 22)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(672, 29)
        Me.ToolBar1.TabIndex = 0
        Me.ToolBar1.TabStop = True
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Enabled = False
        Me.ToolBarButton11.ImageIndex = 7
        Me.ToolBarButton11.ToolTipText = "レコード削除"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Enabled = False
        Me.ToolBarButton7.ImageIndex = 8
        Me.ToolBarButton7.ToolTipText = "検索"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.ImageIndex = 4
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton6.ToolTipText = "表示切替　あいうえお順"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 5
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton8.ToolTipText = "表示切替 メモリ番号順"
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.ImageIndex = 6
        Me.ToolBarButton10.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton10.ToolTipText = "表示切替 グループごと"
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Location = New System.Drawing.Point(0, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(672, 24)
        Me.Panel1.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(672, 24)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(664, 0)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.ListView1)
        Me.Panel2.Location = New System.Drawing.Point(0, 56)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(672, 288)
        Me.Panel2.TabIndex = 3
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader5, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6})
        Me.ListView1.ContextMenu = Me.ContextMenu1
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(672, 288)
        Me.ListView1.TabIndex = 2
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "No."
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "グループ"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "名前"
        Me.ColumnHeader2.Width = 140
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "フリガナ"
        Me.ColumnHeader3.Width = 123
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "電話番号"
        Me.ColumnHeader4.Width = 118
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "住所"
        Me.ColumnHeader6.Width = 163
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuAdd, Me.cmnuDel, Me.cmnuEdit})
        '
        'cmnuAdd
        '
        Me.cmnuAdd.Index = 0
        Me.cmnuAdd.Text = "レコード追加"
        '
        'cmnuDel
        '
        Me.cmnuDel.Enabled = False
        Me.cmnuDel.Index = 1
        Me.cmnuDel.Text = "レコード削除"
        '
        'cmnuEdit
        '
        Me.cmnuEdit.Enabled = False
        Me.cmnuEdit.Index = 2
        Me.cmnuEdit.Text = "レコード編集"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'vce
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(672, 377)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "vce"
        Me.Text = "vce"
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region "ユーザー定義関数"
    ''' <summary>
    ''' Maps a leading half-width katakana to its row's hiragana tab label, e.g. "ｻﾄｳ" gives "さ".
    ''' Anything else, full-width kana included, gives "A"; an empty string throws.
    ''' </summary>
    Private Function TopCharConv(ByVal s As String) As String
        Dim cTop As Char

        cTop = s.Chars(0)
        ' These ranges follow half-width katakana code order. A voiced mark is a separate
        ' character, so "ｶﾞ" falls under "か".
        If (cTop >= "ｱ") And (cTop <= "ｵ") Then
            Return ("あ")
        End If
        If (cTop >= "ｶ") And (cTop <= "ｺ") Then
            Return ("か")
        End If
        If (cTop >= "ｻ") And (cTop <= "ｿ") Then
            Return ("さ")
        End If
        If (cTop >= "ﾀ") And (cTop <= "ﾄ") Then
            Return ("た")
        End If
        If (cTop >= "ﾅ") And (cTop <= "ﾉ") Then
            Return ("な")
        End If
        If (cTop >= "ﾊ") And (cTop <= "ﾎ") Then
            Return ("は")
        End If
        If (cTop >= "ﾏ") And (cTop <= "ﾓ") Then
            Return ("ま")
        End If
        If (cTop >= "ﾔ") And (cTop <= "ﾖ") Then
            Return ("や")
        End If
        If (cTop >= "ﾗ") And (cTop <= "ﾛ") Then
            Return ("ら")
        End If
        If (cTop >= "ﾜ") And (cTop <= "ﾝ") Then
            Return ("わ")
        End If
        Return "A"
    End Function
    ''' <summary>
    ''' Switches mode, then selects the tab whose label's first word matches the record. With no
    ''' match, the selection stays as it is.
    ''' </summary>
    Friend Sub ChangeDispMode(ByVal vcd As strvCard)
        ' Group wins if both the group and the kana toggle are pushed.
        If (ToolBar1.Buttons(frmMainButtons.GROUP).Pushed = True) Then
            ChangeDispMode(eDispMode.GROUP)
            Dim xno As Integer = CType(vcd.XGno, Integer)
            Dim i As Integer
            For i = 0 To TabControl1.TabPages.Count - 1
                Dim ss() As String = TabControl1.TabPages(i).Text.Split(" "c)
                ' Throws if a tab label does not start with a number.
                If xno = CType(ss(0), Integer) Then
                    TabControl1.SelectedIndex = i
                    Exit For
                End If
            Next
        ElseIf (ToolBar1.Buttons(frmMainButtons.KANA).Pushed = True) Then
            ChangeDispMode(eDispMode.KANA)
            Dim s As String = TopCharConv(vcd.SortString)

            Dim i As Integer
            For i = 0 To TabControl1.TabPages.Count - 1
                Dim ss() As String = TabControl1.TabPages(i).Text.Split(" "c)
                If s = ss(0) Then
                    TabControl1.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            ChangeDispMode(eDispMode.NUMBER)
        End If
    End Sub
    Friend Sub ChangeDispMode(ByVal md As eDispMode)
        Select Case md
            Case eDispMode.KANA
                ChangeKANA()
            Case eDispMode.NUMBER
                ChangeNUMBER()
            Case eDispMode.GROUP
                ChangeGROUP()
        End Select
    End Sub
    ''' <summary>
    ''' Number order is the fallback when neither toggle is pushed.
    ''' </summary>
    Friend Sub ChangeDispMode()
        If ToolBar1.Buttons(frmMainButtons.GROUP).Pushed Then
            ChangeDispMode(eDispMode.GROUP)
        ElseIf ToolBar1.Buttons(frmMainButtons.KANA).Pushed Then
            ChangeDispMode(eDispMode.KANA)
        Else
            ChangeDispMode(eDispMode.NUMBER)
        End If
    End Sub
#End Region
End Class
