' Dialog that turns a typed coordinate, written either in Japanese 北緯/東経 notation or as N/E with
' °′″ marks, into latitude and longitude strings plus a chosen map datum. cmdOK_Click stores the
' radio choice in MapKind. It then cuts the degrees, minutes and seconds for each axis out of the
' text and passes them to PositionText, which joins them with dots into nPosition and ePosition.
' DialogResult becomes OK only when both axes parse, and txtPosition_TextChanged keeps OK disabled
' while the box is empty.
Partial Public Class SetPosition

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public ePosition As String
    Public nPosition As String
    Friend MapKind As eMAPKind

    Private Sub cmdCANCEL_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdCANCEL.Click

        ' Closing here sets none of ePosition, nPosition or MapKind.
        Me.Close()

    End Sub

    Private Sub cmdOK_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdOK.Click

        ' MapKind is assigned before the text is parsed, so it holds the radio choice even when
        ' the format is then rejected.
        If rbTOKYO.Checked = True Then
            MapKind = eMAPKind.Tokyo
        Else
            MapKind = eMAPKind.Wgs87
        End If

        Dim Deg As String
        Dim Min As String
        Dim Sec As String
        Dim startIndex As Integer
        Dim degIndex As Integer
        Dim minIndex As Integer
        Dim secIndex As Integer
        ' Japanese text is recognised by 東経 and 北緯, and latitude is read first, after 北緯. A
        ' marker missing inside a part makes Substring throw, and the text is refused as below.
        Try
            If txtPosition.Text.IndexOf("東経") > -1 AndAlso txtPosition.Text.IndexOf("北緯") > -1 Then
                startIndex = txtPosition.Text.IndexOf("北緯") + 2
                degIndex = txtPosition.Text.IndexOf("度", startIndex) + 1
                Deg = txtPosition.Text.Substring(startIndex, degIndex - startIndex - 1)
                minIndex = txtPosition.Text.IndexOf("分", degIndex) + 1
                Min = txtPosition.Text.Substring(degIndex, minIndex - degIndex - 1)
                secIndex = txtPosition.Text.IndexOf("秒", minIndex) + 1
                Sec = txtPosition.Text.Substring(minIndex, secIndex - minIndex - 1)
                Me.nPosition = PositionText(Deg, Min, Sec)

                ' The longitude search starts again from 東経 itself, so the two parts can appear in
                ' either order in the text.
                startIndex = txtPosition.Text.IndexOf("東経") + 2
                degIndex = txtPosition.Text.IndexOf("度", startIndex) + 1
                Deg = txtPosition.Text.Substring(startIndex, degIndex - startIndex - 1)
                minIndex = txtPosition.Text.IndexOf("分", degIndex) + 1
                Min = txtPosition.Text.Substring(degIndex, minIndex - degIndex - 1)
                secIndex = txtPosition.Text.IndexOf("秒", minIndex) + 1
                Sec = txtPosition.Text.Substring(minIndex, secIndex - minIndex - 1)
                Me.ePosition = PositionText(Deg, Min, Sec)
            ElseIf txtPosition.Text.IndexOf("E") > -1 AndAlso txtPosition.Text.IndexOf("N") > -1 Then
                ' In this branch longitude is read first, IndexOf takes the first E and the first
                ' N anywhere in the text, and startIndex skips one character, not two.
                startIndex = txtPosition.Text.IndexOf("E") + 1
                degIndex = txtPosition.Text.IndexOf("°", startIndex) + 1
                Deg = txtPosition.Text.Substring(startIndex, degIndex - startIndex - 1)
                minIndex = txtPosition.Text.IndexOf("′", degIndex) + 1
                Min = txtPosition.Text.Substring(degIndex, minIndex - degIndex - 1)
                secIndex = txtPosition.Text.IndexOf("″", minIndex) + 1
                Sec = txtPosition.Text.Substring(minIndex, secIndex - minIndex - 1)
                Me.ePosition = PositionText(Deg, Min, Sec)

                startIndex = txtPosition.Text.IndexOf("N") + 1
                degIndex = txtPosition.Text.IndexOf("°", startIndex) + 1
                Deg = txtPosition.Text.Substring(startIndex, degIndex - startIndex - 1)
                minIndex = txtPosition.Text.IndexOf("′", degIndex) + 1
                Min = txtPosition.Text.Substring(degIndex, minIndex - degIndex - 1)
                secIndex = txtPosition.Text.IndexOf("″", minIndex) + 1
                Sec = txtPosition.Text.Substring(minIndex, secIndex - minIndex - 1)
                Me.nPosition = PositionText(Deg, Min, Sec)
            Else
                MsgBox("フォーマットが違います")
                ' cmdOK carries no DialogResult, so the dialog stays open after a rejected format.
                Return
            End If
        Catch ex As ArgumentOutOfRangeException
            MsgBox("フォーマットが違います")
            Return
        End Try

        ' This line is reached only when both axes parsed, and setting DialogResult closes a form
        ' shown with ShowDialog.
        Me.DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' Result has the form "35.40.12.0" with the unit markers removed: whole seconds get ".0"
    ''' hundredths, as TextMap2Zahyou and GEO need four parts.
    ''' </summary>
    Private Shared Function PositionText(ByVal Deg As String, ByVal Min As String, ByVal Sec As String) As String
        Return Deg & "." & Min & "." & Sec & IIf(Sec.Contains("."), "", ".0")
    End Function

    Private Sub txtPosition_TextChanged( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles txtPosition.TextChanged

        ' Any non-empty text, even spaces, enables OK, and the format is checked only when OK is
        ' clicked.
        If txtPosition.Text <> "" Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If

    End Sub

End Class
