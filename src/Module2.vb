' Conversion helpers for the vCard records, with no state shared between them. TextMap2Zahyou
' splits dotted degree.minute.second.hundredth text into the four-integer arrays that ConvWT and
' ConvTW take, and each of those returns a strZahyou holding both the arrays and rebuilt text in
' the same dotted form. QP2SJIS and SJIS2QP move text between quoted-printable escapes and
' double-byte character codes, Chk_HanZenString finds single- or double-byte characters, the
' Base64 pair moves binary data between strings and files, and MemRenum renumbers records after
' sorting.
Imports System.Text
Imports System.IO                                                       '入出力のライブラリーを使用する

Module Module2

    Public Enum eMAPKind                                                'マップの種類
        Tokyo
        Wgs87
    End Enum

    Public Structure strZahyou                                          '座標の構造体
        Dim KMap As eMAPKind
        Dim N() As Integer
        Dim E() As Integer
        Dim fn As Double
        Dim fe As Double
        Dim hokui As String
        Dim toukei As String

    End Structure

    Public Structure strMAP                                             ''マップの構造体(複数のマップ)
        Dim Tokyo As strZahyou                                          '東京マップ
        Dim Wgs87 As strZahyou                                          'WGS87マップ
    End Structure

    ''' <summary>
    ''' テキスト文字列を座標情報に変換
    ''' </summary>
    ''' <param name="Toukei">東経 xxx.xx.xx.xx</param>
    ''' <param name="Hokui">北緯 xx.xx.xx.xx</param>
    ''' <returns></returns>
    ''' <remarks>テキスト文字列を座標情報に変換する</remarks>
    Public Function TextMap2Zahyou(ByVal Toukei As String, ByVal Hokui As String) As strZahyou
        Dim ToukeiA() As String
        Dim HokuiA() As String
        ToukeiA = Toukei.Split(".")
        HokuiA = Hokui.Split(".")
        Dim i As Integer
        Dim iHoku(3) As Integer
        Dim iToke(3) As Integer
        For i = 0 To 3
            iHoku(i) = HokuiA(i)
            iToke(i) = ToukeiA(i)
        Next i
        ' KMap is never set here, so it keeps the enum default Tokyo whatever datum the text came
        ' from; fn and fe stay 0.
        Dim strZahyouWork As strZahyou
        strZahyouWork.N = iHoku
        strZahyouWork.E = iToke
        strZahyouWork.toukei = Toukei
        strZahyouWork.hokui = Hokui
        Return strZahyouWork
    End Function

    ''' <summary>
    ''' WGS87の座標情報を東京の座標情報に変換
    ''' </summary>
    ''' <param name="wgs87N">WGS87 北緯 xx.xx.xx.xx</param>
    ''' <param name="wgs87E">WGS87東経 xx.xx.xx.xx</param>
    ''' <returns></returns>
    ''' <remarks>座標情報を基にテキスト文字列として組み立てる</remarks>
    Public Function ConvWT(ByVal wgs87N() As Integer, ByVal wgs87E() As Integer) As strZahyou
        Dim f_N, f_E As Double                                                  '緯度、経度
        Dim TokyoN, TokyoE As Double

        ' Converts to decimal degrees by counting hundredths of a second and dividing by 360000.
        ' Example: {35, 40, 30, 0} gives 35*360000 + 40*6000 + 30*100 + 0 = 12843000, and 12843000
        ' / 360000 = 35.675.
        f_N = (wgs87N(0) * 60 * 60 * 100 + wgs87N(1) * 60 * 100 + wgs87N(2) * 100 + wgs87N(3)) / (3600 * 100)
        f_E = (wgs87E(0) * 60 * 60 * 100 + wgs87E(1) * 60 * 100 + wgs87E(2) * 100 + wgs87E(3)) / (3600 * 100)

        ' Each output mixes both inputs, which is why f_N and f_E stay unchanged until both
        ' results exist. Example: f_N = 35.675 and f_E = 139.75 give 35.675 + 0.0038158 -
        ' 0.0024410 - 0.004602, about 35.67177.
        TokyoN = f_N + 0.00010696 * f_N - 0.000017467 * f_E - 0.004602            '北緯の計算
        TokyoE = f_E + 0.000046047 * f_N + 0.000083049 * f_E - 0.010041           '東経の計算

        Dim strZahyouWork As strZahyou
        ReDim strZahyouWork.E(3)
        ReDim strZahyouWork.N(3)

        ' Splits decimal degrees back into four parts: Int keeps the whole part and the remainder
        ' is scaled to the next unit. The last part is truncated, here and in ConvTW, so it stays
        ' below 100.
        strZahyouWork.N(0) = Int(TokyoN)
        TokyoN = (TokyoN - strZahyouWork.N(0)) * 60
        strZahyouWork.N(1) = Int(TokyoN)
        TokyoN = (TokyoN - strZahyouWork.N(1)) * 60
        strZahyouWork.N(2) = Int(TokyoN)
        TokyoN = (TokyoN - strZahyouWork.N(2)) * 100
        strZahyouWork.N(3) = Int(TokyoN)

        strZahyouWork.E(0) = Int(TokyoE)
        TokyoE = (TokyoE - strZahyouWork.E(0)) * 60
        strZahyouWork.E(1) = Int(TokyoE)
        TokyoE = (TokyoE - strZahyouWork.E(1)) * 60
        strZahyouWork.E(2) = Int(TokyoE)
        TokyoE = (TokyoE - strZahyouWork.E(2)) * 100
        strZahyouWork.E(3) = Int(TokyoE)

        strZahyouWork.hokui = strZahyouWork.N(0).ToString + "." + strZahyouWork.N(1).ToString + "." + strZahyouWork.N(2).ToString + "." + strZahyouWork.N(3).ToString
        strZahyouWork.toukei = strZahyouWork.E(0).ToString + "." + strZahyouWork.E(1).ToString + "." + strZahyouWork.E(2).ToString + "." + strZahyouWork.E(3).ToString
        strZahyouWork.KMap = eMAPKind.Tokyo
        Return strZahyouWork
    End Function

    ''' <summary>
    ''' 東京北緯、東京東経をWGS-87地図の座標情報に変換
    ''' </summary>
    ''' <param name="TokyoN">xx.xx.xx.xx</param>
    ''' <param name="TokyoE">xx.xx.xx.xx</param>
    ''' <returns></returns>
    ''' <remarks>東京で得られている座標情報をWGS-87地図の座標情報に変換する。</remarks>
    Public Function ConvTW(ByVal TokyoN() As Integer, ByVal TokyoE() As Integer) As strZahyou
        Dim f_N, f_E As Double                                                  '緯度、経度
        Dim WgsN, WgsE As Double

        f_N = (TokyoN(0) * 60 * 60 * 100 + TokyoN(1) * 60 * 100 + TokyoN(2) * 100 + TokyoN(3)) / (3600 * 100)
        f_E = (TokyoE(0) * 60 * 60 * 100 + TokyoE(1) * 60 * 100 + TokyoE(2) * 100 + TokyoE(3)) / (3600 * 100)

        ' These coefficients are close to the negated ones in ConvWT, so the two functions undo
        ' each other only approximately; with the last part truncated each way, a round trip can
        ' differ in that part.
        WgsN = f_N - 0.00010695 * f_N + 0.000017464 * f_E + 0.0046017           '北緯の計算
        WgsE = f_E - 0.000046038 * f_N - 0.000083043 * f_E + 0.01004            '東経の計算

        Dim strZahyouWork As strZahyou
        ReDim strZahyouWork.E(3)
        ReDim strZahyouWork.N(3)


        strZahyouWork.N(0) = Int(WgsN)
        WgsN = (WgsN - strZahyouWork.N(0)) * 60
        strZahyouWork.N(1) = Int(WgsN)
        WgsN = (WgsN - strZahyouWork.N(1)) * 60
        strZahyouWork.N(2) = Int(WgsN)
        WgsN = (WgsN - strZahyouWork.N(2)) * 100
        strZahyouWork.N(3) = Int(WgsN)

        strZahyouWork.E(0) = Int(WgsE)
        WgsE = (WgsE - strZahyouWork.E(0)) * 60
        strZahyouWork.E(1) = Int(WgsE)
        WgsE = (WgsE - strZahyouWork.E(1)) * 60
        strZahyouWork.E(2) = Int(WgsE)
        WgsE = (WgsE - strZahyouWork.E(2)) * 100
        strZahyouWork.E(3) = Int(WgsE)

        strZahyouWork.hokui = strZahyouWork.N(0).ToString + "." + strZahyouWork.N(1).ToString + "." + strZahyouWork.N(2).ToString + "." + strZahyouWork.N(3).ToString
        strZahyouWork.toukei = strZahyouWork.E(0).ToString + "." + strZahyouWork.E(1).ToString + "." + strZahyouWork.E(2).ToString + "." + strZahyouWork.E(3).ToString
        strZahyouWork.KMap = eMAPKind.Wgs87
        Return strZahyouWork
    End Function

    ''' <summary>
    ''' Quoted-Printable形式のテキストをSJIS形式にする関数
    ''' </summary>
    ''' <param name="qp">Quoted-Printable形式のテキスト</param>
    ''' <returns>SJIS形式のテキスト</returns>
    ''' <remarks>Quoted-Printable形式のテキストをSJIS形式に変換する。</remarks>
    Public Function QP2SJIS(ByVal qp As String) As String

        Dim i As Integer
        Dim strText As Char
        Dim strChar1, strChar2, strChar3, strChar4 As Char
        Dim strHex As Integer
        Dim strHexa As String

        Dim Temp As New StringBuilder                                   'SJIS形式

        ' Blank or whitespace-only input is returned as given, untrimmed. Characters other than
        ' "=" are copied through, and an escape cut off at the end of the text ends the loop,
        ' dropping that partial escape.
        If qp.Trim = "" Then
            Return qp
        End If

        For i = 0 To qp.Length - 1                                      'Quoted-Printable形式のテキスト
            strText = qp.Chars(i)

            Select Case strText

                Case "="
                    i = i + 1                                           '1つ移動
                    If i > qp.Length - 1 Then                           '移動した結果、文字長より大きい場合
                        Exit For                                        '2バイト目がないので、中断する
                    End If
                    strChar1 = qp.Chars(i)                              '1つ移動した位置から取得
                    i = i + 1                                           '1つ移動
                    If i > qp.Length - 1 Then                           '移動した結果、文字長より大きい場合
                        Exit For                                        '2バイト目がないので、中断する
                    End If
                    strChar2 = qp.Chars(i)                              '1つ移動した位置から取得

                    strHex = CInt("&H" & strChar1 & strChar2)           '1単位を整数に変換する
                    ' 0x81-0x9F and 0xE0-0xEF are the Shift_JIS lead-byte ranges, so the next byte
                    ' is read too, either as another escape or as a literal character, and both
                    ' form one four-digit hex value. Example: "=82=A0" gives &H82A0. Chr maps that
                    ' value through the system's ANSI code page, so the pair becomes one Japanese
                    ' character only where that code page is Shift_JIS.
                    If strHex >= 129 And strHex <= 159 Or strHex >= 224 And strHex <= 239 Then '2バイトか？
                        i = i + 1                                       '1つ移動
                        If i > qp.Length - 1 Then                       '移動した結果、文字長より大きい場合
                            Exit For                                    '2バイト目がないので、中断する
                        End If
                        If qp.Chars(i) = "=" Then                       '2バイトのフォーマットなのに"="が付いている？
                            i = i + 1                                   '以下、2つ移動
                            If i > qp.Length - 1 Then
                                Exit For                                '2バイト目がないので、中断する
                            End If
                            strChar3 = qp.Chars(i)
                            i = i + 1
                            If i > qp.Length - 1 Then
                                Exit For                                '2バイト目がないので、中断する
                            End If
                            strChar4 = qp.Chars(i)
                            strHex = CInt("&H" & strChar1 & strChar2 & strChar3 & strChar4)
                        Else
                            Dim c As Integer
                            ' A trail byte written literally is turned back into its code in
                            ' lowercase hex and padded to two digits, so "=82" followed by "@"
                            ' (0x40) gives &H8240.
                            c = Asc(qp.Chars(i))        '2バイト目
                            strHexa = Format(c, "x")    '16進文字列に変換
                            If strHexa.Length < 2 Then  '文字のバイト数は2バイトあるか
                                strHexa = "0" & strHexa '2つのバイトになっていない場合０を付与
                            End If
                            strHex = CInt("&H" & strChar1 & strChar2 & strHexa) '先頭に"&H"を付与して変換
                        End If
                    End If
                    Temp.Append(Chr(strHex))                            '変換した文字をストックする
                Case Else
                    Temp.Append(strText)                                '改行や空白などを追加する
            End Select
        Next i
        Return Temp.ToString                                            '変換後のテキスト
    End Function

    ''' <summary>
    ''' SJIS 文字列をQP(16進数)に変換する関数
    ''' </summary>
    ''' <param name="sj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SJIS2QP(ByVal sj As String) As String
        ' In Visual Basic Nothing compares equal to "", so a Nothing argument also returns an
        ' empty string.
        If sj = "" Then
            Return ""
        End If
        Dim i As Integer = 0
        Dim ChrDout As Byte
        Dim strDto As String
        Dim ChrCode As Integer
        Dim CwDout As String
        Dim ChrDlist As New ArrayList
        Dim SJISText As New StringBuilder

        Do Until i > sj.Length - 1

            '全角文字は、0x100以上となる
            ChrCode = Asc(sj.Chars(i))       '文字コード
            ' The hex length decides the byte split: one or two digits make one byte, three digits
            ' a one-digit lead and two-digit trail, four digits two bytes, and a longer form, the
            ' eight-digit two's-complement text of a negative code, keeps its last four digits as
            ' two bytes. Example: あ with code &H82A0 gives "82a0", bytes 0x82 and 0xA0.
            CwDout = Format(ChrCode, "x")   '16進文字列に変換

            Select Case CwDout.Length
                Case 1, 2
                    ChrDout = CByte("&h" & CwDout)
                    ChrDlist.Add(ChrDout)
                Case 3
                    ChrDout = CByte("&h" & CwDout.Substring(0, 1))
                    ChrDlist.Add(ChrDout)
                    ChrDout = CByte("&h" & CwDout.Substring(1, 2))
                    ChrDlist.Add(ChrDout)
                Case 4
                    ChrDout = CByte("&h" & CwDout.Substring(0, 2))
                    ChrDlist.Add(ChrDout)
                    ChrDout = CByte("&h" & CwDout.Substring(2, 2))
                    ChrDlist.Add(ChrDout)
                Case Else
                    ChrDout = CByte("&h" & CwDout.Substring(4, 2))
                    ChrDlist.Add(ChrDout)
                    ChrDout = CByte("&h" & CwDout.Substring(6, 2))
                    ChrDlist.Add(ChrDout)
            End Select

            i = i + 1
        Loop

        For i = 0 To ChrDlist.Count - 1
            Dim b As Byte = CByte(ChrDlist.Item(i))
            Select Case b
                ' Printable ASCII passes through except "=" (61), which marks escapes, and "_"
                ' (95); space and tab pass as well. Every other byte becomes "=" plus two
                ' uppercase hex digits, so the example becomes "=82=A0", which QP2SJIS reads back,
                ' and a line feed becomes "=0A".
                Case 33 To 60, 62 To 94, 96 To 126, 32, 9                   '可視文字やスペースの場合
                    SJISText.Append(Chr(b))
                Case Else
                    SJISText.Append("=")                            '"="を付ける
                    strDto = Format(b, "X")
                    If strDto.Length = 1 Then
                        strDto = "0" & strDto
                    End If
                    SJISText.Append(strDto)
            End Select
        Next i
        Return SJISText.ToString
    End Function

    ''' <summary>
    ''' 半角文字と全角文字を確認をする関数
    ''' </summary>
    ''' <param name="PIstrChkstr"></param>
    ''' <param name="PIintChktype">0:半角文字が入っているか.  1:全角文字が入っているか.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Chk_HanZenString(ByVal PIstrChkstr As String, ByVal PIintChktype As Integer) As Long
        ' Returns the 1-based position of the first character whose Shift_JIS byte count matches
        ' the requested kind: PIintChktype 0 looks for a one-byte character, 1 for a multi-byte
        ' one. Zero means none was found, which is also the result for an empty string and for any
        ' other type value. Example: "abあ" gives 1 for type 0 and 3 for type 1.
        Dim Retlong As Long
        Dim i As Long
        Dim Lenlong As Long
        Dim StrChar As String
        Dim SjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Retlong = 0
        Lenlong = PIstrChkstr.Length

        For i = 1 To Lenlong
            StrChar = Mid$(PIstrChkstr, CInt(i), 1)
            If SjisEnc.GetByteCount(StrChar) = 1 Then
                '半角文字
                If PIintChktype = 0 Then
                    Retlong = i
                    Exit For
                End If
            Else
                '全角文字
                If PIintChktype = 1 Then
                    Retlong = i
                    Exit For
                End If
            End If
        Next i

        Return Retlong

    End Function

    ''' <summary>
    ''' Base64の文字列をデコードして一時ファイルに書き込む関数
    ''' </summary>
    ''' <param name="b64">Base64変形した文字列</param>
    ''' <returns>一時ファイル名</returns>
    ''' <remarks>Base64の文字列をデコードして一時ファイルに保存する</remarks>
    Public Function Base64Decode(ByVal b64 As String) As String
        ' Malformed Base64 throws here, before any temporary file exists. GetTempFileName itself
        ' creates an empty file, which FileMode.Create then overwrites; the file stays on disk, so
        ' deleting it is up to whoever receives the name.
        Dim b64Byte() As Byte = Convert.FromBase64String(b64)             '文字列をByte配列に変換
        Dim TempFileName As String = Path.GetTempFileName()         '一時ファイル名を取得
        Dim fs As New FileStream(TempFileName, FileMode.Create, FileAccess.Write)
        fs.Write(b64Byte, 0, b64Byte.Length)      '一時ファイルにByte配列を書き込む
        fs.Close()
        Return TempFileName         '一時のファイル名を返す
    End Function

    ''' <summary>
    ''' ファイルをBase64エンコードする
    ''' </summary>
    ''' <param name="InFileName">Base64エンコードするファイル名</param>
    ''' <returns>Base64形式の文字列</returns>
    ''' <remarks></remarks>
    Public Function Base64Encode(ByVal InFileName As String) As String
        ' The whole file is read in one call into an array sized from its length, which must fit
        ' in an Integer; an empty file gives a zero-length array and an empty string.
        ' ToBase64String output contains no line breaks.
        Dim fs As New FileStream(InFileName, FileMode.Open, FileAccess.Read)
        Dim ba As Byte() = New Byte(fs.Length - 1) {}
        fs.Read(ba, 0, CType(fs.Length, Integer))
        fs.Close()
        Return Convert.ToBase64String(ba)

    End Function

    ''' <summary>
    ''' メモリ番号の再番号を振る
    ''' </summary>
    ''' <param name="vCards">vCardデータレコード</param>
    ''' <returns>vCardデータレコード</returns>
    ''' <remarks></remarks>
    Public Function MemRenum(ByVal vCards As ArrayList) As ArrayList
        ' A Nothing list is returned as Nothing without sorting.
        If vCards Is Nothing Then
            Return Nothing
        End If

        ' Sorts the caller's list in place with the CompstrvCardGroup comparer, so the returned
        ' list is the same object as the argument.
        vCards.Sort(New CompstrvCardGroup)
        Dim i As Integer
        Dim CardWork As strvCard
        For i = 0 To vCards.Count - 1
            ' Each record is copied out, given its position as text in XReduction and stored back,
            ' since editing the copy alone leaves the list unchanged. Three records become "0",
            ' "1" and "2" in sorted order.
            CardWork = vCards.Item(i)
            CardWork.XReduction = i
            vCards.Item(i) = CardWork
        Next i
        Return vCards
    End Function

End Module
