Imports System.Linq

''' <summary>
''' Tests of list commands: delete, renumber, and renaming a group from its tab.
''' </summary>
Public Class ListTests

    <Fact>
    Sub DeleteRemovesTheSelectedCards()
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            ' Delete acts on every selected row, here the cards numbered 2 and 7.
            SelectRows(f, "2", "7")
            Assert.True(f.mnuDelete.Enabled)
            f.mnuDelete.PerformClick()
            Assert.Equal({"5"}, vcds.Cast(Of strvCard).Select(Function(c) c.XReduction).ToArray())
            Assert.Empty(Rows(f))
            ' Done fails if any dialog, a confirmation among them, opened during the delete.
            Done()
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub RenumberClosesTheGapsInNumberOrderAndCountsAsAnEdit()
        Dim f As vce = OpenMain(NumberFile(NewFolder()))
        Try
            ' The fixture holds 2, 3, 5, 7 and 9. Renumbering gives 0 to 4 and keeps that order,
            ' so n9 gets 4.
            f.mnuMemRenum.PerformClick()
            Assert.Equal({"0|n2", "1|n3", "2|n5", "3|n7", "4|n9"},
                         vcds.Cast(Of strvCard).Select(Function(c) c.XReduction & "|" & c.Name).ToArray())
            Assert.Equal("0|0|n2|ｱ||", Rows(f)(0))
            ' 終了 asks before the renumbering is dropped.
            Dim shown As New List(Of String)
            ' No keeps the program open after the discard question, which shows the renumbering
            ' counts as unsaved.
            ExpectMsgBox(DialogResult.No, shown)
            f.MenuItem6.PerformClick()
            ' A card added next is offered the first number no card holds.
            Dim offered As Object = Nothing
            Expect(Of Form2)(Sub(d)
                                 d.txtFURIKANA.Text = "ｳｴﾀﾞ"
                                 d.cmdOK.PerformClick()
                             End Sub)
            Expect(Of setMem)(Sub(m)
                                  offered = m.cmbNumber.SelectedItem
                                  m.cmdOK.PerformClick()
                              End Sub)
            f.mnuAdd.PerformClick()
            Done()
            ' With 0 to 4 taken, 5 is the first free number.
            Assert.Equal(5, offered)
            Assert.Equal({"編集中のデータを破棄してもいいですか？"}, shown)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub GroupRenamedFromItsTabReachesTheSavedFile()
        Dim file As String = AuFile(NewFolder())
        Dim f As vce = OpenMain(file)
        Try
            ' Tab 1 is chosen after the group menu, so the double click acts on group 1.
            f.mnuGroup.PerformClick()
            f.TabControl1.SelectedIndex = 1
            Dim number As String = Nothing
            Expect(Of SetGroupNameSub)(Sub(g)
                                           number = g.lblNumber.Text
                                           g.txtName.Text = "親友"
                                           g.cmdOK.PerformClick()
                                       End Sub)
            ' The handler is called directly through CallOn, with the tab control as sender.
            CallOn(f, "TabControl1_DoubleClick", f.TabControl1, EventArgs.Empty)
            Done()
            Assert.Equal("1", number)
            Assert.Equal("1 親友", f.TabControl1.SelectedTab.Text)
            Assert.All(Rows(f), Sub(r) Assert.Contains("|1-親友|", r))
            f.mnuSave.PerformClick()
            Dim lines As String() = IO.File.ReadAllLines(file)
            ' Both cards of group 1 are saved with the new name, and the old name is gone from
            ' every card.
            Assert.Equal(2, lines.Count(Function(l) l = "CATEGORIES:親友"))
            Assert.DoesNotContain("CATEGORIES:友人", lines)
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
