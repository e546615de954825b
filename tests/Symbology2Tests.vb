Imports ZXing

''' <summary>
''' Issue 3, second half: Code 128 and 128A, UPC-E, both 2 of 5, EAN-128, UCC-128, PDF417, QR Code,
''' Aztec and Data Matrix read back as their text.
''' </summary>
Public Class Symbology2Tests

    ''' <summary>The reader's format for each entry; Standard 2 of 5 has none and is read from its widths.</summary>
    Private Shared ReadOnly Formats As New Dictionary(Of Barcode.BarcodeTypeEnum, BarcodeFormat) From {
        {Barcode.BarcodeTypeEnum.Code128, BarcodeFormat.CODE_128}, {Barcode.BarcodeTypeEnum.Code128A, BarcodeFormat.CODE_128},
        {Barcode.BarcodeTypeEnum.UPCE, BarcodeFormat.UPC_E}, {Barcode.BarcodeTypeEnum.Interleaved2of5, BarcodeFormat.ITF},
        {Barcode.BarcodeTypeEnum.EAN128, BarcodeFormat.CODE_128}, {Barcode.BarcodeTypeEnum.UCC128, BarcodeFormat.CODE_128},
        {Barcode.BarcodeTypeEnum.PDF417, BarcodeFormat.PDF_417}, {Barcode.BarcodeTypeEnum.QRCode, BarcodeFormat.QR_CODE},
        {Barcode.BarcodeTypeEnum.Aztec, BarcodeFormat.AZTEC}, {Barcode.BarcodeTypeEnum.DataMatrix, BarcodeFormat.DATA_MATRIX}}

    ''' <summary>Standard 2 of 5's five bars for each digit, N narrow and W wide.</summary>
    Private Shared ReadOnly Digits2of5 As String() = {"NNWWN", "WNNNW", "NWNNW", "WWNNN", "NNWNW", "WNWNN", "NWWNN", "NNNWW", "WNNWN", "NWNWN"}

    ''' <summary>Each of these entries of the demo's type list draws the typed text as a symbol that reads back.</summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "Abc 123", "Abc 123")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "HELLO world 123456", "HELLO world 123456")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128A, "ABC-123", "ABC-123")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128A, "SET A" & Chr(9) & "42", "SET A" & Chr(9) & "42")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCE, "123456", "01234565")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCE, "654321", "06543217")>
    <InlineData(Barcode.BarcodeTypeEnum.Standard2of5, "0123456789", "0123456789")>
    <InlineData(Barcode.BarcodeTypeEnum.Standard2of5, "5", "5")>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "123456", "123456")>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "1234567", "01234567")>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(01)12345678901231", "]C10112345678901231")>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(10)AB12<FNC1>(21)7", "]C110AB12" & ChrW(29) & "217")>
    <InlineData(Barcode.BarcodeTypeEnum.UCC128, "(00)123456789012345675", "]C100123456789012345675")>
    <InlineData(Barcode.BarcodeTypeEnum.UCC128, "(01)12345678901231(10)abc", "]C10112345678901231" & "10abc")>
    <InlineData(Barcode.BarcodeTypeEnum.PDF417, "PDF417 0123456789", "PDF417 0123456789")>
    <InlineData(Barcode.BarcodeTypeEnum.PDF417, "pdf417: a second text", "pdf417: a second text")>
    <InlineData(Barcode.BarcodeTypeEnum.QRCode, "https://example.com/qr", "https://example.com/qr")>
    <InlineData(Barcode.BarcodeTypeEnum.QRCode, "QR 2", "QR 2")>
    <InlineData(Barcode.BarcodeTypeEnum.Aztec, "Aztec 12345", "Aztec 12345")>
    <InlineData(Barcode.BarcodeTypeEnum.Aztec, "A", "A")>
    <InlineData(Barcode.BarcodeTypeEnum.DataMatrix, "Data Matrix 2024", "Data Matrix 2024")>
    <InlineData(Barcode.BarcodeTypeEnum.DataMatrix, "0123456789", "0123456789")>
    Public Sub EachEntryPickedInTheDemoReadsBackAsItsText(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal expected As String)
        Using f As frmDemo = ShowDemo()
            Fit(f.MstBarcode1, type)
            f.cboBarcodeType.SelectedIndex = type
            f.txtBarcodeText.Text = text
            Assert.Equal(type, f.MstBarcode1.BarcodeType)
            Assert.Equal(expected, ReadSymbol(f.MstBarcode1))
        End Using
    End Sub

    ''' <summary>The demo's check sum button appends (10 - weighted sum Mod 10) Mod 10; even-length Interleaved data gets a leading zero.</summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Standard2of5, "123", "1236")>
    <InlineData(Barcode.BarcodeTypeEnum.Standard2of5, "55", "550")>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "12345", "123457")>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "1234", "012348")>
    Public Sub TwoOf5CheckDigitMakesTheWeightedSumAMultipleOfTen(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal expected As String)
        Using f As frmDemo = ShowDemo()
            Fit(f.MstBarcode1, type)
            f.cboBarcodeType.SelectedIndex = type
            f.txtBarcodeText.Text = text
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
        Using bc As Barcode = Fit(New Barcode(), type)
            bc.BarcodeText = text
            Assert.Equal(expected, ReadSymbol(bc))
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
        Using bc As Barcode = Fit(New Barcode(), Barcode.BarcodeTypeEnum.UPCE)
            bc.BarcodeText = text
            Assert.Equal(expected, ReadSymbol(bc))
        End Using
    End Sub

    ''' <summary>Degree90 and Degree270 draw the symbol with its sides swapped, and it still reads.</summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "Abc123", Barcode.RotateEnum.Degree90)>
    <InlineData(Barcode.BarcodeTypeEnum.Interleaved2of5, "123456", Barcode.RotateEnum.Degree270)>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(01)12345678901231", Barcode.RotateEnum.Degree270)>
    <InlineData(Barcode.BarcodeTypeEnum.PDF417, "Turned", Barcode.RotateEnum.Degree90)>
    Public Sub QuarterTurnsSwapTheSymbolsSidesAndRead(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal rotate As Barcode.RotateEnum)
        Using bc As Barcode = Fit(New Barcode(), type)
            bc.Size = New Size(900, 900)
            bc.BarcodeWidth = 700
            bc.BarcodeHeight = 350
            bc.BarcodeText = text
            Dim expected As String = ReadSymbol(bc)
            Dim upright As Rectangle = DarkBounds(bc)
            bc.Rotate = rotate
            Dim turned As Rectangle = DarkBounds(bc)
            Assert.InRange(turned.Width, upright.Height - 4, upright.Height + 4)
            Assert.InRange(turned.Height, upright.Width - 4, upright.Width + 4)
            Assert.NotNull(expected)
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
        Using bc As Barcode = Fit(New Barcode(), Barcode.BarcodeTypeEnum.PDF417)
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
        Using bc As Barcode = Fit(New Barcode(), Barcode.BarcodeTypeEnum.QRCode)
            bc.BarcodeText = "QR level"
            bc.QRCodeErrorCorrectionLevel = level
            Using img As Image = bc.Image
                Assert.Equal(name, Decode(img, BarcodeFormat.QR_CODE).ResultMetadata(ResultMetadataType.ERROR_CORRECTION_LEVEL).ToString())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Gives the control pixel units, an 800 by 400 symbol with room for UPC-E's quiet zone of six
    ''' modules, or a 400 square for the square 2-D symbols, which the Aztec and Data Matrix
    ''' detectors look for in the picture's centre.
    ''' </summary>
    Private Function Fit(ByVal bc As Barcode, ByVal type As Barcode.BarcodeTypeEnum) As Barcode
        bc.ScaleMode = Barcode.ScaleModeEnum.Pixels
        Enlarge(bc)
        bc.BarcodeType = type
        bc.MarginLeft = 60
        bc.MarginTop = 30
        If type >= Barcode.BarcodeTypeEnum.QRCode Then
            bc.BarcodeWidth = 400
            bc.Size = New Size(520, 460)
        Else
            bc.Size = New Size(1000, 460)
        End If
        Return bc
    End Function

    ''' <summary>Reads the control's drawing with ZXing.Net, or Standard 2 of 5 from its widths.</summary>
    Private Function ReadSymbol(ByVal bc As Barcode) As String
        If bc.BarcodeType <> Barcode.BarcodeTypeEnum.Standard2of5 Then
            Return ReadBack(bc, Formats(bc.BarcodeType), Sub(r) r.Options.AssumeGS1 = True)
        End If
        Using img As Bitmap = CType(bc.Image, Bitmap)
            Return ReadStandard2of5(Runs(img, 40))
        End Using
    End Function

    ''' <summary>
    ''' Reads Standard 2 of 5 from the widths along a row: every space narrow, each bar wide (W) or
    ''' narrow (N) against the narrowest; start WWN, five bars a digit, stop WNW. Nothing if the
    ''' widths match no pattern.
    ''' </summary>
    Private Function ReadStandard2of5(ByVal row As List(Of Integer)) As String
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

    ''' <summary>The lengths of the dark and light runs along row y, from the first dark pixel to the last.</summary>
    Private Function Runs(ByVal img As Bitmap, ByVal y As Integer) As List(Of Integer)
        Dim row As New List(Of Integer)
        Dim dark As Boolean = False
        For x As Integer = 0 To img.Width - 1
            Dim d As Boolean = img.GetPixel(x, y).GetBrightness() < 0.5
            If d <> dark AndAlso (d OrElse row.Count > 0) Then row.Add(0)
            dark = d
            If row.Count > 0 Then row(row.Count - 1) += 1
        Next
        If Not dark AndAlso row.Count > 0 Then row.RemoveAt(row.Count - 1)
        Return row
    End Function

    ''' <summary>The bounds of the dark pixels in the control's drawing.</summary>
    Private Function DarkBounds(ByVal bc As Barcode) As Rectangle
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
