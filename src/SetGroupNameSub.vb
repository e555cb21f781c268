''' <summary>
''' 一つのグループの名前を編集する。番号は表示だけ。
''' </summary>
Public Class SetGroupNameSub

    ''' <summary>
    ''' The caller sets both fields before showing the form. GroupNumber is only displayed.
    ''' </summary>
    Public GroupNumber As String
    Public GroupName As String

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub SetGroupNameSub_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblNumber.Text = GroupNumber
        txtName.Text = GroupName
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' GroupName changes only on OK. Otherwise it keeps the value it was given.
        GroupName = txtName.Text
    End Sub
End Class
