' Lets the user pair each program field in hdr1s with an imported CSV column in hdr2s, and records
' each choice in hdidx as a column position, or -1 for none. The caller must set vcehdrs and
' inhdrs before the form loads, because the Load handler proposes matches from them by
' case-insensitive name and fills ListView1 with one row per program field. Checking an unmatched
' row, or pressing cmdChange, runs ChangeAssignment. It opens frmSubHeaderChange and takes the
' chosen column away from any field already holding it. On OK, unchecked rows are reset to -1
' before the caller reads indexes back.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' Maps each program field in hdr1s to an imported CSV column in hdr2s. The caller reads the result
''' back through indexes.
''' </summary>
Public Class frmCSVHeaderConv
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' hdr1s holds the program field names and hdr2s the imported column names; both arrive through
    ''' the write-only properties and are only read here.
    ''' </summary>
    Dim hdr1s(), hdr2s() As String
    ''' <summary>
    ''' For each program field, this holds the position in hdr2s of its assigned column, or -1 when
    ''' it has none; row i of ListView1 shares position i.
    ''' </summary>
    Dim hdidx() As Integer

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Public WriteOnly Property vcehdrs() As String()
        Set(ByVal v As String())
            hdr1s = v
        End Set
    End Property
    Public WriteOnly Property inhdrs() As String()
        Set(ByVal v As String())
            hdr2s = v
        End Set
    End Property
    ''' <summary>
    ''' Returns the form's own array, so the caller sees the values as cmdOK left them.
    ''' </summary>
    Public ReadOnly Property indexes() As Integer()
        Get
            Return hdidx
        End Get
    End Property

    Private Sub SetToolTips()
    End Sub

    Private Sub frmCSVHeaderConv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer
        Dim s As String
        Dim h As System.Windows.Forms.ListViewItem

        ' There is one slot per entry of ConstItems, and each starts at -1 so that fields without
        ' a matching column stay unassigned.
        ReDim hdidx(UBound(ConstItems))
        For i = 0 To UBound(ConstItems)
            hdidx(i) = -1
        Next
        ' Matching ignores case: with hdr1s {"Name","Tel"} and hdr2s {"tel","name"}, hdidx becomes
        ' {1,0}. A column goes to the first field with its name, and if two columns match the same
        ' field, the later one wins.
        For i = 0 To UBound(hdr2s)
            s = hdr2s(i)
            For j = 0 To UBound(hdr1s)
                If hdr1s(j).ToUpper = s.ToUpper Then
                    hdidx(j) = i
                    Exit For
                End If
            Next
        Next
        ' Rows are added in hdr1s order so that row i matches hdidx(i); matched rows start checked
        ' and show their column, and the rest get an empty second cell that ItemCheck tests.
        For i = 0 To UBound(hdr1s)
            h = ListView1.Items.Add(hdr1s(i))
            If hdidx(i) > -1 Then
                h.SubItems.Add(hdr2s(hdidx(i)))
                h.Checked = True
            Else
                h.SubItems.Add("")
            End If
        Next
        Call SetToolTips()
    End Sub

    ''' <summary>
    ''' Returns True only when the dialog ends with OK and the selected field receives a column;
    ''' clearing, cancelling, or declining to release another field's column returns False.
    ''' </summary>
    Private Function ChangeAssignment(ByVal SelectedIndex As Integer) As Boolean
        Dim f As New frmSubHeaderChange
        Dim i, j As Integer
        Dim sm As String
        Dim r As Boolean = False
        f.vcehdrs = hdr1s
        f.index = SelectedIndex
        f.headers = hdr2s
        f.indexes = hdidx
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            If f.index = -1 Then
                ListView1.Items(SelectedIndex).SubItems(1).Text = ""
                ListView1.Items(SelectedIndex).Checked = False
                hdidx(SelectedIndex) = f.index
            Else
                ' This finds the field that currently owns the chosen column, if any, so that the
                ' column can be taken from it.
                j = -1
                For i = 0 To UBound(hdidx)
                    If hdidx(i) = f.index Then
                        j = i
                        Exit For
                    End If
                Next
                If j > -1 Then
                    ' A checked owner is released only after the user agrees; an unchecked owner
                    ' holds an index that OK would clear anyway, so it is taken over without
                    ' asking.
                    If ListView1.Items(j).Checked Then
                        sm = hdr2s(f.index) + "は" + hdr1s(j) + "に割り当てられています。" + vbNewLine + hdr1s(j) + "への割り当てを解除してもよろしいですか?"
                        If MsgBox(sm, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ListView1.Items(j).SubItems(1).Text = ""
                            ListView1.Items(j).Checked = False
                            hdidx(j) = -1
                            ListView1.Items(SelectedIndex).SubItems(1).Text = hdr2s(f.index)
                            hdidx(SelectedIndex) = f.index
                            r = True
                        Else
                            ' Declining leaves both assignments unchanged and unchecks the
                            ' selected row.
                            ListView1.Items(SelectedIndex).Checked = False
                        End If
                    Else
                        ListView1.Items(j).SubItems(1).Text = ""
                        hdidx(j) = -1
                        ListView1.Items(SelectedIndex).SubItems(1).Text = hdr2s(f.index)
                        hdidx(SelectedIndex) = f.index
                        r = True
                    End If
                Else
                    ListView1.Items(SelectedIndex).SubItems(1).Text = hdr2s(f.index)
                    hdidx(SelectedIndex) = f.index
                    r = True
                End If
            End If
        End If
        Return r
    End Function

    Private Sub ListView1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck
        ' ItemCheck fires before the state changes, so setting NewValue back to Unchecked cancels
        ' the user's check when no column gets assigned; only rows with an empty column cell open
        ' the dialog.
        If e.CurrentValue = CheckState.Unchecked Then
            If ListView1.Items(e.Index).SubItems(1).Text = "" Then
                If Not ChangeAssignment(e.Index) Then
                    e.NewValue = CheckState.Unchecked
                End If
            End If
        ElseIf e.CurrentValue = CheckState.Checked Then
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count > 0 Then
            cmdChange.Enabled = True
        Else
            cmdChange.Enabled = False
        End If
    End Sub

    Private Sub cmdChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChange.Click
        ' Checking the row here raises ItemCheck, but its column cell is now filled, so the dialog
        ' does not open a second time.
        If ChangeAssignment(ListView1.SelectedIndices(0)) Then
            ListView1.Items(ListView1.SelectedIndices(0)).Checked = True
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim i As Integer

        ' Unchecked rows lose their index here, so the caller sees only the checked assignments.
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Checked = False Then
                hdidx(i) = -1
            End If
        Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without the pass that clears unchecked rows.
    ''' </summary>
    Private Sub cmdCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click
        Me.Close()
    End Sub

    Private Sub ListView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseMove
        Dim v As System.Windows.Forms.ListView
        Dim s As System.Windows.Forms.ListViewItem
        Dim i As Integer
        Dim stip As String


        If ToolTip1 IsNot Nothing Then
            v = CType(sender, System.Windows.Forms.ListView)
            s = v.GetItemAt(e.X, e.Y)
            If s IsNot Nothing Then
                ' No tip is shown while the pointer is within the top 18 pixels of the list.
                If e.Y < 18 Then
                    ToolTip1.SetToolTip(v, "")
                Else
                    If e.X < ListView1.Columns(0).Width Then
                        ' Tips appear only over the first column: the row text is looked up in the
                        ' first column of ConstItemsTips, and the paired second value is shown.
                        For i = 0 To (ConstItemsTips.Length - 1) / 2
                            If s.Text = ConstItemsTips(i, 0) Then
                                stip = ConstItemsTips(i, 1)
                                Exit For
                            End If
                        Next
                        ToolTip1.SetToolTip(v, stip)
                    Else
                        ToolTip1.SetToolTip(v, "")
                    End If
                End If
            Else
                ToolTip1.SetToolTip(v, "")
            End If
        End If
    End Sub
End Class
