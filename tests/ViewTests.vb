Imports System.Linq

''' <summary>
''' Each test opens a sample file from a fresh folder, switches the view with menu clicks and reads
''' the item texts, which are card numbers.
''' </summary>
Public Class ViewTests

    <Fact>
    Sub TheThreeDisplayModesListTheirSubsets()
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            ' Number mode removes every tab and lists all three cards together.
            f.mnuMEMNumber.PerformClick()
            Assert.Equal(0, f.TabControl1.TabPages.Count)
            Assert.Equal({"2", "5", "7"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())

            f.mnuGroup.PerformClick()
            ' A tab's text is the group number, a space and the group name. Group 0 has an empty
            ' name, which leaves "0 ".
            Assert.Equal({"0 ", "1 友人"}, f.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
            Assert.Equal({"2"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            f.TabControl1.SelectedIndex = 1
            ' Within group 1, card 7 comes before 5, so the group tabs do not use number order.
            Assert.Equal({"7", "5"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())

            ' The toolbar's kana button goes back to the kana tabs.
            CallOn(f, "ToolBar1_ButtonClick", f.ToolBar1, New ToolBarButtonClickEventArgs(f.ToolBar1.Buttons(7)))
            Assert.Equal(11, f.TabControl1.TabPages.Count)
            ' Card 5 is missing from this first tab because it sits on the や tab.
            Assert.Equal({"2", "7"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            Done()
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub TheNumberListIsInNumberOrder()
        Dim f As vce = OpenMain(NumberFile(NewFolder()))
        Try
            f.mnuMEMNumber.PerformClick()
            ' Rows joins each row's columns with "|". The numbers come out in numeric order.
            Assert.Equal({"2|0|n2|ｱ||", "3|1|n3|ｱ||", "5|1|n5|ｱ||", "7|2|n7|ｱ||", "9|0|n9|ｱ||"}, Rows(f))
            Done()
        Finally
            f.Dispose()
        End Try
    End Sub

    Private Function Card(ByVal reading As String, ByVal number As String, ByVal group As String) As strvCard
        Dim c As New strvCard
        c.SortString = reading
        c.XReduction = number
        c.XGno = group
        Return c
    End Function

    <Fact>
    Sub TheComparersOrderByReadingOrNumber()
        Dim cards As New ArrayList From {Card("ｶ", "10", "2"), Card("ｱ", "3", "10"), Card("ｶ", "9", "2"), Card("ｶﾞ", "1", "0")}
        cards.Sort(New CompstrvCard)
        ' ｱ comes first, and ｶﾞ comes after both ｶ cards. Between the two ｶ cards, 9 precedes 10,
        ' so numbers compare as numbers.
        Assert.Equal({"3", "9", "10", "1"}, cards.Cast(Of strvCard).Select(Function(c) c.XReduction).ToArray())
        cards.Sort(New CompstrvCardGroup)
        ' Group 10 sorts before group 2, so groups compare as text. Within group 2, 9 still
        ' precedes 10.
        Assert.Equal({"1", "3", "9", "10"}, cards.Cast(Of strvCard).Select(Function(c) c.XReduction).ToArray())
    End Sub
End Class
