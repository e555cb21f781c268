Imports System.Linq

''' <summary>
''' Tests of save, export and CSV import. Dialogs are answered through queued ExpectFile and
''' ExpectMsgBox entries, in the order they are expected to open.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' The first card expected in the saved fixture is the one numbered 2, not the first card of
    ''' the file. It gains an empty FN line.
    ''' </summary>
    Private ReadOnly AbeCard As String() = {"BEGIN:VCARD", "VERSION:3.0", "N:阿部花子;;;;", "FN:", "SORT-STRING:ｱﾍﾞﾊﾅｺ",
        "TEL;TYPE=HOME:0312345678", "X-REDUCTION:2", "X-GNO:0", "END:VCARD"}

    <Fact>
    Sub SaveWritesVersion30AndSaveAsAnotherFile()
        Dim dir As String = NewFolder()
        Dim file As String = AuFile(dir)
        Dim f As vce = OpenMain(file)
        Try
            f.mnuSave.PerformClick()
            Dim lines As String() = IO.File.ReadAllLines(file)
            ' The card numbered 2 is written before the one numbered 5, although the fixture lists
            ' it second.
            Assert.Equal(AbeCard, lines.Take(9).ToArray())
            Assert.Equal({"BEGIN:VCARD", "VERSION:3.0", "N:山田太郎;;;;"}, lines.Skip(9).Take(3).ToArray())
            ' The address keeps its seven parts as read.
            Assert.Contains("ADR;TYPE=HOME:;東京都千代田区;;;;;", lines)

            Dim other As String = Path.Combine(dir, "other.vcf")
            ' The path is queued before the click, so the save-as dialog gets it, and the file
            ' written there must match the one Save wrote line for line.
            ExpectFile(other)
            f.mnuNamedSave.PerformClick()
            Done()
            Assert.Equal(lines, IO.File.ReadAllLines(other))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub ExportVersion21WritesShiftJisQuotedPrintableAndLeavesSaveAlone()
        Dim dir As String = NewFolder()
        Dim file As String = AuFile(dir)
        ' The export goes to a second folder, so the remembered export folder can be told apart
        ' from the opened file's folder.
        Dim export As String = Path.Combine(NewFolder(), "v21.vcf")
        Dim f As vce = OpenMain(file)
        Try
            ExpectFile(export)
            f.mnuVer21.PerformClick()
            Done()
            Dim lines As String() = IO.File.ReadAllLines(export)
            ' In 2.1 the text fields gain CHARSET, the reading becomes SOUND;X-IRMC-N, the TYPE=
            ' prefix of TEL is dropped, and the empty FN line of 3.0 is not written.
            Assert.Equal({"BEGIN:VCARD", "VERSION:2.1", "N;CHARSET=SHIFT_JIS:阿部花子;;;;", "SOUND;X-IRMC-N;CHARSET=SHIFT_JIS:ｱﾍﾞﾊﾅｺ", "TEL;HOME:0312345678"},
                         lines.Take(5).ToArray())
            ' 東京都千代田区 in Shift_JIS: the trail bytes 0x73 and 0x63 are the letters s and c.
            Assert.Contains("ADR;HOME;CHARSET=SHIFT_JIS;ENCODING=QUOTED-PRINTABLE:;=93=8C=8B=9E=93s=90=E7=91=E3=93c=8B=E6;;;;;", lines)
            ' The group name from CATEGORIES is written as X-GN.
            Assert.Contains("X-GN;CHARSET=SHIFT_JIS:友人", lines)
            Dim cs As New clsConfig("Save.Ex")
            ' The export remembers its folder under Save.Ex.
            Assert.Equal(Path.GetDirectoryName(export), cs("Path"))

            ' Save still writes the opened file.
            f.mnuSave.PerformClick()
            ' After the export, Save still writes 3.0 to the opened file and leaves the export as
            ' it was.
            Assert.Equal(AbeCard, IO.File.ReadAllLines(file).Take(9).ToArray())
            Assert.Equal("VERSION:2.1", IO.File.ReadAllLines(export)(1))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub ANoteAndAnAddressOverTwoLinesKeepTheirLinesAcrossFormats()
        ' Each test takes a new folder, so the files of one test never meet another's.
        Dim dir As String = NewFolder()
        ' NOTE "メモ", a line break and "です", and the street "港区", a line break and "芝公園", in
        ' Shift_JIS quoted-printable.
        Dim file As String = WriteFile(dir, "docomo.vcf", "BEGIN:VCARD", "VERSION:2.1", "N;CHARSET=SHIFT_JIS:佐藤",
            "SOUND;X-IRMC-N;CHARSET=SHIFT_JIS:ｻﾄｳ", "NOTE;CHARSET=SHIFT_JIS;ENCODING=QUOTED-PRINTABLE:=83=81=83=82=0D=0A=82=C5=82=B7",
            "ADR;HOME;CHARSET=SHIFT_JIS;ENCODING=QUOTED-PRINTABLE:;;=8D=60=8B=E6=0D=0A=8E=C5=8C=F6=89=80;;;105;",
            "X-NO:3", "END:VCARD")
        Dim f As vce = OpenMain(file)
        Try
            f.mnuSave.PerformClick()
            ' On reading, the quoted-printable line break becomes \N in the 3.0 note.
            Assert.Contains("NOTE:メモ\Nです", IO.File.ReadAllLines(file))
            ' The postal code and street of the 2.1 address come out joined in one part, and the
            ' trailing empty parts are dropped.
            Assert.Contains("ADR;TYPE=HOME:;105 港区\N芝公園", IO.File.ReadAllLines(file))
            ' The dialog opened by MenuItem2 is answered with the file just saved, and the card
            ' read back still holds \N.
            ExpectFile(file)
            f.MenuItem2.PerformClick()
            Assert.Equal("メモ\Nです", CType(vcds(0), strvCard).Note)
            Dim export As String = Path.Combine(dir, "v21.vcf")
            ExpectFile(export)
            f.mnuVer21.PerformClick()
            Done()
            ' The note written back to 2.1 encodes exactly as the input did.
            Assert.Contains("NOTE;CHARSET=SHIFT_JIS;ENCODING=QUOTED-PRINTABLE:=83=81=83=82=0D=0A=82=C5=82=B7", IO.File.ReadAllLines(export))
            ' The address does not: a byte the export can write as a printable character is
            ' written as that character, not as =XX.
            Assert.Contains("ADR;HOME;CHARSET=SHIFT_JIS;ENCODING=QUOTED-PRINTABLE:;105 =8D`=8B=E6=0D=0A=8E=C5=8C=F6=89=80", IO.File.ReadAllLines(export))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub CsvExportWritesTheFieldsAndExcelKeepsLeadingZeros()
        Dim dir As String = NewFolder()
        Dim f As vce = OpenMain(AuFile(dir))
        Try
            ' Two paths are queued in click order, so each export gets its own file.
            ExpectFile(Path.Combine(dir, "plain.csv"))
            f.mnuCSVOut.PerformClick()
            ExpectFile(Path.Combine(dir, "excel.csv"))
            f.mnuCSVOutE.PerformClick()
            Done()
            Dim plain As String() = IO.File.ReadAllLines(Path.Combine(dir, "plain.csv"))
            ' The first line is the header, ConstItems joined by commas, and every card row has as
            ' many fields.
            Assert.Equal(String.Join(",", ConstItems), plain(0))
            ' Row 1 is the card numbered 2 and row 2 the one numbered 5, so the rows follow memory
            ' number order.
            Dim yamada As String() = plain(2).Split(","c)
            Assert.Equal(ConstItems.Length, yamada.Length)
            Assert.Equal({"5", "山田太郎", "", "ﾔﾏﾀﾞﾀﾛｳ"}, yamada.Take(4).ToArray())
            ' Phone numbers and their types are quoted, which keeps leading zeros as text.
            Assert.Equal({"""09011112222""", """CELL"""}, yamada.Skip(7).Take(2).ToArray())
            Assert.Equal({"東京都千代田区", """HOME"""}, yamada.Skip(13).Take(2).ToArray())
            ' Column 30 holds the group number and column 35 the group name.
            Assert.Equal({"1", "友人"}, {yamada(30), yamada(35)})
            ' The second export writes each phone number as ="…".
            Assert.Equal("=""09011112222""", IO.File.ReadAllLines(Path.Combine(dir, "excel.csv"))(2).Split(","c)(7))
            Dim cs As New clsConfig("Save.CSV")
            ' The CSV export remembers its folder under Save.CSV.
            Assert.Equal(dir, cs("Path"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub CsvExportWritesTheFirstThreeOfManyAndQuotesTextWithCommas()
        Dim dir As String = NewFolder()
        Dim f As vce = OpenMain(WriteFile(dir, "many.vcf", "BEGIN:VCARD", "VERSION:3.0", "N:山田, 太郎;;;;", "SORT-STRING:ﾔﾏﾀﾞ",
            "TEL;TYPE=CELL:0901", "TEL;TYPE=HOME:0902", "TEL;TYPE=WORK:0903", "TEL;TYPE=CELL:0904",
            "EMAIL:a@x.jp", "EMAIL:b@x.jp", "EMAIL:c@x.jp", "EMAIL:d@x.jp", "NOTE:say ""hi"", then go", "X-REDUCTION:1", "END:VCARD"))
        Try
            ExpectFile(Path.Combine(dir, "many.csv"))
            f.mnuCSVOut.PerformClick()
            Done()
            ' Of four phones and four emails only the first three of each are written. A name with
            ' a comma is quoted, and the quotes inside the note are doubled. The card without
            ' X-GNO gets 0 in column 30.
            Assert.Equal("1,""山田, 太郎"",,ﾔﾏﾀﾞ,,,,""0901"",""CELL"",""0902"",""HOME"",""0903"",""WORK"",,,,,,,a@x.jp,,b@x.jp,,c@x.jp,,,,,,,0,,,,,,""say """"hi"""", then go""",
                         IO.File.ReadAllLines(Path.Combine(dir, "many.csv"))(1))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub CsvImportReadsBackTheExport()
        Dim dir As String = NewFolder()
        Dim csv As String = Path.Combine(dir, "cards.csv")
        Dim f As vce = OpenMain(AuFile(dir))
        Dim opened As String()
        Try
            ExpectFile(csv)
            f.mnuCSVOut.PerformClick()
            ' The same menu is clicked before each list is read, so the list taken here and the
            ' one after the import are compared in the same order.
            f.mnuMEMNumber.PerformClick()
            opened = Rows(f)
        Finally
            f.Dispose()
        End Try

        ' StartMain clears vcds, so the import starts from no cards, as a new process would.
        f = StartMain()
        Try
            Dim shown As New List(Of String)
            ExpectFile(csv)
            ' The header dialog is accepted as it stands, with no column moved.
            Expect(Of frmCSVHeaderConv)(Sub(c) c.cmdOK.PerformClick())
            ExpectMsgBox(DialogResult.Yes, shown)
            f.mnuCSVIn.PerformClick()
            ' Two cards of group 1 named 友人 alike raise no warning of two names.
            Done()
            f.mnuMEMNumber.PerformClick()
            Assert.Equal(opened, Rows(f))
            ' The export leaves BDAY empty, which the import asks about once.
            Assert.StartsWith("レコード1のBDAYデータが正しくありません。", shown(0))
            Dim cs As New clsConfig("Open.CSV")
            ' The import remembers its folder under Open.CSV.
            Assert.Equal(dir, cs("Path"))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub CsvImportTakesQuotedNumbersAndRefusesOthers()
        Dim dir As String = NewFolder()
        Dim f As vce = StartMain()
        Try
            Dim shown As New List(Of String)
            ' The quoted "12" is taken as a number, while 600 is over 500 and is reset, with an OK
            ' message.
            ExpectFile(WriteFile(dir, "quoted.csv", "X-REDUCATION,N,SORT-STRING", """12"",上田,ｳｴﾀﾞ", "600,青木,ｱｵｷ"))
            Expect(Of frmCSVHeaderConv)(Sub(c) c.cmdOK.PerformClick())
            ExpectMsgBox(DialogResult.OK, shown)
            f.mnuCSVIn.PerformClick()
            Done()
            ' The reset card takes number 0, so it sorts first.
            Assert.Equal({"0|0|青木|ｱｵｷ||", "12|0|上田|ｳｴﾀﾞ||"}, Rows(f))
            Assert.Equal("青木" & vbCrLf & "のメモリ番号が500を越えていますので、再設定します。", shown(0))

            shown.Clear()
            ' The first message is the question about dropping the loaded cards, and Yes goes on.
            ' The second is the error, answered OK.
            ExpectMsgBox(DialogResult.Yes, shown)
            ExpectFile(WriteFile(dir, "letters.csv", "X-REDUCATION,N,SORT-STRING", "abc,上田,ｳｴﾀﾞ"))
            Expect(Of frmCSVHeaderConv)(Sub(c) c.cmdOK.PerformClick())
            ExpectMsgBox(DialogResult.OK, shown)
            f.mnuCSVIn.PerformClick()
            Done()
            Assert.Equal("編集中のデータを破棄してもいいですか？", shown(0))
            Assert.Contains("X-REDUCATIO(メモリ番号)が数値ではありません", shown(1))
            ' The cards read before stay, and so does the list.
            Assert.Equal(2, vcds.Count)
            Assert.Equal({"0|0|青木|ｱｵｷ||", "12|0|上田|ｳｴﾀﾞ||"}, Rows(f))

            ' A group number outside 0 to 19 is refused the same way.
            shown.Clear()
            ' Group 25 is outside 0 to 19.
            ExpectFile(WriteFile(dir, "group.csv", "X-REDUCATION,N,SORT-STRING,X-GNO", "1,上田,ｳｴﾀﾞ,25"))
            Expect(Of frmCSVHeaderConv)(Sub(c) c.cmdOK.PerformClick())
            ExpectMsgBox(DialogResult.OK, shown)
            f.mnuCSVIn.PerformClick()
            Done()
            Assert.Contains("X-GNO(グループ番号)が0から19の数値ではありません", shown(0))
            Assert.Equal({"0|0|青木|ｱｵｷ||", "12|0|上田|ｳｴﾀﾞ||"}, Rows(f))
            ' A refused import leaves the File menu usable.
            Assert.True(f.mnuFile.Enabled)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Sub TakingAColumnFromAnotherFieldNamesThatColumn()
        Dim dir As String = NewFolder()
        Dim f As vce = StartMain()
        Try
            Dim shown As New List(Of String)
            Dim assigned As String() = Nothing
            ExpectFile(WriteFile(dir, "two.csv", "title,sort-string", "社長,ｼｬﾁｮｳ"))
            Expect(Of frmCSVHeaderConv)(Sub(c)
                                            ' The first row is the file's title column. Change
                                            ' opens the sub dialog, whose answer is queued next,
                                            ' because Helpers takes an answer off the queue before
                                            ' running it.
                                            c.ListView1.Items(0).Selected = True
                                            c.cmdChange.PerformClick()
                                            ' Row 3's cell is read to see that the column moved to
                                            ' row 0 leaves its former row empty.
                                            assigned = {c.ListView1.Items(0).SubItems(1).Text, c.ListView1.Items(3).SubItems(1).Text}
                                            ' Cancel ends the header dialog, so no card is read
                                            ' from the file.
                                            c.cmdCANCEL.PerformClick()
                                        End Sub)
            Expect(Of frmSubHeaderChange)(Sub(s)
                                              s.ComboBox1.SelectedIndex = 1
                                              s.cmdOK.PerformClick()
                                          End Sub)
            ' Yes answers the warning that the chosen column is already assigned.
            ExpectMsgBox(DialogResult.Yes, shown)
            f.mnuCSVIn.PerformClick()
            Done()
            Assert.StartsWith("sort-stringはSORT-STRINGに割り当てられています。", shown(0))
            Assert.Equal({"sort-string", ""}, assigned)
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
