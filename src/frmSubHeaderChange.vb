Public Class frmSubHeaderChange
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    '注意: 以降のプロシージャは Windows フォーム デザイナで必要です。
    '      Windows フォーム デザイナを使用して変更できます。  
    '      コード エディタを使って変更しないでください。

#End Region

    ''' <summary>
    ''' idx is a row of vcehdrs and indexes on entry, and the chosen position in headers on exit.
    ''' </summary>
    Dim hdr1s() As String
    Dim hdr2s() As String
    Dim idx As Integer
    Dim hdidxs() As Integer

    WriteOnly Property vcehdrs() As String()
        Set(ByVal Value As String())
            hdr1s = Value
        End Set
    End Property

    WriteOnly Property headers() As String()
        Set(ByVal Value As String())
            hdr2s = Value
        End Set
    End Property

    WriteOnly Property indexes() As Integer()
        Set(ByVal Value As Integer())
            hdidxs = Value
        End Set
    End Property

    Property index() As Integer
        Get
            Return idx
        End Get
        Set(ByVal Value As Integer)
            idx = Value
        End Set
    End Property

    ''' <summary>
    ''' vcehdrs, headers, indexes and index must all be set before the form loads.
    ''' </summary>
    Private Sub frmSubHeaderChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Label2.Text = hdr1s(idx)

        For i = 0 To hdr2s.Length - 1
            ComboBox1.Items.Add(hdr2s(i))
        Next i

        ' A negative entry in indexes leaves the list unselected.
        If hdidxs(idx) > -1 Then
            ComboBox1.SelectedIndex = hdidxs(idx)
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' SelectedIndex is -1 when nothing is chosen, so OK without a choice reads the same as
        ' Cancel.
        idx = ComboBox1.SelectedIndex
        Me.Close()
    End Sub

    Private Sub cmdCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click
        idx = -1
        Me.Close()
    End Sub
End Class
