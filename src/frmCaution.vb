''' <summary>
''' 初回起動時の注意書き。「同意する」を押したときだけ accept が True になる。
''' </summary>
Public Class frmCaution

    Public accept As Boolean = False

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        accept = True
    End Sub
End Class
