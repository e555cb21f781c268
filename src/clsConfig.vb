''' <summary>
''' 設定の読み書き。利用者ごとのレジストリ HKEY_CURRENT_USER\Software\vce\(セクション) に
''' キーごとの文字列として保存する。未設定のキーは "" を返す。
''' </summary>
Public Class clsConfig
    Private Const RegRoot As String = "Software\vce\"
    Private Section As String

    Public Sub New(ByVal SectionName As String)
        Section = SectionName
    End Sub

    Default Public Property Item(ByVal Key As String) As String
        Get
            ' OpenSubKey opens the key read-only and creates nothing. A missing section returns
            ' "".
            Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegRoot & Section)
            If rk Is Nothing Then Return ""
            ' A missing value returns the default "".
            Dim v As Object = rk.GetValue(Key, "")
            rk.Close()
            Return CStr(v)
        End Get
        Set(ByVal Value As String)
            ' CreateSubKey opens the key for writing, or creates it first. The first write to a
            ' section therefore makes its key.
            Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegRoot & Section)
            rk.SetValue(Key, Value)
            rk.Close()
        End Set
    End Property
End Class
