''' <summary>
''' These tests call the shared module's helpers directly and compare the results with fixed
''' strings, arrays and expected exceptions. Most tests need no setup. The Base64 test writes its
''' input into a fresh folder from NewFolder and reads the decoded file back from the path that
''' Base64Decode returns.
''' </summary>
Public Class Module2Tests

    <Fact>
    Sub ShiftJisQuotedPrintableBothWays()
        ' 住 is 0x8F5A, whose trail byte is the letter Z; = itself is escaped.
        Assert.Equal("=8FZ=8F=8A A=3D1", SJIS2QP("住所 A=1"))
        Assert.Equal("住所 A=1", QP2SJIS("=8FZ=8F=8A A=3D1"))
        ' Lower-case hex and an escaped trail byte.
        Assert.Equal("あい", QP2SJIS("=82=a0=82=A2"))
        ' A cut-off escape ends the text.
        Assert.Equal("ab", QP2SJIS("ab=8"))
        ' Nothing gives an empty string instead of throwing.
        Assert.Equal("", SJIS2QP(Nothing))
    End Sub

    <Fact>
    Sub DatumConversionMovesAboutElevenSecondsAndBack()
        Dim t As strZahyou = ConvWT({35, 40, 0, 0}, {139, 45, 0, 0})
        Assert.Equal({35, 39, 48, 37}, t.N)
        Assert.Equal({139, 45, 11, 54}, t.E)
        ' N and E hold the parts as numbers, while hokui holds the same latitude joined with dots.
        Assert.Equal("35.39.48.37", t.hokui)
        Assert.Equal(eMAPKind.Tokyo, t.KMap)
        Dim w As strZahyou = ConvTW(t.N, t.E)
        Assert.Equal("35.39.59.99", w.hokui)
        Assert.Equal("139.44.59.99", w.toukei)
        Assert.Equal(eMAPKind.Wgs87, w.KMap)
    End Sub

    <Fact>
    Sub TextMapNeedsFourParts()
        ' The east text comes first. A last part of "5" stays 5, not 50.
        Dim z As strZahyou = TextMap2Zahyou("139.45.30.25", "35.40.12.5")
        Assert.Equal({35, 40, 12, 5}, z.N)
        Assert.Equal({139, 45, 30, 25}, z.E)
        ' Text with three parts is not padded, so callers must pass all four parts.
        Assert.Throws(Of IndexOutOfRangeException)(Sub() TextMap2Zahyou("139.45.30", "35.40.12"))
    End Sub

    <Fact>
    Sub HalfAndFullWidthPositions()
        Assert.Equal(3L, Chk_HanZenString("ｱｲ漢", 1))
        Assert.Equal(2L, Chk_HanZenString("漢ｱ", 0))
        ' A string with no full-width character gives 0.
        Assert.Equal(0L, Chk_HanZenString("ｱｲA1", 1))
    End Sub

    <Fact>
    Sub Base64FileRoundTrip()
        Dim src As String = Path.Combine(NewFolder(), "a.bin")
        File.WriteAllBytes(src, {0, 1, 2, 255})
        ' Four bytes encode to eight characters, two of them padding.
        Assert.Equal("AAEC/w==", Base64Encode(src))
        ' CRLF and spaces inside the text are accepted.
        Dim back As String = Base64Decode("AAEC" & vbCrLf & " /w==")
        Assert.Equal(New Byte() {0, 1, 2, 255}, File.ReadAllBytes(back))
        Assert.Throws(Of FormatException)(Sub() Base64Decode("#"))
    End Sub
End Class
