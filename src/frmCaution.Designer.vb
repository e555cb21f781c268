Partial Class frmCaution
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtCaution As System.Windows.Forms.TextBox
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents cmdDecline As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtCaution = New System.Windows.Forms.TextBox
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.cmdDecline = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtCaution
        '
        Me.txtCaution.Location = New System.Drawing.Point(12, 12)
        Me.txtCaution.Multiline = True
        Me.txtCaution.Name = "txtCaution"
        Me.txtCaution.ReadOnly = True
        Me.txtCaution.Size = New System.Drawing.Size(376, 140)
        Me.txtCaution.TabIndex = 0
        Me.txtCaution.TabStop = False
        Me.txtCaution.Text = "ご注意" & vbCrLf & vbCrLf & _
            "このソフトウェアは携帯電話の電話帳(vCardファイル)を編集します。" & vbCrLf & _
            "編集する前に、必ず元のファイルのバックアップを取ってください。" & vbCrLf & _
            "このソフトウェアを使用したことによって生じたいかなる損害についても、作者は責任を負いません。" & vbCrLf & vbCrLf & _
            "以上に同意される場合のみ「同意する」を押してください。"
        '
        'cmdAccept
        '
        Me.cmdAccept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdAccept.Location = New System.Drawing.Point(96, 164)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(88, 24)
        Me.cmdAccept.TabIndex = 1
        Me.cmdAccept.Text = "同意する"
        '
        'cmdDecline
        '
        Me.cmdDecline.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdDecline.Location = New System.Drawing.Point(216, 164)
        Me.cmdDecline.Name = "cmdDecline"
        Me.cmdDecline.Size = New System.Drawing.Size(88, 24)
        Me.cmdDecline.TabIndex = 2
        Me.cmdDecline.Text = "同意しない"
        '
        'frmCaution
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.cmdDecline
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.Controls.Add(Me.txtCaution)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.cmdDecline)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCaution"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "注意"
        Me.ResumeLayout(False)

    End Sub

End Class
