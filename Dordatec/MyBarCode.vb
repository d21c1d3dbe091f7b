''' <summary>
''' Bar code decoder
''' </summary>
Friend Class MyBarCode

    ''' <summary>
    ''' Code 39 element-width patterns, read with Code39Value by the same index. Each digit is 1 for
    ''' a narrow element or 2 for a wide one, as Scan39 produces them, and each string includes the
    ''' gap after the character. Scan39 checks entry 0, the "*" pattern, at both ends of a row.
    ''' </summary>
    Dim Code39StringSet As String() = New String() {"1211212111", _
        "1112212111", "2112111121", "1122111121", "2122111111", _
        "1112211121", "2112211111", "1122211111", "1112112121", _
        "2112112111", "1122112111", "2111121121", "1121121121", _
        "2121121111", "1111221121", "2111221111", "1121221111", _
  "1111122121", "2111122111", "1121122111", "1111222111", "2111111221", _
        "1121111221", "2121111211", "1111211221", "2111211211", _
        "1121211211", "1111112221", "2111112211", "1121112211", _
        "1111212211", "2211111121", "1221111121", "2221111111", _
        "1211211121", "2211211111", "1221211111", "1212121111", _
        "1112121211", "1211121211", "1211112121", "1212111211", _
        "1221112111", "2211112111" _
        }


    ''' <summary>
    ''' Decoded text for each Code39StringSet entry at the same index; GetValue returns the first
    ''' match.
    ''' </summary>
    Dim Code39Value As String() = New String() {"*", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", _
        "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", _
        "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "$", "%", "+", "-", _
        "/", "_", "."}

    ''' <summary>
    ''' Code 128 patterns of six element widths, each digit 1 to 4 modules. All three code sets
    ''' share these patterns: SearchCombin picks the value table by code set, and the pattern index
    ''' is the symbol value used in the Scan128 checksum.
    ''' </summary>
    Dim Code128StringSet As String() = New String() {"212222", _
        "222122", "222221", "121223", "121322", "131222", _
        "122213", "122312", "132212", "221213", "221312", _
        "231212", "112232", "122132", "122231", "113222", _
        "123122", "123221", "223211", "221132", "221231", _
        "213212", "223112", "312131", "311222", "321122", _
        "321221", "312212", "322112", "322211", "212123", _
        "212321", "232121", "111323", "131123", "131321", _
        "112313", "132113", "132311", "211313", "231113", _
        "231311", "112133", "112331", "132131", "113123", _
        "113321", "133121", "313121", "211331", "231131", _
        "213113", "213311", "213131", "311123", "311321", _
        "331121", "312113", "312311", "332111", "314111", _
        "221411", "431111", "111224", "111422", "121124", _
        "121421", "141122", "141221", "112214", "112412", _
        "122114", "122411", "142112", "142211", "241211", _
        "221114", "413111", "241112", "134111", "111242", _
        "121142", "121241", "114212", "124112", "124211", _
        "411212", "421112", "421211", "212141", "214121", _
        "412121", "111143", "111341", "131141", "114113", _
        "114311", "411113", "411311", "113141", "114131", _
        "311141", "411131", "211412", "211214", "211232", "233111"}

    ''' <summary>
    ''' Code set A values by pattern index. The trailing "1", "2" and "3" sit at indices 103 to 105,
    ''' so Scan128 reads a start symbol as the number of the code set it selects (1 = A, 2 = B, 3 =
    ''' C) and adds 102 + set to the checksum, which equals that index.
    ''' </summary>
    Dim Code128AValue As String() = New String() {" ", "!", """", "#", "$", "%", "&", "'", "(", ")", "*", "+", ",", "-", ".", "/", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", ":", ";", "<", "=", ">", "?", "@", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "[", "\", "]", "^", "_", Chr(0), Chr(1), Chr(2), Chr(3), Chr(4), Chr(5), Chr(6), Chr(7), Chr(8), Chr(9), Chr(10), Chr(11), Chr(12), Chr(13), Chr(14), Chr(15), Chr(16), Chr(17), Chr(18), Chr(19), Chr(20), Chr(21), Chr(22), Chr(23), Chr(24), Chr(25), Chr(26), Chr(27), Chr(28), Chr(29), Chr(30), Chr(31), "FNC 3", "FNC 2", "SHIFT", "CODE C", "CODE B", "FNC 4", "FNC 1", "1", "2", "3", "STOP"}

    ''' <summary>
    ''' Code set B values, indexed like set A. Names such as "CODE A" or "FNC 1" are four or more
    ''' characters long, and Scan128 uses that length to keep them out of the returned text.
    ''' </summary>
    Dim Code128BValue As String() = New String() {" ", "!", """", "#", "$", "%", "&", "'", "(", ")", "*", "+", ",", "-", ".", "/", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", ":", ";", "<", "=", ">", "?", "@", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "[", "\", "]", "^", "_", "`", "a", "b", "c", "d", "e", "f", "g", "h", "i", "j", "k", "l", "m", "n", "o", "p", "q", "r", "s", "t", "u", "v", "w", "x", "y", "z", "{", "|", "}", "~", "DEL", "FNC 3", "FNC 2", "SHIFT", "CODE C", "FNC 4", "CODE A", "FNC 1", "1", "2", "3", "STOP"}

    ''' <summary>
    ''' Code set C values: each data symbol stands for a digit pair, so one symbol adds two
    ''' characters to the text.
    ''' </summary>
    Dim Code128CValue As String() = New String() {"00", "01", "02", "03", "04", "05", _
        "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", _
        "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", _
        "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", _
        "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", _
        "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", _
        "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", _
        "84", "85", "86", "87", "88", "89", "90", "91", "92", "93", "94", "95", "96", _
        "97", "98", "99", "CODE B", "CODE A", "FNC 1", "1", "2", "3", "STOP"}

    ''' <summary>
    ''' Code 93 patterns of six element widths, each 1 to 4 modules, read with Code93Value by index.
    ''' That index is the symbol value Scan93 weights in its two mod-47 checks.
    ''' </summary>
    Dim Code93StringSet As String() = New String() {"131112", _
        "111213", "111312", "111411", "121113", "121212", _
        "121311", "111114", "131211", "141111", "211113", _
        "211212", "211311", "221112", "221211", "231111", _
        "112113", "112212", "112311", "122112", "132111", _
        "111123", "111222", "111321", "121122", "131121", _
        "212112", "212211", "211122", "211221", "221121", _
        "222111", "112122", "112221", "122121", "123111", _
        "121131", "311112", "311211", "321111", "112131", _
        "113121", "211131", "121221", "312111", "311121", _
        "122211", "111141"}

    ''' <summary>
    ''' Code 93 values by pattern index. The last five are markers, not text: "(*)" is start/stop,
    ''' and "($)", "(%)", "(/)" and "(+)" make Scan93 use one of the extended tables below for the
    ''' next character only.
    ''' </summary>
    Dim Code93Value As String() = New String() {"0", "1", "2", "3", "4", "5", _
        "6", "7", "8", "9", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", _
        "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "-", ".", _
        " ", "$", "/", "+", "%", "($)", "(%)", "(/)", "(+)", "(*)"}

    ''' <summary>
    ''' Letters accepted after "($)", "(%)" or "(+)". SearchCombin uses them as the lookup set for
    ''' tables 6, 7 and 9, matching the already decoded letter rather than a bar pattern.
    ''' </summary>
    Dim Code93Ex1Set As String() = New String() {"A", "B", "C", _
  "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", _
        "T", "U", "V", "W", "X", "Y", "Z"}

    ''' <summary>
    ''' Table 6: after "($)", a letter gives the control character at the same position, "A" giving
    ''' Chr(1) through "Z" giving Chr(26).
    ''' </summary>
    Dim Code93Ex1Value As String() = New String() {Chr(1), Chr(2), Chr(3), _
        Chr(4), Chr(5), Chr(6), Chr(7), Chr(8), Chr(9), Chr(10), Chr(11), Chr(12), Chr(13), _
        Chr(14), Chr(15), Chr(16), Chr(17), Chr(18), Chr(19), Chr(20), Chr(21), Chr(22), _
        Chr(23), Chr(24), Chr(25), Chr(26)}

    ''' <summary>
    ''' Table 7, selected by "(%)": looked up by the letter's position in Code93Ex1Set.
    ''' </summary>
    Dim Code93Ex2Value As String() = New String() {Chr(27), _
        Chr(28), Chr(29), Chr(30), Chr(31), Chr(59), Chr(60), Chr(61), Chr(62), Chr(63), _
        Chr(91), Chr(92), Chr(93), Chr(94), Chr(95), Chr(123), Chr(124), Chr(125), _
        Chr(126), Chr(127), Chr(0), Chr(64), "`"}

    ''' <summary>
    ''' Table 9, selected by "(+)": turns each capital letter into its lower-case form.
    ''' </summary>
    Dim Code93Ex4Value As String() = New String() {"a", _
  "b", "c", "d", "e", "f", "g", "h", "i", "j", "k", "l", "m", "n", "o", "p", "q", _
        "r", "s", "t", "u", "v", "w", "x", "y", "z"}

    ''' <summary>
    ''' Letters accepted after "(/)" (table 8), paired by index with Code93Ex3Value.
    ''' </summary>
    Dim Code93Ex3Set As String() = New String() {"A", "B", "C", _
        "D", "E", "F", "G", "H", "I", "J", "K", "L", "O", "Z"}

    Dim Code93Ex3Value As String() = New String() {"!", """", "#", "$", _
        "%", "&", "'", "(", ")", "*", "+", ",", "/", ":"}

    Dim EAN5Set As String() = New String() {"3211", _
        "2221", "2122", "1411", "1132", "1231", "1114", "1312", "1213", "3112", "1123", _
        "1222", "2212", "1141", "2311", "1321", "4111", "2131", "3121", "2113"}

    Dim EAN5Value As String() = New String() {"0", "1", "2", "3", _
      "4", "5", "6", "7", "8", "9", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

    ''' <summary>
    ''' Image being scanned. Scan tests its pixels with IsBlack32, changes its BWCriticalValue for
    ''' the duration of a scan and records the threshold that worked in BarcodeBrightness.
    ''' </summary>
    Dim Imgarr As ImageArray

    ''' <summary>
    ''' Auto makes Scan try Code 128, then Code 39, then Code 93 on each row.
    ''' </summary>
    Public Enum BarcodeType
        Code39 = 0
        Code93 = 1
        Code128 = 2
        EAN5 = 3
        EAN13 = 4
        [Auto] = 5
    End Enum

    ''' <summary>
    ''' Scan writes BarcodeBrightness to Imgarr, so later calls on this decoder start from the
    ''' threshold that last worked.
    ''' </summary>
    Public Sub New(ByVal _Imgarr As ImageArray)
        Imgarr = _Imgarr
    End Sub


    ''' <summary>
    ''' Scan the Bar code
    ''' </summary>
    ''' <param name="tx">Top left X coordinate on decode</param>
    ''' <param name="ty">Top left Y coordinate on decode</param>
    ''' <param name="bx">Bottom right X coordinate on decode</param>
    ''' <param name="by">Bottom right Y coordinate on decode</param>
    ''' <returns>"" if not success.</returns>
    ''' <remarks></remarks>
    Public Function Scan(ByVal tx As Integer, ByVal ty As Integer, ByVal bx As Integer, ByVal by As Integer, Optional ByVal Bctype As BarcodeType = BarcodeType.Auto) As String()
        Dim BarChange As Integer = 0
        Dim Min, Max As Integer
        Min = &HFFFF
        Max = 0
        Dim beginWhite As Integer = 0
        Dim beginBlack As Integer = 0
        Dim findBlack As Integer = 1
        Dim bScan As Boolean = False
        Dim BWCriticalSelf, i As Integer
        ' ret(0) receives the decoded text and ret(1) the name of the symbology tried. ret(1) is
        ' only meaningful when ret(0) is not empty.
        Dim ret(1) As String
        ret(0) = ""
        ret(1) = ""
        ' Run lengths in pixels for one row, alternating bar and space. Leading white is never
        ' stored, so bar(0) is the row's first bar, which each decoder uses to estimate the module
        ' width.
        Dim bar(1023) As Integer
        Dim barLen As Integer = 0
        Dim BarcodeTypeScan As BarcodeType
        Dim clearC As Boolean = False
        ' Threshold search: start at tb (100), or at the stored BarcodeBrightness, and step by 20
        ' up to tba (200). With nothing stored, this gives passes at 100, 120, 140, 160, 180 and
        ' 200.
        Dim tBWBarcodeBrightness As Integer = 20
        Dim tb As Integer = 100
        Dim tba As Integer = 200
        Dim BarcodeBrightnessIDX As Integer = tb
        ' Saved so the image's own threshold can be restored after the search.
        Dim BarcodeBrightnessDefault As Integer = Imgarr.BWCriticalValue

        If Imgarr.BarcodeBrightness > 0 Then
            BarcodeBrightnessIDX = Imgarr.BarcodeBrightness
        End If

        ' Each pass scans every row of the region at one threshold and stops at the first row that
        ' decodes.
        While ret(0) = ""
            Imgarr.BWCriticalValue = BarcodeBrightnessIDX
            For j As Integer = ty To by - 1
                ' Per-row state: findBlack is 0 while counting a bar and 1 while counting a space,
                ' and beginBlack is the current run length. bScan stays False until the row's
                ' first black pixel.
                findBlack = 0
                beginBlack = 0
                bScan = False
                barLen = 0
                ReDim bar(1023)
                clearC = False
                For i = tx To bx - 1
                    ' A black pixel either extends the current bar or, coming after a space,
                    ' stores that space in bar() and starts a new bar at length 1.
                    If Imgarr.IsBlack32(i, j) Then
                        If bScan = False Then bScan = True
                        If findBlack = 0 Then
                            beginBlack += 1
                        Else
                            If beginBlack > Max Then Max = beginBlack
                            If beginBlack < Min Then Min = beginBlack
                            bar(barLen) = beginBlack
                            beginBlack = 1
                            findBlack = 0
                            barLen += 1
                            clearC = False
                        End If
                    Else
                        ' A white pixel counts only if the next pixel is white too. So a one-pixel
                        ' gap inside a bar is skipped, and each space is stored one pixel shorter
                        ' than it is. Example: three black, one white, two black reads as one bar
                        ' of 5.
                        If bScan And Not Imgarr.IsBlack32(i + 1, j) Then
                            If findBlack = 1 Then
                                beginBlack += 1
                            Else
                                If beginBlack > Max Then Max = beginBlack
                                If beginBlack < Min Then Min = beginBlack
                                bar(barLen) = beginBlack
                                beginBlack = 1
                                findBlack = 1
                                barLen += 1
                                clearC = True
                            End If
                        End If
                    End If
                Next
                ' clearC is True when the last stored run was a bar, i.e. the row ends in white,
                ' and the count then drops that final bar. Example: Code 128 with s symbols before
                ' the seven-element stop stores 6s + 7 runs, giving barLen 6s + 6, a multiple of
                ' six.
                If clearC Then
                    barLen -= 1
                End If
                ' Every decoder gets the same run list; under Auto, ret(1) names the last decoder
                ' tried.
                Select Case Bctype
                    Case BarcodeType.Code128
                        ret(0) = Scan128(bar, barLen)
                        ret(1) = "code128"
                    Case BarcodeType.Code39
                        ret(0) = Scan39(bar, barLen)
                        ret(1) = "code39"
                    Case BarcodeType.Code93
                        ret(0) = Scan93(bar, barLen)
                        ret(1) = "code93"
                    Case BarcodeType.Auto
                        ret(0) = Scan128(bar, barLen)
                        ret(1) = "code128"
                        If ret(0) = "" Then
                            ret(0) = Scan39(bar, barLen)
                            ret(1) = "code39"
                            If ret(0) = "" Then
                                ret(0) = Scan93(bar, barLen)
                                ret(1) = "code93"
                            End If
                        End If
                End Select
                If ret(0) <> "" Then
                    Exit For
                End If
            Next

            ' Stop when a row decoded, when a stored threshold was used (only one pass is made
            ' with it), or when the top threshold has been tried. On success the threshold is
            ' stored for the next call.
            If ret(0) <> "" Or Imgarr.BarcodeBrightness > 0 Or BarcodeBrightnessIDX >= tba Then
                If ret(0) <> "" Then Imgarr.BarcodeBrightness = BarcodeBrightnessIDX
                Exit While
            End If

            BarcodeBrightnessIDX += tBWBarcodeBrightness
        End While

        ' The image threshold is restored whether or not decoding succeeded.
        Imgarr.BWCriticalValue = BarcodeBrightnessDefault

        Return ret
    End Function

    ''' <summary>
    ''' Decodes one row as Code 128. bar(0) is taken as the two-module first bar of the start
    ''' symbol, and later runs become module counts of 1 to 4. Every six elements form a symbol,
    ''' looked up in the current code set's table. The first symbol must give a start value, the one
    ''' before STOP is the mod-103 check, and when it passes the text is rebuilt from ebar;
    ''' otherwise "" is returned.
    ''' </summary>
    Public Function Scan128(ByVal bar() As Integer, ByVal length As Integer) As String
        Dim i, j, k, sum As Integer
        Dim ret As String
        Dim idx As Integer = 1
        Dim tmpbar(5) As Integer
        ' ebar holds each symbol's text and valueC its pattern index, both by symbol position (0 =
        ' start); SearchCombin fills them through its ByRef arguments.
        Dim ebar(CInt(length / 6) + 1) As String
        Dim tmp As Integer
        Dim ts As String = ""
        Dim CodeDig As Integer = 1
        Dim LastCodeGroup As Integer = 1
        Dim useChecksum As Boolean = False
        Dim sumC As Integer = 0
        Dim valueC(CInt(length / 6) + 1) As Integer


        ' Requires a run count that is a multiple of six (see the trim in Scan) and a non-empty
        ' first bar.
        If length Mod 6 = 0 And bar(0) > 0 Then
            ' Assigning to an Integer rounds half to even: bar(0) = 6 gives 3, 5 gives 2 and 1
            ' gives 0, hence the guard forcing 1.
            idx = bar(0) / 2
            If idx = 0 Then idx = 1

            ret = "2"
            Dim x128 As New BarcodeGroup
            Dim y128 As New BarDigit(New Integer() {2})
            x128.Push(y128)
            For j = 1 To length
                ' An exact multiple of the module width becomes that many modules, capped at 4.
                If bar(j) Mod idx = 0 Then
                    tmp = bar(j) / idx
                    If tmp > 4 Then tmp = 4
                    y128 = New BarDigit(New Integer() {tmp})
                Else
                    Dim CDouble As Double = bar(j) / idx
                    ' Distance to the next whole module divided by distance to the previous one.
                    ' With idx = 5, bar 11 gives 2.2 and ratio 4, so it rounds down to 2; bar 14
                    ' gives 2.8 and ratio 0.25, so it rounds up to 3. With idx = 4, bar 9 gives
                    ' 2.25 and ratio 3, so both 2 and 3 are kept.
                    Dim CSingle As Double = (Math.Ceiling(CDouble) - CDouble) / (CDouble - Math.Floor(CDouble))

                    If CSingle > 3 Then
                        tmp = Math.Floor(CDouble)
                        If tmp < 1 Then tmp = 1
                        If tmp > 4 Then tmp = 4
                        y128 = New BarDigit(New Integer() {tmp})
                    ElseIf CSingle < 1 / 3 Then
                        tmp = Math.Ceiling(CDouble)
                        If tmp < 1 Then tmp = 1
                        If tmp > 4 Then tmp = 4
                        y128 = New BarDigit(New Integer() {tmp})
                    ElseIf CDouble < 4 And CDouble > 1 Then
                        ' Ambiguous widths keep both neighbours as candidates; SearchCombin then
                        ' takes the first collection string that matches a pattern.
                        y128 = New BarDigit(New Integer() {Math.Floor(CDouble), Math.Ceiling(CDouble)})
                    ElseIf CDouble <= 1 Then
                        y128 = New BarDigit(New Integer() {1})
                    Else
                        y128 = New BarDigit(New Integer() {4})
                    End If
                End If
                x128.Push(y128)

                ' CodeDig starts at 1 for element 0, so a symbol closes after elements 5, 11, 17
                ' and so on.
                CodeDig += 1
                If CodeDig Mod 6 = 0 Then
                    ret = SearchCombin(x128.GetCollections(""), sumC, ebar, valueC, LastCodeGroup)
                    ' An unmatched symbol ends decoding only before any data has been collected;
                    ' later it is passed over and its ebar and valueC slots stay unset.
                    If ret = "" And ts = "" Then
                        Return ""
                    End If
                    sumC += 1
                    ' Code switches change the table for the following symbols and add nothing to
                    ' the text.
                    If ret = "CODE A" Then
                        LastCodeGroup = 1
                    ElseIf ret = "CODE B" Then
                        LastCodeGroup = 2
                    ElseIf ret = "CODE C" Then
                        LastCodeGroup = 3
                    ElseIf ret = "STOP" Then
                        ' Positions now: 0 start, 1 to sumC - 3 data, sumC - 2 check, sumC - 1
                        ' stop. Data weights run 1, 2, 3 on top of the start value already in sum.
                        ' Example: start B (104) with data indices 33 and 34 gives 104 + 33 + 68 =
                        ' 205, and 205 Mod 103 = 102 must equal the check symbol's index.
                        If sumC < 3 Then Return ""
                        i = 0
                        For k = 1 To sumC - 3
                            i += 1
                            sum = sum + i * valueC(k)
                        Next
                        If sum Mod 103 = valueC(sumC - 2) Then
                            ts = ""
                            ' Entries shorter than four characters are kept, which drops names
                            ' such as "CODE A" or "FNC 1" but keeps data characters and Code C
                            ' digit pairs.
                            For k = 1 To sumC - 3
                                If Len(ebar(k)) < 4 Then
                                    ts += ebar(k)
                                End If
                            Next
                            Return ts
                        Else
                            Return ""
                        End If
                    Else
                        ' The first decoded symbol must be numeric, as the start values "1" to "3"
                        ' are. It selects the code set and seeds sum with 102 + set, the start
                        ' symbol's index.
                        If useChecksum = False Then
                            If Not IsNumeric(ret) Then
                                Return ""
                            End If
                            LastCodeGroup = ret
                            sum += 102 + LastCodeGroup
                            useChecksum = True
                        Else
                            ts += ret
                        End If
                    End If
                    ' A new group collects the next six elements.
                    x128 = New BarcodeGroup
                End If
            Next
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Decodes one row as Code 93, grouping and quantizing runs as Scan128 does. The first bar is
    ''' taken as one module, and symbols come from table 5. Shift markers send the next character
    ''' through an extended table. The text is accepted after two mod-47 checks when the second
    ''' "(*)" arrives.
    ''' </summary>
    Public Function Scan93(ByVal bar() As Integer, ByVal length As Integer) As String
        Dim i As Integer
        Dim ret As String
        Dim idx As Integer = 1
        Dim tmpbar(5) As Integer
        Dim ebar(CInt(length / 6) + 1) As String
        Dim tmp As Integer
        Dim CDouble As Double
        Dim CSingle As Double
        Dim ts As String = ""
        Dim CodeDig As Integer = 1
        Dim sumD As Integer = 0
        Dim valueC(0) As Integer
        Dim check1 As Boolean = False
        Dim Code93ExIDX As Integer = 5
        Dim sum As Integer = 0


        If length Mod 6 = 0 And bar(0) > 0 Then
            ReDim valueC(CInt(length / 6) + 1)
            idx = bar(0)
            If idx = 0 Then idx = 1

            ret = "1"
            Dim x93 As New BarcodeGroup
            Dim y93 As New BarDigit(New Integer() {1})
            Dim j As Integer
            x93.Push(y93)
            For j = 1 To length
                If bar(j) Mod idx = 0 Then
                    tmp = bar(j) / idx
                    If tmp > 4 Then tmp = 4
                    y93 = New BarDigit(New Integer() {tmp})
                Else
                    CDouble = bar(j) / idx
                    CSingle = (Math.Ceiling(CDouble) - CDouble) / (CDouble - Math.Floor(CDouble))

                    If CSingle > 3 Then
                        tmp = Math.Floor(CDouble)
                        If tmp < 1 Then tmp = 1
                        If tmp > 4 Then tmp = 4
                        y93 = New BarDigit(New Integer() {tmp})
                    ElseIf CSingle < 1 / 3 Then
                        tmp = Math.Ceiling(CDouble)
                        If tmp < 1 Then tmp = 1
                        If tmp > 4 Then tmp = 4
                        y93 = New BarDigit(New Integer() {tmp})
                    ElseIf CDouble < 4 And CDouble > 1 Then
                        y93 = New BarDigit(New Integer() {Math.Floor(CDouble), Math.Ceiling(CDouble)})
                    ElseIf CDouble <= 1 Then
                        y93 = New BarDigit(New Integer() {1})
                    Else
                        y93 = New BarDigit(New Integer() {4})
                    End If
                End If
                x93.Push(y93)

                CodeDig += 1
                If CodeDig Mod 6 = 0 Then
                    ' The first lookup always uses the base table, so valueC gets the base index.
                    ' After a shift, the decoded character itself is looked up again in the
                    ' extended table, with Nothing passed so the checksum value stays the base
                    ' one.
                    ret = SearchCombin(x93.GetCollections(""), sumD, ebar, valueC, 5)
                    If Code93ExIDX > 5 Then
                        ret = SearchCombin(New String() {ret}, sumD, ebar, Nothing, Code93ExIDX)
                    End If
                    If ret = "" And ts = "" Then
                        Return ""
                    End If
                    sumD += 1
                    ' The first "(*)" is the start symbol and only sets check1; the second one is
                    ' the stop.
                    If ret = "(*)" Then
                        If check1 Then
                            ' Positions: 0 start, 1 to sumD - 4 data, sumD - 3 check C, sumD - 2
                            ' check K, sumD - 1 stop. Example with two data symbols (sumD = 6): C
                            ' = (2 * v1 + 1 * v2) Mod 47 and K = (3 * v1 + 2 * v2 + 1 * C) Mod 47.
                            If sumD > 2 Then
                                For i = 1 To sumD - 4
                                    sum += valueC(i) * (sumD - 3 - i)
                                Next
                                If sum Mod 47 = valueC(sumD - 3) Then
                                    sum = 0
                                    For i = 1 To sumD - 3
                                        sum += valueC(i) * (sumD - 2 - i)
                                    Next
                                    If sum Mod 47 = valueC(sumD - 2) Then
                                        ' The two check characters were appended to ts like data,
                                        ' so the last two characters are cut off.
                                        Return ts.Substring(0, ts.Length - 2)
                                    End If
                                End If
                            End If
                            Return ""
                        Else
                            check1 = True
                        End If
                    ElseIf ret = "($)" Then
                        ' Shift markers pick table 6 to 9 for the next symbol only; the Else
                        ' branch sets it back to 5.
                        Code93ExIDX = 6
                    ElseIf ret = "(%)" Then
                        Code93ExIDX = 7
                    ElseIf ret = "(/)" Then
                        Code93ExIDX = 8
                    ElseIf ret = "(+)" Then
                        Code93ExIDX = 9
                    Else
                        Code93ExIDX = 5
                        ts += ret
                    End If
                    x93 = New BarcodeGroup
                End If
            Next
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Finds the first string in comb that equals an entry of the set chosen by BarcodeVer (1 to 3
    ''' Code 128 A/B/C, 4 Code 39, 5 Code 93, 6 to 9 Code 93 extended). It writes the value to
    ''' CharVal(Dig), and the index to CharIndex(Dig) when CharIndex is given, then returns the
    ''' value. If nothing matches it writes nothing and returns "".
    ''' </summary>
    Public Function SearchCombin(ByVal comb() As String, ByVal Dig As Integer, ByRef CharVal() As String, ByRef CharIndex() As Integer, Optional ByVal BarcodeVer As Integer = 1) As String
        Dim k As Integer
        Dim CharSet(1) As String
        Dim CharValue(1) As String

        Select Case BarcodeVer
            Case 1
                CharValue = Code128AValue
                CharSet = Code128StringSet
            Case 2
                CharValue = Code128BValue
                CharSet = Code128StringSet
            Case 3
                CharValue = Code128CValue
                CharSet = Code128StringSet
            Case 4
                CharValue = Code39Value
                CharSet = Code39StringSet
            Case 5
                CharValue = Code93Value
                CharSet = Code93StringSet
            Case 6
                CharValue = Code93Ex1Value
                CharSet = Code93Ex1Set
            Case 7
                CharValue = Code93Ex2Value
                CharSet = Code93Ex1Set
            Case 8
                CharValue = Code93Ex3Value
                CharSet = Code93Ex3Set
            Case 9
                CharValue = Code93Ex4Value
                CharSet = Code93Ex1Set
        End Select

        For Each vcomb As String In comb
            ' An empty string ends the candidate list; later candidates are not tried.
            If vcomb = "" Then
                Exit For
            End If
            ' Candidates are tried in order, so with ambiguous widths the earliest matching
            ' combination decides the symbol.
            For k = 0 To CharSet.Length - 1
                If vcomb = CharSet(k) Then
                    CharVal(Dig) = CharValue(k)
                    If Not CharIndex Is Nothing Then
                        CharIndex(Dig) = k
                    End If
                    Return CharValue(k)
                End If
            Next
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Decodes one row as Code 39. Each run is narrow ("1") or wide ("2") against the first bar,
    ''' and runs are grouped ten at a time: nine elements plus the gap after them. The first and
    ''' last groups must be the start/stop pattern, and the groups between are decoded with
    ''' GetValue. No check character is verified, and "" means failure.
    ''' </summary>
    Public Function Scan39(ByVal bar() As Integer, ByVal length As Integer) As String
        Dim tmp As String
        Dim ts As String
        Dim g As Integer
        Dim x As Integer
        Dim num As Integer
        Dim minBar() As String
        Dim tg As String
        Dim idx As Integer
        Dim m As Integer
        Dim tmpidx As Integer
        Dim j As Integer
        If bar(0) = 0 Then
            tmp = ""
        Else
            ts = ""
            x = 0
            idx = 0
            ReDim minBar(100)
            ' A run is wide when longer than 1.5 times the first bar: with bar(0) = 4, a run of 6
            ' is narrow and 7 is wide.
            m = bar(0)
            For g = 0 To length - 1
                If bar(g) > m * 1.5 Then
                    tg = "2"
                Else
                    tg = "1"
                End If
                ts += tg
                x += 1
                ' An incomplete final group has no gap after it, so it is padded with "1".
                If x = 10 Or g = length - 1 Then
                    If x = 10 Then
                        minBar(idx) = ts
                    Else
                        minBar(idx) = ts + "1"
                    End If
                    idx += 1
                    ts = ""
                    x = 0
                End If
            Next
            tmp = ""
            If idx > 0 Then
                ' The final group gets a second "1" because Scan also drops the final bar.
                ' Example: s characters including both stops give 10s - 1 runs and length 10s - 2,
                ' so the last group holds 8 digits and reaches 10 after both paddings.
                If minBar(0) = Code39StringSet(0) And minBar(idx - 1) + "1" = Code39StringSet(0) Then
                    ' Groups 1 to idx - 2 are the data characters; one unknown pattern rejects the
                    ' whole row.
                    For j = 1 To idx - 2
                        ts = GetValue(minBar(j))
                        If ts = "" Then
                            tmp = ""
                            GoTo EndSub
                        Else
                            tmp += ts
                        End If
                    Next
                Else
                    tmp = ""
                End If
            Else
                tmp = ""
            End If
        End If
EndSub:
        Return tmp
    End Function

    ''' <summary>
    ''' Linear search of Code39StringSet that returns the matching Code39Value, or "" when the
    ''' pattern is unknown.
    ''' </summary>
    Public Function GetValue(ByVal Str As String) As String
        Dim i As Integer
        For i = 0 To Code39StringSet.Length - 1
            If Code39StringSet(i) = Str Then
                Return Code39Value(i)
            End If
        Next
        Return ""
    End Function

End Class
