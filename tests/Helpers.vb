Imports System.Reflection

' The forms share one display and one message loop: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user does: dialogs are answered through their own controls while the
''' call that opened them waits.
''' </summary>
Module Helpers

    Private ReadOnly Answers As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly Handled As New List(Of Form)
    Private WithEvents Ticker As Timer

    ''' <summary>
    ''' Queues an answer for the next shown form that matches; answers are given in queue order.
    ''' </summary>
    Sub Expect(ByVal match As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        Answers.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(match, answer))
        If Ticker Is Nothing Then
            Ticker = New Timer With {.Interval = 50}
            Ticker.Start()
        End If
    End Sub

    Sub Expect(Of T As Form)(ByVal answer As Action(Of T))
        Expect(Function(f) TypeOf f Is T, Sub(f) answer(CType(f, T)))
    End Sub

    ''' <summary>
    ''' Answers the next message box with the button of the given result; its text goes to shown.
    ''' </summary>
    Sub ExpectMsgBox(ByVal result As DialogResult, Optional ByVal shown As List(Of String) = Nothing)
        Expect(Function(f) f.GetType().Name = "MessageBoxForm",
               Sub(f)
                   If shown IsNot Nothing Then shown.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                   For Each c As Control In f.Controls
                       If TypeOf c Is Button AndAlso CType(c, Button).DialogResult = result Then
                           CType(c, Button).PerformClick()
                           Exit Sub
                       End If
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with the given path.
    ''' </summary>
    Sub ExpectFile(ByVal path As String)
        Expect(Function(f) f.GetType().Name = "FileDialogForm" OrElse f.GetType().Name = "DialogForm",
               Sub(f)
                   Dim fd As Object = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                   Dim combo As ComboBox = CType(fd.GetType().GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fd), ComboBox)
                   combo.Text = path
                   CType(fd.GetType().GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fd), Button).PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' True when every queued answer was given.
    ''' </summary>
    Function AllAnswered() As Boolean
        Return Answers.Count = 0
    End Function

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        If Answers.Count = 0 Then Exit Sub
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso Not Handled.Contains(f) AndAlso Answers.Peek().Key(f) Then
                Handled.Add(f)
                Answers.Dequeue().Value.Invoke(f)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts the main window as vce.Main does; a first start is answered at the caution dialog.
    ''' </summary>
    Function StartMain() As vce
        Dim cs As New clsConfig("Programs")
        If cs("Accept") <> "OK" Then Expect(Of frmCaution)(Sub(c) c.cmdAccept.PerformClick())
        Dim f As New vce
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Calls a member of the form the way its menus do; Private members included.
    ''' </summary>
    Function CallOn(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().InvokeMember(name, BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, target, args)
    End Function

    Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>
    ''' The list rows as "No.|group|name|reading|phone|address".
    ''' </summary>
    Function Rows(ByVal f As vce) As String()
        Dim r As New List(Of String)
        For Each item As ListViewItem In f.ListView1.Items
            Dim cells As New List(Of String)
            For Each s As ListViewItem.ListViewSubItem In item.SubItems
                cells.Add(s.Text)
            Next
            r.Add(String.Join("|", cells))
        Next
        Return r.ToArray()
    End Function

    ''' <summary>
    ''' A new empty folder for one test's files.
    ''' </summary>
    Function NewFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "vce-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Function WriteFile(ByVal folder As String, ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim p As String = Path.Combine(folder, name)
        File.WriteAllText(p, String.Join(vbCrLf, lines) & vbCrLf)
        Return p
    End Function
End Module
