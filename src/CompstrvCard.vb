''' <summary>
''' かな順の並び替え。ヨミ(SortString)の文字コード順、同じヨミはメモリ番号の小さい順。
''' </summary>
Public Class CompstrvCard
    Implements IComparer

    ''' <summary>
    ''' The ordinal comparison orders by UTF-16 code unit, so hiragana (from U+3041) sorts before
    ''' katakana (from U+30A1). Equal readings fall back to the numeric XReduction order, so "9"
    ''' comes before "10".
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim a As strvCard = x
        Dim b As strvCard = y
        Dim r As Integer = String.CompareOrdinal(a.SortString, b.SortString)
        If r <> 0 Then Return r
        Return Val(a.XReduction).CompareTo(Val(b.XReduction))
    End Function
End Class

''' <summary>
''' 表示順ソート: メモリ番号(XReduction)順。数値として比べる。
''' </summary>
Public Class CompstrvCardGroup
    Implements IComparer

    ''' <summary>
    ''' Val compares numbers, not text. "9" sorts before "10", where a string comparison would put
    ''' "10" first.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim a As strvCard = x
        Dim b As strvCard = y
        Return Val(a.XReduction).CompareTo(Val(b.XReduction))
    End Function
End Class
