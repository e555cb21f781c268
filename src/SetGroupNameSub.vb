''' <summary>
''' 一つのグループの名前を編集する。番号は表示だけ。
''' </summary>
Public Class SetGroupNameSub

    Public GroupeNumber As String
    Public GroupeName As String

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub SetGroupNameSub_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblNumber.Text = GroupeNumber
        txtName.Text = GroupeName
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        GroupeName = txtName.Text
    End Sub
End Class
