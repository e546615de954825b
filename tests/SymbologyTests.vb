Imports ZXing

''' <summary>
''' The demo's type list: each of its 22 entries reads back as its text, the check characters
''' follow their symbology's rule, Code 128 switches its sets, the 2-D symbols take their
''' properties, and for every routine a refused text draws only "Invalid Code:".
''' </summary>
Public Class SymbologyTests

    ''' <summary>The reader's format for each entry; Code 11 and Standard 2 of 5 have none and are read from their widths.</summary>
    Private Shared ReadOnly Formats As New Dictionary(Of Barcode.BarcodeTypeEnum, BarcodeFormat) From {
        {Barcode.BarcodeTypeEnum.Ean13, BarcodeFormat.EAN_13}, {Barcode.BarcodeTypeEnum.Ean8, BarcodeFormat.EAN_8},
        {Barcode.BarcodeTypeEnum.Code39, BarcodeFormat.CODE_39}, {Barcode.BarcodeTypeEnum.Code39Extended, BarcodeFormat.CODE_39},
        {Barcode.BarcodeTypeEnum.Code93, BarcodeFormat.CODE_93}, {Barcode.BarcodeTypeEnum.Code93Extended, BarcodeFormat.CODE_93},
        {Barcode.BarcodeTypeEnum.Codabar, BarcodeFormat.CODABAR}, {Barcode.BarcodeTypeEnum.Code128, BarcodeFormat.CODE_128},
        {Barcode.BarcodeTypeEnum.Code128A, BarcodeFormat.CODE_128}, {Barcode.BarcodeTypeEnum.Code128B, BarcodeFormat.CODE_128},
        {Barcode.BarcodeTypeEnum.Code128C, BarcodeFormat.CODE_128}, {Barcode.BarcodeTypeEnum.UPCA, BarcodeFormat.UPC_A},
        {Barcode.BarcodeTypeEnum.UPCE, BarcodeFormat.UPC_E}, {Barcode.BarcodeTypeEnum.Interleaved2of5, BarcodeFormat.ITF},
        {Barcode.BarcodeTypeEnum.EAN128, BarcodeFormat.CODE_128}, {Barcode.BarcodeTypeEnum.UCC128, BarcodeFormat.CODE_128},
        {Barcode.BarcodeTypeEnum.PDF417, BarcodeFormat.PDF_417}, {Barcode.BarcodeTypeEnum.QRCode, BarcodeFormat.QR_CODE},
        {Barcode.BarcodeTypeEnum.Aztec, BarcodeFormat.AZTEC}, {Barcode.BarcodeTypeEnum.DataMatrix, BarcodeFormat.DATA_MATRIX}}

    ''' <summary>Standard 2 of 5's five bars for each digit, N narrow and W wide.</summary>
    Private Shared ReadOnly Digits2of5 As String() = {"NNWWN", "WNNNW", "NWNNW", "WWNNN", "NNWNW", "WNWNN", "NWWNN", "NNNWW", "WNNWN", "NWNWN"}

    ''' <summary>
    ''' Picks the entry and types the text in the demo, then reads the drawing back. Where a
    ''' routine changes the text, the row shows it: lower case goes to upper case, an odd digit
    ''' run gets a leading zero, UPC-A's text is trimmed.
    ''' </summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Ean13, "590123412345", "5901234123457")>
    <InlineData(Barcode.BarcodeTypeEnum.Ean8, "9638507", "96385074")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39, "code-39 $/+%.", "CODE-39 $/+%.")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39Extended, "Ab, c!", "Ab, c!")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93, "Test-93/$+%.", "TEST-93/$+%.")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93Extended, "Co 93!", "Co 93!")>
    <InlineData(Barcode.BarcodeTypeEnum.Codabar, "c78-$90d", "C78-$90D")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "Abc 123", "Abc 123")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128A, "SET A" & Chr(9) & "42", "SET A" & Chr(9) & "42")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128B, "Hello World 128", "Hello World 128")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128C, "98765", "098765")>
    <InlineData(Barcode.BarcodeTypeEnum.Code11, "123-45", "123-45")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCA, "12345678901 ", "123456789012")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCE, "123456", "01234565")>
    <InlineData(Barcode.BarcodeTypeEnum.Standard2of5, "0123456789", "0123456789")>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "1234567", "01234567")>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(01)12345678901231", "]C10112345678901231")>
    <InlineData(Barcode.BarcodeTypeEnum.UCC128, "(01)12345678901231(10)abc", "]C10112345678901231" & "10abc")>
    <InlineData(Barcode.BarcodeTypeEnum.PDF417, "PDF417 0123456789", "PDF417 0123456789")>
    <InlineData(Barcode.BarcodeTypeEnum.QRCode, "https://example.com/qr", "https://example.com/qr")>
    <InlineData(Barcode.BarcodeTypeEnum.Aztec, "Aztec 12345", "Aztec 12345")>
    <InlineData(Barcode.BarcodeTypeEnum.DataMatrix, "Data Matrix 2024", "Data Matrix 2024")>
    Public Sub EachEntryReadsBackAsItsText(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal expected As String)
        Using f As frmDemo = Demo(type, text)
            Assert.Equal(type, f.MstBarcode1.BarcodeType)
            Assert.Equal(expected, ReadSymbol(f.MstBarcode1))
        End Using
    End Sub

    ''' <summary>
    ''' Code 11's check button adds C (weights 1 to 10 from the right, Mod 11), and from ten
    ''' characters on also K (C weighted 1, the data 2 to 9, then 1, Mod 11); "-" stands for 10.
    ''' </summary>
    <Theory>
    <InlineData("50", "50-")>
    <InlineData("0123456789", "012345678903")>
    Public Sub Code11CheckButtonAddsCAndK(ByVal text As String, ByVal expected As String)
        Using f As frmDemo = Demo(Barcode.BarcodeTypeEnum.Code11, text)
            f.bt_CheckSum.PerformClick()
            Assert.Equal(expected, ReadSymbol(f.MstBarcode1))
        End Using
    End Sub

    ''' <summary>
    ''' Code 39's optional check character is the sum of the character values Mod 43, in extended
    ''' mode over the full-ASCII pairs ("Ab" is A+B: 10 + 41 + 11 = 62, "J"). Code 93's two check
    ''' characters, whose weights wrap after 20 and 15, are verified by the reader itself. The bars
    ''' are as low as the DEMO mark: on taller ones a row through the mark reads an extra "U".
    ''' </summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Code39, "CODE39", "CODE39W")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39Extended, "Ab", "AbJ")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93, "CODE 93 CHECKS WRAP AT 20", "CODE 93 CHECKS WRAP AT 20")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93Extended, "Code 93 checks wrap at 20", "Code 93 checks wrap at 20")>
    Public Sub CheckCharactersFollowTheSymbologysRule(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal expected As String)
        Using bc As Barcode = Enlarge(New Barcode With {.BarcodeType = type}, 2000, 20)
            bc.BarcodeText = text
            bc.CheckSum = True
            Assert.Equal(expected, ReadSymbol(bc))
        End Using
    End Sub

    ''' <summary>The demo's check sum button appends (10 - weighted sum Mod 10) Mod 10; even-length Interleaved data gets a leading zero.</summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Standard2of5, "123", "1236")>
    <InlineData(Barcode.BarcodeTypeEnum.Standard2of5, "55", "550")>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "12345", "123457")>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "1234", "012348")>
    Public Sub TwoOf5CheckDigitMakesTheWeightedSumAMultipleOfTen(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal expected As String)
        Using f As frmDemo = Demo(type, text)
            f.bt_CheckSum.PerformClick()
            Assert.True(f.MstBarcode1.CheckSum)
            Assert.Equal(expected, ReadSymbol(f.MstBarcode1))
        End Using
    End Sub

    ''' <summary>
    ''' Code 128 switches sets B to A and back, starts in A for a control character, takes digit runs
    ''' through C at the start, inside and at the end (an odd run's first digit in the current set),
    ''' and short runs digit by digit; EAN-128 does the same across FNC1.
    ''' </summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "AB" & Chr(9) & "cd", "AB" & Chr(9) & "cd")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, Chr(9) & "abc", Chr(9) & "abc")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "x12345678y", "x12345678y")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "AB12345", "AB12345")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "1234ab", "1234ab")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "12345", "12345")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "123", "123")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "a12b", "a12b")>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(10)123<FNC1>(21)45", "]C110123" & ChrW(29) & "2145")>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(10)1234567<FNC1>(21)12", "]C1101234567" & ChrW(29) & "2112")>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(21)ab12<FNC1>(10)1", "]C121ab12" & ChrW(29) & "101")>
    Public Sub Code128SetSwitchingReadsBackExactly(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal expected As String)
        Using bc As Barcode = Enlarge(New Barcode With {.BarcodeType = type})
            bc.BarcodeText = text
            Assert.Equal(expected, ReadSymbol(bc))
        End Using
    End Sub

    ''' <summary>Each Code 128 routine adds a pattern's bars at the y it is given.</summary>
    <Fact>
    Public Sub Code128PatternStandsAtTheGivenY()
        Using path As New Drawing2D.GraphicsPath()
            Code128.Code128_DrawPattern(path, 0, 7, 2, 30, 104)
            Assert.Equal(New RectangleF(0, 7, 14, 30), path.GetBounds())
        End Using
    End Sub

    ''' <summary>
    ''' UPC-E's check digit comes from the UPC-A expansion chosen by the sixth digit (0 to 2, 3, 4,
    ''' 5 to 9), and the reader checks it against its own expansion.
    ''' </summary>
    <Theory>
    <InlineData("123450", "01234505")>
    <InlineData("123453", "01234531")>
    <InlineData("123454", "01234543")>
    <InlineData("123459", "01234596")>
    Public Sub UPCEExpandsBySixthDigit(ByVal text As String, ByVal expected As String)
        Using bc As Barcode = Enlarge(New Barcode With {.BarcodeType = Barcode.BarcodeTypeEnum.UPCE})
            bc.BarcodeText = text
            Assert.Equal(expected, ReadSymbol(bc))
        End Using
    End Sub

    ''' <summary>
    ''' PDF417ErrorCorrectionLevel, PDF417Columns and PDF417IsTruncated reach the encoder: the reader
    ''' reports the level, and a row is 17 modules a column plus 69, or plus 35 when truncated.
    ''' </summary>
    <Theory>
    <InlineData(Barcode.PDF417ErrorCorrectionLevelEnum.Level1, Barcode.PDF417ColumnsEnum.Column4, False)>
    <InlineData(Barcode.PDF417ErrorCorrectionLevelEnum.Level5, Barcode.PDF417ColumnsEnum.Column9, True)>
    Public Sub PDF417PropertiesReachTheEncoder(ByVal level As Barcode.PDF417ErrorCorrectionLevelEnum, ByVal columns As Barcode.PDF417ColumnsEnum, ByVal truncated As Boolean)
        Using bc As Barcode = Enlarge(New Barcode With {.BarcodeType = Barcode.BarcodeTypeEnum.PDF417})
            bc.BarcodeText = "PDF417 properties"
            bc.PDF417ErrorCorrectionLevel = level
            bc.PDF417Columns = columns
            bc.PDF417IsTruncated = truncated
            Using img As Bitmap = CType(bc.Image, Bitmap)
                Dim r As Result = Decode(img, BarcodeFormat.PDF_417)
                Assert.Equal("PDF417 properties", r.Text)
                Assert.Equal(CInt(level).ToString(), r.ResultMetadata(ResultMetadataType.ERROR_CORRECTION_LEVEL).ToString())
                ' The start pattern, the first eight runs, is 17 modules wide.
                Dim row As List(Of Integer) = Runs(img, DarkBounds(bc).Bottom - 3)
                Dim start As Integer = 0, total As Integer = 0
                For i As Integer = 0 To row.Count - 1
                    If i < 8 Then start += row(i)
                    total += row(i)
                Next
                Assert.Equal(17 * CInt(columns) + If(truncated, 35, 69), CInt(total * 17 / start))
            End Using
        End Using
    End Sub

    ''' <summary>QRCodeErrorCorrectionLevel reaches the encoder: the reader reports each level.</summary>
    <Theory>
    <InlineData(Barcode.QRCodeErrorCorrectionLevelEnum.L, "L")>
    <InlineData(Barcode.QRCodeErrorCorrectionLevelEnum.M, "M")>
    <InlineData(Barcode.QRCodeErrorCorrectionLevelEnum.Q, "Q")>
    <InlineData(Barcode.QRCodeErrorCorrectionLevelEnum.H, "H")>
    Public Sub QRCodeLevelReachesTheEncoder(ByVal level As Barcode.QRCodeErrorCorrectionLevelEnum, ByVal name As String)
        Using bc As Barcode = Enlarge(New Barcode With {.BarcodeType = Barcode.BarcodeTypeEnum.QRCode})
            bc.BarcodeText = "QR level"
            bc.QRCodeErrorCorrectionLevel = level
            Using img As Image = bc.Image
                Assert.Equal(name, Decode(img, BarcodeFormat.QR_CODE).ResultMetadata(ResultMetadataType.ERROR_CORRECTION_LEVEL).ToString())
            End Using
        End Using
    End Sub

    ''' <summary>A text that a routine refuses draws the message and the text, and no bars.</summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Ean13, "12345678901")>
    <InlineData(Barcode.BarcodeTypeEnum.Ean8, "12A4567")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39, "AB*C")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39Extended, "né")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93, "A&B")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93Extended, "né")>
    <InlineData(Barcode.BarcodeTypeEnum.Codabar, "A12E")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128B, "né")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128C, "12A4")>
    <InlineData(Barcode.BarcodeTypeEnum.Code11, "12A")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCA, "1234567890 ")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "a€")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128A, "abc")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCE, "12a456")>
    <InlineData(Barcode.BarcodeTypeEnum.Standard2of5, "12A")>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "1 2")>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(10)é")>
    <InlineData(Barcode.BarcodeTypeEnum.PDF417, "€")>
    <InlineData(Barcode.BarcodeTypeEnum.QRCode, "")>
    <InlineData(Barcode.BarcodeTypeEnum.DataMatrix, "")>
    Public Sub RefusedTextDrawsInvalidCodeAndNoBars(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String)
        Using f As frmDemo = ShowDemo()
            f.cboBarcodeType.SelectedIndex = type
            f.txtBarcodeText.Text = text
            Using img As Bitmap = CType(f.MstBarcode1.Image, Bitmap), expected As New Bitmap(img.Width, img.Height)
                Using g As Graphics = Graphics.FromImage(expected)
                    g.Clear(Color.White)
                    g.DrawString("Invalid Code:" & vbLf & text, f.MstBarcode1.Font, Brushes.Black, f.MstBarcode1.MarginLeft, f.MstBarcode1.MarginTop)
                End Using
                Assert.Equal(Pixels(expected), Pixels(img))
            End Using
        End Using
    End Sub

    ''' <summary>Reads the control's drawing with ZXing.Net, or Code 11 and Standard 2 of 5 from their widths along a row.</summary>
    Private Shared Function ReadSymbol(ByVal bc As Barcode) As String
        If Formats.ContainsKey(bc.BarcodeType) Then
            Return ReadBack(bc, Formats(bc.BarcodeType),
                            Sub(r As BarcodeReader)
                                r.Options.UseCode39ExtendedMode = (bc.BarcodeType = Barcode.BarcodeTypeEnum.Code39Extended)
                                r.Options.ReturnCodabarStartEnd = True
                                r.Options.AssumeGS1 = True
                            End Sub)
        End If
        Using img As Bitmap = CType(bc.Image, Bitmap)
            If bc.BarcodeType = Barcode.BarcodeTypeEnum.Code11 Then Return ReadCode11(Runs(img, 40))
            Return ReadStandard2of5(Runs(img, 40))
        End Using
    End Function

    ''' <summary>
    ''' Reads Code 11 from the widths along a row: each bar and space is narrow or wide by the
    ''' midpoint of its kind (the edges blur bars wider and spaces narrower), five elements and a
    ''' gap a character, between the start and stop "*". Nothing if they are missing.
    ''' </summary>
    Private Shared Function ReadCode11(ByVal row As List(Of Integer)) As String
        Dim patterns() As String = {"nnnnw", "wnnnw", "nwnnw", "wwnnn", "nnwnw", "wnwnn", "nwwnn", "nnnww", "wnnwn", "wnnnn", "nnwnn", "nnwwn"}
        Dim text As String = ""
        For i As Integer = 0 To row.Count - 1 Step 6
            Dim code As String = ""
            For j As Integer = i To i + 4
                Dim parity As Integer = j Mod 2
                Dim kind = Enumerable.Range(0, row.Count).Where(Function(k) k Mod 2 = parity).Select(Function(k) row(k))
                code &= If(row(j) > (kind.Min() + kind.Max()) / 2, "w", "n")
            Next
            text &= "0123456789-*"(Array.IndexOf(patterns, code))
        Next
        If Not text.StartsWith("*") OrElse Not text.EndsWith("*") Then Return Nothing
        Return text.Trim("*"c)
    End Function

    ''' <summary>
    ''' Reads Standard 2 of 5 from the widths along a row: every space narrow, each bar wide (W) or
    ''' narrow (N) against the narrowest; start WWN, five bars a digit, stop WNW. Nothing if the
    ''' widths match no pattern.
    ''' </summary>
    Private Shared Function ReadStandard2of5(ByVal row As List(Of Integer)) As String
        Dim bar As Integer = Integer.MaxValue, space As Integer = Integer.MaxValue
        For i As Integer = 0 To row.Count - 1
            If i Mod 2 = 0 Then bar = Math.Min(bar, row(i)) Else space = Math.Min(space, row(i))
        Next
        Dim bars As String = ""
        For i As Integer = 0 To row.Count - 1
            If i Mod 2 = 1 AndAlso row(i) > 1.6 * space Then Return Nothing
            If i Mod 2 = 0 Then bars &= If(row(i) > 1.6 * bar, "W", "N")
        Next
        If Not bars.StartsWith("WWN") OrElse Not bars.EndsWith("WNW") OrElse bars.Length Mod 5 <> 1 Then Return Nothing
        Dim text As String = ""
        For i As Integer = 3 To bars.Length - 4 Step 5
            Dim d As Integer = Array.IndexOf(Digits2of5, bars.Substring(i, 5))
            If d < 0 Then Return Nothing
            text &= d.ToString()
        Next
        Return text
    End Function

    ''' <summary>The bounds of the dark pixels in the control's drawing.</summary>
    Private Shared Function DarkBounds(ByVal bc As Barcode) As Rectangle
        Dim r As Rectangle = Rectangle.Empty
        Using img As Bitmap = CType(bc.Image, Bitmap)
            For y As Integer = 0 To img.Height - 1
                For x As Integer = 0 To img.Width - 1
                    If img.GetPixel(x, y).GetBrightness() < 0.5 Then r = If(r.IsEmpty, New Rectangle(x, y, 1, 1), Rectangle.Union(r, New Rectangle(x, y, 1, 1)))
                Next
            Next
        End Using
        Return r
    End Function

End Class
