''' <summary>
''' グループ番号 0-19 のグループ名を一覧で編集する。OK のときだけ GroupNames が編集後の名前になる。
''' </summary>
Public Class SetGroupName

    ''' <summary>
    ''' Holds the caller's array until OK replaces it with a newly built one.
    ''' </summary>
    Private Names() As String

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' 番号順のグループ名。フォームを開く前に設定する。
    ''' </summary>
    Public Property GroupNames() As String()
        Get
            Return Names
        End Get
        Set(ByVal Value As String())
            Names = Value
        End Set
    End Property

    ''' <summary>
    ''' GroupNames must be set before the form loads, because Names.Length is read here. Column 0
    ''' shows the index and column 1 holds the name.
    ''' </summary>
    Private Sub SetGroupName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        For i = 0 To Names.Length - 1
            dgvGroup.Rows.Add(i, Names(i))
        Next i
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' 元の配列は書き換えず、新しい配列を返す
        Dim s(Names.Length - 1) As String
        Dim i As Integer
        ' EndEdit commits a cell that is still being edited. Without it, the last typed value
        ' would not be read back.
        dgvGroup.EndEdit()
        For i = 0 To s.Length - 1
            ' Rows are read by position, so row i must still match index i of Names.
            s(i) = CStr(dgvGroup.Rows(i).Cells(1).Value)
        Next i
        ' Names is replaced only on OK. After Cancel, GroupNames returns the array the caller set.
        Names = s
    End Sub
End Class
