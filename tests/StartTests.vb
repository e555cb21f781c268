Imports System.Linq

Public Class StartTests

    ''' <summary>
    ''' Forgets the caution answer, as on a machine where vce never ran.
    ''' </summary>
    Private Sub FirstStart()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\vce", False)
    End Sub

    ''' <summary>
    ''' The main window has finished its Load: the memory slot table is made last.
    ''' </summary>
    Private Function Loaded(ByVal f As Form) As Boolean
        Return TypeOf f Is vce AndAlso GetField(f, "mems") IsNot Nothing
    End Function

    <Fact>
    Sub FirstStartAsksOnceThenOpensInKanaMode()
        FirstStart()
        Dim title As String = Nothing
        Dim tabs As String = Nothing
        Dim kana As Boolean
        Expect(Of frmCaution)(Sub(c) c.cmdAccept.PerformClick())
        Expect(AddressOf Loaded,
               Sub(f)
                   Dim m As vce = CType(f, vce)
                   title = m.Text
                   tabs = String.Join(",", m.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
                   kana = m.ToolBar1.Buttons(7).Pushed
                   m.Close()
               End Sub)
        vce.Main()
        Done()
        Assert.Equal("vce  Ver 1.0b", title)
        Assert.Equal("あ,か,さ,た,な,は,ま,や,ら,わ,A", tabs)
        Assert.True(kana)

        ' The second start goes straight to the main window.
        Expect(AddressOf Loaded, Sub(m) m.Close())
        vce.Main()
        Done()
    End Sub

    <Fact>
    Sub DecliningTheCautionClosesTheProgram()
        FirstStart()
        Expect(Of frmCaution)(Sub(c) c.cmdDecline.PerformClick())
        vce.Main()
        Done()
        Dim cs As New clsConfig("Programs")
        Assert.Equal("", cs("Accept"))
    End Sub
End Class
