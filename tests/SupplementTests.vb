Imports ZXing

''' <summary>The EAN/UPC add-on: the demo's supplement toolbar, its drawing and its refusal.</summary>
Public Class SupplementTests

    <Fact>
    Public Sub ToolbarAddsA5DigitAddOnThatReadsBackWithTheEan13()
        Using f As frmDemo = Demo(Barcode.BarcodeTypeEnum.Ean13, "978020137962")
            f.cboSupplementType.SelectedIndex = 2
            f.txtSupplement.Text = "52495"
            f.txtLeftGap.Text = "60"
            f.txtTopGap.Text = "20"
            Assert.Equal(Barcode.SupplementTypeEnum.Digits5, f.MstBarcode1.SupplementType)
            Assert.Equal("52495", f.MstBarcode1.SupplementText)
            Assert.Equal(60.0F, f.MstBarcode1.SupplementLeftGap)
            Assert.Equal(20.0F, f.MstBarcode1.SupplementTopGap)
            Assert.Equal("9780201379624+52495", ReadWithAddOn(f.MstBarcode1, BarcodeFormat.EAN_13))
        End Using
    End Sub

    <Fact>
    Public Sub DemoLoadShowsTheControlsAddOnSettings()
        Using f As New frmDemo()
            f.MstBarcode1.SupplementType = Barcode.SupplementTypeEnum.Digits2
            f.MstBarcode1.SupplementText = "12"
            f.MstBarcode1.SupplementLeftGap = 7
            f.MstBarcode1.SupplementTopGap = 3
            f.Show()
            Application.DoEvents()
            Assert.Equal("Digits2", f.cboSupplementType.Text)
            Assert.Equal("12", f.txtSupplement.Text)
            Assert.Equal("7", f.txtLeftGap.Text)
            Assert.Equal("3", f.txtTopGap.Text)
            ' The list's handler wrote its index back: the enum's order must match the list.
            Assert.Equal(Barcode.SupplementTypeEnum.Digits2, f.MstBarcode1.SupplementType)
        End Using
    End Sub

    ''' <summary>
    ''' ZXing checks the 2 digit add-on's parity against the value Mod 4: each row takes one of the
    ''' four parity patterns, each behind one of the four routines that draw an add-on.
    ''' </summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Ean13, BarcodeFormat.EAN_13, "978020137962", "12", "9780201379624+12")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCA, BarcodeFormat.UPC_A, "03600029145", "05", "036000291452+05")>
    <InlineData(Barcode.BarcodeTypeEnum.Ean8, BarcodeFormat.EAN_8, "9638507", "34", "96385074+34")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCE, BarcodeFormat.UPC_E, "123455", "99", "01234558+99")>
    Public Sub AddOnReadsBackInItsParity(ByVal type As Barcode.BarcodeTypeEnum, ByVal format As BarcodeFormat, ByVal text As String, ByVal addOn As String, ByVal expected As String)
        Using bc As Barcode = Draw(type, text, addOn)
            Assert.Equal(expected, ReadWithAddOn(bc, format))
        End Using
    End Sub

    ''' <summary>A bad add-on text draws what the same text as a bad main text draws.</summary>
    <Theory>
    <InlineData("124", 5)>
    <InlineData("12a45", 5)>
    <InlineData("", 2)>
    Public Sub AddOnOfTheWrongDigitsIsRefusedLikeABadMainText(ByVal addOn As String, ByVal digits As Integer)
        Using bc As Barcode = Draw(Barcode.BarcodeTypeEnum.Ean13, "978020137962", addOn), plain As Barcode = Draw(Barcode.BarcodeTypeEnum.Ean13, addOn, "")
            If digits = 2 Then bc.SupplementType = Barcode.SupplementTypeEnum.Digits2
            plain.SupplementType = Barcode.SupplementTypeEnum.None
            Assert.Equal(Pixels(plain.Image), Pixels(bc.Image))
        End Using
    End Sub

    <Fact>
    Public Sub OtherTypesDrawNoAddOn()
        Using bc As Barcode = Draw(Barcode.BarcodeTypeEnum.Code39, "ABC123", "52495"), plain As Barcode = Draw(Barcode.BarcodeTypeEnum.Code39, "ABC123", "52495")
            plain.SupplementType = Barcode.SupplementTypeEnum.None
            Assert.Equal(Pixels(plain.Image), Pixels(bc.Image))
        End Using
    End Sub

    ''' <summary>
    ''' The widest space along a row through the bars is the left gap. The add-on's digits stand in
    ''' a band that starts the top gap below the main bars' top, inside the drawing, and its bars
    ''' start under them; the symbol still reads with its add-on.
    ''' </summary>
    <Theory>
    <InlineData(0)>
    <InlineData(30)>
    Public Sub AddOnStandsAtTheGapsGiven(ByVal topGap As Integer)
        Using bc As Barcode = Draw(Barcode.BarcodeTypeEnum.UPCA, "03600029145", "12")
            bc.SupplementTopGap = topGap
            Using img As Bitmap = CType(bc.Image, Bitmap)
                Dim dark = Function(x As Integer, y As Integer) img.GetPixel(x, y).R < 128
                Dim row As List(Of Integer) = Runs(img, 300)
                Dim gap As Integer = Enumerable.Range(0, row.Count).Where(Function(i) i Mod 2 = 1).OrderByDescending(Function(i) row(i)).First()
                Assert.InRange(row(gap), 78, 82)
                Dim addOnX As Integer = Enumerable.Range(0, img.Width).First(Function(x) dark(x, 300)) + row.Take(gap + 1).Sum()
                Dim barsTop As Integer = Enumerable.Range(0, img.Height).First(Function(y) dark(addOnX + 1, y))
                Dim digitRows = Enumerable.Range(0, barsTop).Where(Function(y) Enumerable.Range(addOnX, img.Width - addOnX).Any(Function(x) dark(x, y)))
                Assert.NotEmpty(digitRows)
                Assert.True(digitRows.Min() >= bc.MarginTop + topGap, "digits above the top gap")
            End Using
            Assert.Equal("036000291452+12", ReadWithAddOn(bc, BarcodeFormat.UPC_A))
        End Using
    End Sub

    ''' <summary>
    ''' A control drawing the symbol with a 5 digit add-on (2 digits for a two-character text), its
    ''' modules 5 px or more, its gap wider than the quiet zone ZXing wants after the main symbol.
    ''' </summary>
    Private Function Draw(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal addOn As String) As Barcode
        Dim bc As Barcode = Enlarge(New Barcode With {.BarcodeType = type}, 780)
        bc.BarcodeText = text
        bc.SupplementType = If(addOn.Length = 2, Barcode.SupplementTypeEnum.Digits2, Barcode.SupplementTypeEnum.Digits5)
        bc.SupplementText = addOn
        bc.SupplementLeftGap = 80
        bc.SupplementTopGap = 20
        Return bc
    End Function

    ''' <summary>The main text and the add-on's digits read back, as "main+add-on", or Nothing.</summary>
    Private Function ReadWithAddOn(ByVal bc As Barcode, ByVal format As BarcodeFormat) As String
        Using img As Image = bc.Image
            Dim r As Result = Decode(img, format, Sub(reader) reader.Options.AllowedEANExtensions = New Integer() {2, 5})
            Return If(r Is Nothing, Nothing, r.Text & "+" & r.ResultMetadata(ResultMetadataType.UPC_EAN_EXTENSION))
        End Using
    End Function

End Class
