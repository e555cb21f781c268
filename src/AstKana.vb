Namespace Assistor.Tool

    ''' <summary>
    ''' 名前欄に入力されたかなを、ヨミ欄に KanaMode の形で書き写す。
    ''' 漢字など、かなでない入力ではヨミ欄をそのままにし、名前欄を空にするとヨミ欄も空にする。
    ''' </summary>
    Public Class AstKana
        Private WithEvents txtName As TextBox
        Private txtKana As TextBox
        ''' <summary>
        ''' Holds the name box text as it was at the last TextChanged. The next change is diffed
        ''' against it to find what was typed.
        ''' </summary>
        Private LastText As String = ""
        Private mKanaMode As ImeMode = ImeMode.Hiragana

        ''' <summary>
        ''' True のとき、名前欄の半角英数字もヨミ欄に書き写す。
        ''' </summary>
        Public HalfCharEnabled As Boolean

        ''' <summary>
        ''' ヨミ欄のかなの形。ヨミ欄の ImeMode にもなる。
        ''' </summary>
        Public Property KanaMode() As ImeMode
            Get
                Return mKanaMode
            End Get
            Set(ByVal Value As ImeMode)
                mKanaMode = Value
                If txtKana IsNot Nothing Then txtKana.ImeMode = Value
            End Set
        End Property

        ''' <summary>
        ''' Call this before any typing. Assigning txtName hooks its TextChanged through WithEvents.
        ''' Seeding LastText with the current text keeps text already in the box from counting as
        ''' new input.
        ''' </summary>
        Public Sub StartKanaWatch(ByVal NameBox As TextBox, ByVal KanaBox As TextBox)
            txtName = NameBox
            txtKana = KanaBox
            txtKana.ImeMode = mKanaMode
            LastText = txtName.Text
        End Sub

        Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
            Dim s As String = txtName.Text
            If s = "" Then
                txtKana.Text = ""
                LastText = ""
                Exit Sub
            End If

            ' 前回の内容と共通の先頭と末尾を除いた部分が、今回入力された文字
            Dim head As Integer = 0
            ' head counts the characters shared at the start. For LastText "やま" and s "やまだ", head
            ' is 2.
            Do While head < s.Length AndAlso head < LastText.Length AndAlso s.Chars(head) = LastText.Chars(head)
                head += 1
            Loop
            Dim tail As Integer = 0
            ' tail is capped by both lengths minus head, so the shared end never overlaps the
            ' shared start. In the "やまだ" example the cap for LastText is 2 - 2 = 0, so tail stays
            ' 0 and added is "だ". For "ab" to "axb", head and tail are both 1 and added is "x".
            Do While tail < s.Length - head AndAlso tail < LastText.Length - head AndAlso _
                s.Chars(s.Length - 1 - tail) = LastText.Chars(LastText.Length - 1 - tail)
                tail += 1
            Loop
            ' A deletion gives length 0. For "やまだ" to "やま", head is 2 and tail is capped at 0, so
            ' added is "". Deleting therefore never trims the kana box; only emptying the name box
            ' clears it.
            Dim added As String = s.Substring(head, s.Length - head - tail)
            ' LastText is updated whether or not anything is copied, so the next diff starts from
            ' the current text.
            LastText = s

            ' Text is only ever appended. A replaced part that is kana is added after the existing
            ' reading.
            If added <> "" AndAlso IsKana(added) Then
                txtKana.Text &= ToKanaMode(added)
            End If
        End Sub

        ''' <summary>
        ''' Returns False at the first character outside the accepted ranges. Half-width digits and
        ''' ASCII letters pass only while HalfCharEnabled is True.
        ''' </summary>
        Private Function IsKana(ByVal s As String) As Boolean
            For Each c As Char In s
                Select Case c
                    ' The empty case accepts the character and moves on to the next one.
                    Case "ぁ"c To "ゖ"c, "ァ"c To "ヺ"c, "ー"c, "ｦ"c To "ﾟ"c
                    Case "0"c To "9"c, "A"c To "Z"c, "a"c To "z"c
                        If Not HalfCharEnabled Then Return False
                    Case Else
                        Return False
                End Select
            Next
            Return True
        End Function

        ''' <summary>
        ''' The katakana and hiragana modes widen the text first, so half-width input becomes
        ''' full-width before the kana conversion. Any other ImeMode returns the text unchanged.
        ''' </summary>
        Private Function ToKanaMode(ByVal s As String) As String
            Select Case mKanaMode
                Case ImeMode.KatakanaHalf
                    Return StrConv(StrConv(s, VbStrConv.Katakana), VbStrConv.Narrow)
                Case ImeMode.Katakana
                    Return StrConv(StrConv(s, VbStrConv.Wide), VbStrConv.Katakana)
                Case ImeMode.Hiragana
                    Return StrConv(StrConv(s, VbStrConv.Wide), VbStrConv.Hiragana)
            End Select
            Return s
        End Function
    End Class

End Namespace
