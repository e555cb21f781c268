''' <summary>
''' These tests drive the main window through its menu items. Before the click that opens a dialog
''' or message box, each test registers a handler with Expect or ExpectMsgBox, and it calls Done
''' after the click. The map choice is checked in the "Programs" config under "Map". Every test
''' disposes the window in Finally.
''' </summary>
Public Class ToolTests

    ''' <summary>
    ''' Picks the map viewer in Tools > 設定.
    ''' </summary>
    Private Sub ChooseMap(ByVal f As vce, ByVal index As Integer)
        ' The handler is registered before the menu click, so it is in place when frmSet appears.
        Expect(Of frmSet)(Sub(s)
                              s.cmbMapSel.SelectedIndex = index
                              s.cmdOK.PerformClick()
                          End Sub)
        f.mnuSet.PerformClick()
    End Sub

    <Fact>
    Sub TheMapSettingIsKept()
        Dim f As vce = StartMain()
        Try
            ChooseMap(f, 1)
            Dim shown As Integer = -1
            ' Reopening shows the stored index. The change to 0 is then cancelled, and the config
            ' value below shows that Cancel did not save it.
            Expect(Of frmSet)(Sub(s)
                                  shown = s.cmbMapSel.SelectedIndex
                                  s.cmbMapSel.SelectedIndex = 0
                                  s.cmdCANCEL.PerformClick()
                              End Sub)
            f.mnuSet.PerformClick()
            Done()
            Assert.Equal(1, shown)
            Dim cs As New clsConfig("Programs")
            ' The index is saved as text.
            Assert.Equal("1", cs("Map"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub ProAtlasMapWritesItsScriptFile()
        Dim f As vce = OpenMain(FullCard(NewFolder()))
        Try
            ChooseMap(f, 1)
            ' Index 7 is the eighth kana tab, や in the order that StartTests checks.
            f.TabControl1.SelectedIndex = 7
            SelectRows(f, "5")
            Dim shown As New List(Of String)
            ' The Form2 handler is registered before the message box handler, matching the order
            ' in which they appear. The map button writes the script, and the failure message
            ' follows.
            Expect(Of Form2)(Sub(d)
                                 d.cmdMAPDISP.PerformClick()
                                 d.cmdCANCEL.PerformClick()
                             End Sub)
            ExpectMsgBox(DialogResult.OK, shown)
            f.cmnuEdit.PerformClick()
            Done()
            ' Mono cannot hand the script to a viewer, so the program says so after writing it.
            Assert.StartsWith("プロアトラスW/W3が開けません", shown(0))
            ' The script is read after Done, so it stays on disk after the viewer fails to open.
            ' The second point record carries only oid 1.
            Assert.Equal({"mapserver script ver=""1.0"";", "point" & vbTab & "oid=""0""", "pos=""35/40/12.50,139/45/30.25""",
                          "layerspec=""10000""", "str= http://example.jp/ ", "url= 東京都千代田区 ", "str=""山田太郎""",
                          "point" & vbTab & "oid=""1"";", "mapserver end;"}, File.ReadAllLines(MapTmpFile))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub AboutShowsTheProduct()
        Dim f As vce = StartMain()
        Try
            Dim shown As String = Nothing
            Expect(Of frmAboutMe)(Sub(a)
                                      shown = a.lblProduct.Text & " " & a.lblVersion.Text
                                      a.cmdOK.PerformClick()
                                  End Sub)
            f.mnuAbout.PerformClick()
            Done()
            ' The two labels, joined with one space, give this text.
            Assert.Equal("vce Ver 1.0b", shown)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub UnsavedEditsAreOnlyDroppedAfterYes()
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            ' Deleting a row leaves unsaved edits, so both menu items below ask the discard
            ' question.
            SelectRows(f, "2")
            f.mnuDelete.PerformClick()
            Dim shown As New List(Of String)
            ExpectMsgBox(DialogResult.No, shown)
            f.MenuItem2.PerformClick()
            ExpectMsgBox(DialogResult.No, shown)
            f.MenuItem6.PerformClick()
            Done()
            Assert.Equal({"編集中のデータを破棄してもいいですか？", "編集中のデータを破棄してもいいですか？"}, shown)
            Assert.True(f.Visible)
            ' AuFile holds three cards (2, 5 and 7 in the number list). Two left means the
            ' deletion stayed in memory after both No answers.
            Assert.Equal(2, vcds.Count)
            ' Only Yes lets Close go through, and the disposed window shows it did.
            ExpectMsgBox(DialogResult.Yes)
            f.Close()
            Done()
            Assert.True(f.IsDisposed)
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
