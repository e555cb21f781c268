Partial Class SetPosition
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    Friend WithEvents rbTOKYO As System.Windows.Forms.RadioButton
    Friend WithEvents rbWGS84 As System.Windows.Forms.RadioButton
    Friend WithEvents txtPosition As System.Windows.Forms.TextBox
    Friend WithEvents cmdCANCEL As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SetPosition))
        Me.rbTOKYO = New System.Windows.Forms.RadioButton
        Me.rbWGS84 = New System.Windows.Forms.RadioButton
        Me.txtPosition = New System.Windows.Forms.TextBox
        Me.cmdCANCEL = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'rbTOKYO
        '
        Me.rbTOKYO.Checked = True
        Me.rbTOKYO.Location = New System.Drawing.Point(16, 24)
        Me.rbTOKYO.Name = "rbTOKYO"
        Me.rbTOKYO.Size = New System.Drawing.Size(152, 16)
        Me.rbTOKYO.TabIndex = 1
        Me.rbTOKYO.TabStop = True
        Me.rbTOKYO.Text = "Tokyo97(旧日本測地系)"
        '
        'rbWGS84
        '
        Me.rbWGS84.Location = New System.Drawing.Point(16, 48)
        Me.rbWGS84.Name = "rbWGS84"
        Me.rbWGS84.Size = New System.Drawing.Size(136, 16)
        Me.rbWGS84.TabIndex = 2
        Me.rbWGS84.Text = "WGS84(世界測地系)"
        '
        'txtPosition
        '
        Me.txtPosition.Location = New System.Drawing.Point(16, 80)
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.Size = New System.Drawing.Size(352, 19)
        Me.txtPosition.TabIndex = 0
        Me.txtPosition.Text = ""
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCANCEL.Location = New System.Drawing.Point(96, 112)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.Size = New System.Drawing.Size(64, 24)
        Me.cmdCANCEL.TabIndex = 3
        Me.cmdCANCEL.Text = "CANCEL"
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(216, 112)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 24)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'SetPosition
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.cmdCANCEL
        Me.ClientSize = New System.Drawing.Size(392, 152)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.txtPosition)
        Me.Controls.Add(Me.rbWGS84)
        Me.Controls.Add(Me.rbTOKYO)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SetPosition"
        Me.Text = "座標入力"
        Me.ResumeLayout(False)

    End Sub

End Class
