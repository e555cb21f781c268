''' <summary>
''' Loads and saves a single setting, the "Map" value of a clsConfig built with "Programs", as the
''' selected index of cmbMapSel. An empty stored value selects the first entry, and OK writes the
''' index back as text without closing the form.
''' </summary>
Public Class frmSet
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化の処理を InitializeComponent() 呼び出しの後に追加してください。

    End Sub

#End Region

    Private Sub frmSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cfg As New clsConfig("Programs")
        Dim mapSetting As String
        mapSetting = cfg("Map")
        If mapSetting = "" Then
            cmbMapSel.SelectedIndex = 0
        Else
            cmbMapSel.SelectedIndex = CInt(mapSetting)
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim cfg As New clsConfig("Programs")
        cfg("Map") = CStr(cmbMapSel.SelectedIndex)
    End Sub
End Class
