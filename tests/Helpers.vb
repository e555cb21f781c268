Imports System.Linq
Imports System.Reflection

' The forms share one display and one message loop: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user does: dialogs are answered through their own controls while the
''' call that opened them waits.
''' </summary>
Module Helpers

    Private ReadOnly Answers As New Queue(Of Object)
    Private ReadOnly Handled As New List(Of Form)
    Private ReadOnly Waiting As New Dictionary(Of Form, Integer)
    Private ReadOnly Unexpected As New List(Of String)
    Private WithEvents Watchdog As Timer

    ''' <summary>
    ''' Queues an answer for the next shown form that matches; answers are given in queue order.
    ''' Each answer has its own timer, so a dialog opened by an answer is answered too.
    ''' </summary>
    Sub Expect(ByVal match As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        Dim entry As New Object
        Answers.Enqueue(entry)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                If Answers.Count = 0 OrElse Answers.Peek() IsNot entry Then Exit Sub
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If f.Visible AndAlso Not Handled.Contains(f) AndAlso match(f) Then
                        t.Stop()
                        Handled.Add(f)
                        ' A dialog component shows the same form each time it is opened.
                        AddHandler f.VisibleChanged, Sub() Handled.Remove(f)
                        Answers.Dequeue()
                        answer(f)
                        Exit Sub
                    End If
                Next
            End Sub
        t.Start()
        If Watchdog Is Nothing Then
            Watchdog = New Timer With {.Interval = 100}
            Watchdog.Start()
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
                   If shown IsNot Nothing Then shown.Add(CStr(GetField(f, "msgbox_text")))
                   For Each c As Control In f.Controls
                       If TypeOf c Is Button AndAlso c.Text = result.ToString() Then
                           CType(c, Button).PerformClick()
                           Exit Sub
                       End If
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' Answers the next open or save dialog with the given path, typed into its file name box.
    ''' </summary>
    Sub ExpectFile(ByVal path As String)
        Expect(Function(f) f.GetType().Name = "DialogForm",
               Sub(f)
                   Dim fd As Object = GetField(f, "owner")
                   CType(GetField(fd, "fileNameComboBox"), ComboBox).Text = path
                   CType(GetField(fd, "openSaveButton"), Button).PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Closes a dialog that no answer takes within ten seconds, so a test fails instead of hanging.
    ''' </summary>
    Private Sub Watchdog_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watchdog.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.Modal AndAlso f.Visible Then
                Waiting(f) = If(Waiting.ContainsKey(f), Waiting(f), 0) + 1
                If Waiting(f) = 100 Then
                    Unexpected.Add(f.GetType().Name)
                    f.Close()
                ElseIf Waiting(f) = 150 Then
                    f.Dispose()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks that every queued answer was given and no other dialog appeared, then starts afresh.
    ''' </summary>
    Sub Done()
        Dim left As Integer = Answers.Count
        Dim others As String = String.Join(",", Unexpected)
        Answers.Clear()
        Unexpected.Clear()
        Handled.Clear()
        Waiting.Clear()
        Assert.Equal("", others)
        Assert.Equal(0, left)
    End Sub

    ''' <summary>
    ''' Starts the main window as vce.Main does; a first start is answered at the caution dialog.
    ''' </summary>
    Function StartMain() As vce
        Dim cs As New clsConfig("Programs")
        If cs("Accept") <> "OK" Then Expect(Of frmCaution)(Sub(c) c.cmdAccept.PerformClick())
        ' A new process starts with no cards.
        vcds = Nothing
        Dim f As New vce
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Starts the main window and opens a file through File > 開く.
    ''' </summary>
    Function OpenMain(ByVal file As String) As vce
        Dim f As vce = StartMain()
        ExpectFile(file)
        CallOn(f, "OpenSub")
        Return f
    End Function

    ''' <summary>
    ''' Calls a member of the form the way its menus do; Private members included.
    ''' </summary>
    Function CallOn(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().InvokeMember(name, BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static, Nothing, target, args)
    End Function

    Function GetField(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        Do While t.GetField(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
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
    ''' Selects the list rows whose memory number is given.
    ''' </summary>
    Sub SelectRows(ByVal f As vce, ByVal ParamArray numbers() As String)
        For Each item As ListViewItem In f.ListView1.Items
            item.Selected = numbers.Contains(item.Text)
        Next
    End Sub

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

    ''' <summary>
    ''' A small au file: three cards in two groups; the first has an ORG of one part.
    ''' </summary>
    Function AuFile(ByVal folder As String) As String
        Return WriteFile(folder, "au.vcf",
            "BEGIN:VCARD", "VERSION:3.0", "N:山田太郎;;;;", "SORT-STRING:ﾔﾏﾀﾞﾀﾛｳ", "ORG:山田商店", "TEL;TYPE=CELL:09011112222",
            "ADR;TYPE=HOME:;東京都千代田区;;;;;", "X-REDUCTION:5", "X-GNO:1", "CATEGORIES:友人", "END:VCARD",
            "BEGIN:VCARD", "VERSION:3.0", "N:阿部花子;;;;", "SORT-STRING:ｱﾍﾞﾊﾅｺ", "TEL;TYPE=HOME:0312345678",
            "X-REDUCTION:2", "X-GNO:0", "END:VCARD",
            "BEGIN:VCARD", "VERSION:3.0", "N:石井一郎;;;;", "SORT-STRING:ｲｼｲｲﾁﾛｳ", "X-REDUCTION:7", "X-GNO:1",
            "CATEGORIES:友人", "END:VCARD")
    End Function

    ''' <summary>
    ''' Cards named n and their number, all read ｱ, with the memory numbers given under tag
    ''' (X-REDUCTION: or X-NO:) and the groups given.
    ''' </summary>
    Function NumberedFile(ByVal folder As String, ByVal tag As String, ByVal numbers As String(), ByVal groups As String()) As String
        Dim lines As New List(Of String)
        For i As Integer = 0 To numbers.Length - 1
            lines.AddRange({"BEGIN:VCARD", "VERSION:3.0", "N:n" & numbers(i), "SORT-STRING:ｱ", tag & numbers(i), "X-GNO:" & groups(i), "END:VCARD"})
        Next
        Return WriteFile(folder, tag.Trim(":"c) & ".vcf", lines.ToArray())
    End Function

    ''' <summary>
    ''' Five cards numbered 2, 3, 5, 7 and 9 in groups 0, 1, 1, 2 and 0: group order and number
    ''' order differ.
    ''' </summary>
    Function NumberFile(ByVal folder As String) As String
        Return NumberedFile(folder, "X-REDUCTION:", {"2", "3", "5", "7", "9"}, {"0", "1", "1", "2", "0"})
    End Function

    ''' <summary>
    ''' One card with every field the record dialog shows, a 2x3 picture among them.
    ''' </summary>
    Function FullCard(ByVal folder As String) As String
        Dim png As New MemoryStream
        Using b As New Drawing.Bitmap(2, 3)
            b.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        Return WriteFile(folder, "full.vcf",
            "BEGIN:VCARD", "VERSION:3.0", "N:山田太郎;;;;", "SORT-STRING:ﾔﾏﾀﾞﾀﾛｳ", "TEL;TYPE=CELL,PREF:09011112222",
            "EMAIL;TYPE=WORK:taro@example.jp", "ADR;TYPE=HOME:;東京都千代田区;;;;;", "URL:http://example.jp/",
            "BDAY:19800321", "X-CONSTELLATION:ARISE", "X-BLOODTYPE:AB", "NOTE:一行目\N二行目", "X-REDUCTION:5",
            "X-GNO:1", "CATEGORIES:友人", "GEO:datum=1&unit=0&lat=+35.40.12.50&lon=+139.45.30.25&fm=0",
            "CLASS:PRIVATE", "REV:20260101T120000Z", "PHOTO;ENCODING=b;TYPE=PNG:" & Convert.ToBase64String(png.ToArray()),
            "END:VCARD")
    End Function
End Module
