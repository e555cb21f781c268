Imports System.Linq

Public Class ListTests

    <Fact>
    Sub DeleteRemovesTheSelectedCards()
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            SelectRows(f, "2", "7")
            Assert.True(f.mnuDelete.Enabled)
            f.mnuDelete.PerformClick()
            Assert.Equal({"5"}, vcds.Cast(Of strvCard).Select(Function(c) c.XReducation).ToArray())
            Assert.Empty(Rows(f))
            Done()
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub RenumberNumbersEachGroupInARun()
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            f.mnuMemRenum.PerformClick()
            ' Group 0 first, then group 1 by its old numbers 5 and 7.
            Assert.Equal({"0|0|阿部花子", "1|1|山田太郎", "2|1|石井一郎"},
                         vcds.Cast(Of strvCard).Select(Function(c) c.XReducation & "|" & c.XGno & "|" & c.Name).ToArray())
            Assert.Equal({"0|0|阿部花子|ｱﾍﾞﾊﾅｺ|0312345678|", "2|1-友人|石井一郎|ｲｼｲｲﾁﾛｳ||"}, Rows(f))
            Done()
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub GroupRenamedFromItsTabReachesTheSavedFile()
        Dim file As String = AuFile(NewFolder())
        Dim f As vce = OpenMain(file)
        Try
            f.mnuGroup.PerformClick()
            f.TabControl1.SelectedIndex = 1
            Dim number As String = Nothing
            Expect(Of SetGroupNameSub)(Sub(g)
                                           number = g.lblNumber.Text
                                           g.txtName.Text = "親友"
                                           g.cmdOK.PerformClick()
                                       End Sub)
            CallOn(f, "TabControl1_DoubleClick", f.TabControl1, EventArgs.Empty)
            Done()
            Assert.Equal("1", number)
            Assert.Equal("1 親友", f.TabControl1.SelectedTab.Text)
            Assert.All(Rows(f), Sub(r) Assert.Contains("|1-親友|", r))
            f.mnuSave.PerformClick()
            Dim lines As String() = IO.File.ReadAllLines(file)
            Assert.Equal(2, lines.Count(Function(l) l = "CATEGORIES:親友"))
            Assert.DoesNotContain("CATEGORIES:友人", lines)
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
