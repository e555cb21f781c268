''' <summary>
''' バージョン情報。製品名とバージョンをメイン画面のタイトルと同じ形で表示する。
''' </summary>
Public Class frmAboutMe

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub frmAboutMe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim splitVer() As String = ProductVersion.Split("."c)
        lblProduct.Text = ProductName
        lblVersion.Text = "Ver " & splitVer(0) & "." & splitVer(1) & VerBeta
    End Sub
End Class
