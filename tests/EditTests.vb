Imports System.Linq

''' <summary>
''' Tests of the record dialog. Each answer is queued with Expect before the menu click that opens
''' its dialog, and Done then checks that every queued answer was used.
''' </summary>
Public Class EditTests

    <Fact>
    Sub AddedCardTakesTheLowestFreeNumberAndItsReadingFromTheName()
        ' The fixture's cards hold memory numbers 5, 2 and 7, so 0 is the lowest number no card
        ' holds.
        Dim f As vce = OpenMain(AuFile(NewFolder()))
        Try
            Dim readings As New List(Of String)
            Dim offered As Object = Nothing
            ' The reading is read right after each name change, so the list records what the name
            ' box wrote into the reading box at each step.
            Expect(Of Form2)(Sub(d)
                                 d.txtName.Text = "うえだ"
                                 readings.Add(d.txtFURIKANA.Text)
                                 d.txtName.Text = "上田"
                                 readings.Add(d.txtFURIKANA.Text)
                                 d.txtTEL1.Text = "0300001111"
                                 d.cmdOK.PerformClick()
                             End Sub)
            ' This answer is queued behind the record dialog's answer, so it is only given once
            ' that answer has been taken and the number dialog opens.
            Expect(Of setMem)(Sub(m)
                                  offered = m.cmbNumber.SelectedItem
                                  m.cmdOK.PerformClick()
                              End Sub)
            f.mnuAdd.PerformClick()
            Done()
            ' Kana typed into the name fills the reading; the kanji conversion leaves it.
            Assert.Equal({"ｳｴﾀﾞ", "ｳｴﾀﾞ"}, readings)
            Assert.Equal(0, offered)
            ' A row is number, group, name, reading, phone and address. The empty address leaves
            ' the trailing bar.
            Assert.Contains("0|0|上田|ｳｴﾀﾞ|0300001111|", Rows(f))
            ' Adding a card counts as an edit, which enables Save.
            Assert.True(f.mnuSave.Enabled)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub EditShowsEveryFieldAndStoresTheChangedPhone()
        Dim f As vce = OpenMain(FullCard(NewFolder()))
        Try
            f.TabControl1.SelectedIndex = 7
            ' Edit acts on the selected row, here the only card, numbered 5.
            SelectRows(f, "5")
            Dim shown As New List(Of Object)
            Expect(Of Form2)(Sub(d)
                                 shown.AddRange({d.txtNUMBER.Text, d.combGROUPNO.Text, d.txtName.Text, d.txtFURIKANA.Text,
                                     d.txtTEL1.Text, d.combTELTYPE1.Text, d.rdoTEL1.Checked, d.txtEMAIL1.Text, d.combEMAILTYPE1.Text,
                                     d.txtADDRESS.Text, d.combADRTYPE.Text, d.txtURL.Text, d.txtBYEAR.Text & d.txtBMONTH.Text & d.txtBDAY.Text,
                                     d.cmbSTAR.SelectedIndex, d.cmbBLOODTYPE.Text, d.txtMEMO.Text, d.txtHOKUI.Text, d.txtTOUKEI.Text,
                                     d.lblMAP.Text, d.chkSecret.Checked, d.txtREV.Text, d.PictureBox1.Image.Size})
                                 d.txtTEL1.Text = "08099998888"
                                 d.cmdOK.PerformClick()
                             End Sub)
            f.cmnuEdit.PerformClick()
            Done()
            ' PREF among the phone types checks the radio button. The three birthday boxes join
            ' back to the BDAY value. The note's \N comes back as a line break after each of its
            ' lines.
            Assert.Equal(New Object() {"5", "1-友人", "山田太郎", "ﾔﾏﾀﾞﾀﾛｳ", "09011112222", "携帯電話", True, "taro@example.jp", "仕事",
                "東京都千代田区", "自宅", "http://example.jp/", "19800321", 1, "AB", "一行目" & vbCrLf & "二行目" & vbCrLf,
                "35.40.12.50", "139.45.30.25", "測地系 : Tokyo97(旧日本測地系)", True, "2026/01/01  12:00:00", New Drawing.Size(2, 3)}, shown.ToArray())
            Dim c As strvCard = CType(vcds(0), strvCard)
            Assert.Equal("08099998888", c.Tel(0).Item)
            ' Changing only the number keeps both phone types.
            Assert.Equal({"CELL", "PREF"}, c.Tel(0).Types)
            Assert.Equal("一行目\N二行目", c.Note)
            ' The list row shows the new phone without a reload.
            Assert.Equal({"5|1-友人|山田太郎|ﾔﾏﾀﾞﾀﾛｳ|08099998888|東京都千代田区"}, Rows(f))
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
