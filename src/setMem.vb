''' <summary>
''' 新規レコードのメモリ番号を、空いている番号(0-499)から選ぶ。一番小さい空き番号が選ばれた状態で開く。
''' </summary>
Public Class setMem

    ''' <summary>
    ''' mems(i) True means slot i is in use. The form only reads it.
    ''' </summary>
    Private mems() As Boolean
    ''' <summary>
    ''' OK で選ばれたメモリ番号。
    ''' </summary>
    Public Number As Integer = -1

    Public Sub New(ByVal ms() As Boolean)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        mems = ms
    End Sub

    Private Sub setMem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' The array needs at least 500 elements. Free slots are added in ascending order, so index
        ' 0 is the smallest free number.
        For i = 0 To 499
            If Not mems(i) Then cmbNumber.Items.Add(i)
        Next i
        If cmbNumber.Items.Count > 0 Then
            cmbNumber.SelectedIndex = 0
        Else
            ' With no free slot OK is disabled, so Number stays -1.
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Number keeps -1 unless OK is pressed.
        Number = CInt(cmbNumber.SelectedItem)
    End Sub
End Class
