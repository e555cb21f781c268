Imports System.Linq

''' <summary>
''' Drives the main window and its card dialog through their validation rules and checks what is
''' shown and stored. Each test opens the main window, empty or loaded from a vCard file, registers
''' the expected dialogs and message-box answers, then clicks the menu item that starts the sequence
''' and calls Done. Every dialog handler fills in fields and presses buttons itself, and message
''' texts and field values are collected into lists that are asserted at the end. The card list vcds
''' and the group table GroupName are read afterwards to show what the dialog saved.
''' </summary>
Public Class DialogRuleTests

    <Fact>
    Sub TheReadingMustBeGivenAndHalfWidth()
        Dim f As vce = StartMain()
        Try
            Dim shown As New List(Of String)
            ' The first OK has an empty reading and the second has kanji in it, so both are
            ' refused. shown collects the two messages, then the box text, then the discard
            ' question raised by Cancel, giving four entries in that order.
            Expect(Of Form2)(Sub(d)
                                 d.txtName.Text = "山田"
                                 d.cmdOK.PerformClick()
                                 d.txtFURIKANA.Text = "山だ"
                                 d.cmdOK.PerformClick()
                                 shown.Add(d.txtFURIKANA.Text)
                                 d.cmdCANCEL.PerformClick()
                             End Sub)
            ExpectMsgBox(DialogResult.OK, shown)
            ExpectMsgBox(DialogResult.OK, shown)
            ExpectMsgBox(DialogResult.Yes, shown)
            ' The expectations are registered first, because this click is what opens the dialog
            ' and every box that follows it.
            f.mnuAdd.PerformClick()
            Done()
            Assert.Equal("「ヨミ」を入力してください。", shown(0))
            Assert.StartsWith("[ヨミ]の項目に漢字が含まれています。", shown(1))
            ' The kana of the refused reading was made half-width in the box.
            Assert.Equal("山ﾀﾞ", shown(2))
            Assert.Equal("変更を破棄してよろしいですか？", shown(3))
            ' With no file opened and the only card cancelled, no card list is created.
            Assert.Null(vcds)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub ConstellationComesFromTheBirthday()
        Dim f As vce = StartMain()
        Try
            Dim stars As New List(Of Integer)
            Expect(Of Form2)(Sub(d)
                                 d.txtBMONTH.Text = "3"
                                 d.txtBDAY.Text = "21"
                                 d.cmdCONSTELLATION.PerformClick()
                                 stars.Add(d.cmbSTAR.SelectedIndex)
                                 ' One day earlier falls on the other side of the sign boundary,
                                 ' so the index moves from 1 to 12.
                                 d.txtBDAY.Text = "20"
                                 d.cmdCONSTELLATION.PerformClick()
                                 stars.Add(d.cmbSTAR.SelectedIndex)
                                 d.cmdCANCEL.PerformClick()
                             End Sub)
            ExpectMsgBox(DialogResult.Yes)
            f.mnuAdd.PerformClick()
            Done()
            ' 牡羊座 from March 21st, 魚座 up to March 20th.
            Assert.Equal({1, 12}, stars)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub PositionIsReadFromBothTextFormats()
        Dim f As vce = StartMain()
        Try
            Dim got As New List(Of String)
            Dim shown As New List(Of String)
            Expect(Of Form2)(Sub(d)
                                 ' Each click opens SetPosition once, and the three handlers below
                                 ' answer those dialogs in order. The third dialog is also the one
                                 ' that refuses four texts.
                                 d.cmdMAPIN.PerformClick()
                                 got.AddRange({d.txtHOKUI.Text, d.txtTOUKEI.Text, d.lblMAP.Text})
                                 d.cmdMAPIN.PerformClick()
                                 got.AddRange({d.txtHOKUI.Text, d.txtTOUKEI.Text, d.lblMAP.Text})
                                 d.cmdMAPIN.PerformClick()
                                 got.Add(d.txtHOKUI.Text)
                                 d.cmdCANCEL.PerformClick()
                             End Sub)
            ' Whole seconds get hundredths of 0.
            Expect(Of SetPosition)(Sub(p)
                                       p.txtPosition.Text = "北緯35度40分12秒 東経139度45分30.25秒"
                                       p.cmdOK.PerformClick()
                                   End Sub)
            Expect(Of SetPosition)(Sub(p)
                                       p.rbWGS84.Checked = True
                                       p.txtPosition.Text = "N34°41′5.1″ E135°30′0″"
                                       p.cmdOK.PerformClick()
                                   End Sub)
            ' A text in neither format, without its latitude or with a marker missing, is refused
            ' and the dialog stays open for another try.
            Expect(Of SetPosition)(Sub(p)
                                       For Each wrong As String In {"35.1, 139.2", "E139°45′30″", "東経139度45分30秒", "N35°40′12″ E139°45′30"}
                                           p.txtPosition.Text = wrong
                                           p.cmdOK.PerformClick()
                                       Next
                                       ' The valid text is entered on a timer tick half a second
                                       ' later, after the four refusals and their messages.
                                       ' Reading p.Visible at that point records that the dialog
                                       ' stayed open.
                                       Dim later As New Timer With {.Interval = 500}
                                       AddHandler later.Tick, Sub()
                                                                  later.Stop()
                                                                  got.Add(p.Visible.ToString())
                                                                  p.txtPosition.Text = "N1°2′3″ E4°5′6″"
                                                                  p.cmdOK.PerformClick()
                                                              End Sub
                                       later.Start()
                                   End Sub)
            ' One OK answer for each refused text, and each answer records that text's message.
            For i As Integer = 1 To 4
                ExpectMsgBox(DialogResult.OK, shown)
            Next
            ExpectMsgBox(DialogResult.Yes)
            f.mnuAdd.PerformClick()
            Done()
            Assert.Equal({"35.40.12.0", "139.45.30.25", "測地系 : Tokyo97(旧日本測地系)",
                          "34.41.5.1", "135.30.0.0", "測地系 : WGS84(世界測地系)", "True", "1.2.3.0"}, got)
            Assert.Equal(Enumerable.Repeat("フォーマットが違います", 4), shown)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub ABirthdayIsStoredSoItReadsBack()
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            SelectRows(f, "2")
            Expect(Of Form2)(Sub(d)
                                 d.txtBYEAR.Text = "1990"
                                 d.txtBMONTH.Text = "7"
                                 d.txtBDAY.Text = "23"
                                 d.cmdOK.PerformClick()
                             End Sub)
            ' Opens the dialog for the row selected above. The second Expect then reopens the same
            ' card to read back what was stored.
            f.cmnuEdit.PerformClick()
            Dim shown As String = Nothing
            SelectRows(f, "2")
            Expect(Of Form2)(Sub(d)
                                 shown = d.txtBYEAR.Text & "/" & d.txtBMONTH.Text & "/" & d.txtBDAY.Text
                                 d.cmdCANCEL.PerformClick()
                             End Sub)
            f.cmnuEdit.PerformClick()
            Done()
            ' The month was typed as "7" but reads back as "07", so the stored birthday carries a
            ' two-digit month.
            Assert.Equal("1990/07/23", shown)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub AMemoAndAnAddressTypedOverLinesAreJoinedWithEscapedBreaks()
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            SelectRows(f, "2")
            ' A Return typed into the box gives LF alone under Mono.
            Expect(Of Form2)(Sub(d)
                                 ' One line break is LF alone and another is CrLf, and both must
                                 ' come out as the same "\N" escape.
                                 d.txtMEMO.Text = "first line" & vbLf & "second line"
                                 d.txtADDRESS.Text = "東京都港区" & vbCrLf & "芝公園4-2" & vbLf & "2F"
                                 d.cmdOK.PerformClick()
                             End Sub)
            f.cmnuEdit.PerformClick()
            Done()
            Dim card As strvCard = vcds.Cast(Of strvCard).Single(Function(c) c.XReduction = "2")
            Assert.Equal("first line\Nsecond line", card.Note)
            ' The address text fills the second field of the ADR value, with five empty fields
            ' after it.
            Assert.Equal(";東京都港区\N芝公園4-2\N2F;;;;;", card.Address(0).Item)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub AnAddressWithoutTypeOpensInTheDialog()
        ' The file has no "X-NO:" line, so CheckModels reads it as au and ReadvCard parses it.
        ' ReductionCheck keeps the in-range number 4, which is why row "4" can be selected.
        Dim f As vce = OpenMain(WriteFile(NewFolder(), "adr.vcf", "BEGIN:VCARD", "VERSION:3.0", "N:上田", "SORT-STRING:ｳｴﾀﾞ",
                                          "ADR:;東京都港区;;;;;", "X-REDUCTION:4", "END:VCARD"))
        Try
            SelectRows(f, "4")
            Dim shown As String = Nothing
            Expect(Of Form2)(Sub(d)
                                 shown = d.txtADDRESS.Text & "|" & d.combADRTYPE.SelectedIndex
                                 d.cmdCANCEL.PerformClick()
                             End Sub)
            f.cmnuEdit.PerformClick()
            Done()
            ' An ADR line with no TYPE parameter opens with type index 0.
            Assert.Equal("東京都港区|0", shown)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub GroupNamesEditedInTheDialogReachTheCard()
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            Dim items As String() = Nothing
            Expect(Of Form2)(Sub(d)
                                 d.txtName.Text = "上田"
                                 d.txtFURIKANA.Text = "ｳｴﾀﾞ"
                                 ' Each click opens SetGroupName once. The first click saves 家族
                                 ' for group 3, and the second click changes it to 他人 and then
                                 ' cancels.
                                 d.cmdEditGroup.PerformClick()
                                 d.cmdEditGroup.PerformClick()
                                 ' Group entries appear as "number-name", or as the bare number
                                 ' when the group has no name. This list is taken after both group
                                 ' edits have run.
                                 items = d.combGROUPNO.Items.Cast(Of Object).Take(4).Select(Function(o) o.ToString()).ToArray()
                                 d.combGROUPNO.SelectedIndex = 3
                                 d.cmdOK.PerformClick()
                             End Sub)
            Expect(Of SetGroupName)(Sub(g)
                                        g.dgvGroup.Rows(3).Cells(1).Value = "家族"
                                        g.cmdOK.PerformClick()
                                    End Sub)
            ' Cancel keeps the names edited so far.
            Expect(Of SetGroupName)(Sub(g)
                                        g.dgvGroup.Rows(3).Cells(1).Value = "他人"
                                        g.cmdCANCEL.PerformClick()
                                    End Sub)
            ' After the card dialog's OK a setMem dialog appears, and it is confirmed as shown.
            Expect(Of setMem)(Sub(m) m.cmdOK.PerformClick())
            f.mnuAdd.PerformClick()
            Done()
            Assert.Equal({"0", "1-友人", "2", "3-家族"}, items)
            ' The cancelled edit left the group table with the name saved by the first edit, and
            ' the new card takes that name as its category.
            Assert.Equal("家族", GroupName(3))
            Dim c As strvCard = vcds.Cast(Of strvCard).Single(Function(v) v.Name = "上田")
            Assert.Equal("3", c.XGno)
            Assert.Equal("家族", c.Categories)
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
