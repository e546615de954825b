Imports ZXing

''' <summary>The demo starts, and its control draws from its properties.</summary>
Public Class DemoTests

    ''' <summary>
    ''' The designer's start state is checked from three sides: the control's BarcodeType, the type
    ''' combo's text and the text box, and then the drawn symbol is decoded, so the default text
    ''' must survive the drawing and not only sit in the property.
    ''' </summary>
    <Fact>
    Public Sub DemoLoadsAndDrawsTheDesignersQRCodeOfTheDefaultText()
        Using f As frmDemo = ShowDemo()
            Assert.Equal(Barcode.BarcodeTypeEnum.QRCode, f.MstBarcode1.BarcodeType)
            Assert.Equal("QRCode", f.cboBarcodeType.Text)
            Assert.Equal("0123456789", f.txtBarcodeText.Text)
            Enlarge(f.MstBarcode1)
            Assert.Equal("0123456789", ReadBack(f.MstBarcode1, BarcodeFormat.QR_CODE))
        End Using
    End Sub

    ''' <summary>
    ''' Typing in the demo's text box sets the control's BarcodeText at once; the read-back decodes
    ''' the next drawing, not the property.
    ''' </summary>
    <Fact>
    Public Sub TextTypedInTheDemoComesBackFromTheNextDrawing()
        Using f As frmDemo = ShowDemo()
            Enlarge(f.MstBarcode1)
            f.txtBarcodeText.Text = "HELLO 42"
            Assert.Equal("HELLO 42", f.MstBarcode1.BarcodeText)
            Assert.Equal("HELLO 42", ReadBack(f.MstBarcode1, BarcodeFormat.QR_CODE))
            ' The combo's index is set to the enum value and the same value is expected on the
            ' control, so the combo's list must follow the order of BarcodeTypeEnum.
            f.cboBarcodeType.SelectedIndex = Barcode.BarcodeTypeEnum.Code39
            Assert.Equal(Barcode.BarcodeTypeEnum.Code39, f.MstBarcode1.BarcodeType)
            Enlarge(f.MstBarcode1)
            Assert.Equal("HELLO 42", ReadBack(f.MstBarcode1, BarcodeFormat.CODE_39))
        End Using
    End Sub

    ''' <summary>One type from each draw file: the fore colour paints the bars, the font the text.</summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Ean13, "590123412345")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39, "ABC123")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93Extended, "Abc123")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128B, "Abc123")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCE, "0123456")>
    <InlineData(Barcode.BarcodeTypeEnum.EAN128, "(01)12345678901231")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128, "Abc123")>
    Public Sub ForeColorAndFontReachEveryDrawFile(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String)
        Using bc As New Barcode()
            bc.Size = New Size(400, 200)
            bc.BarcodeType = type
            bc.BarcodeText = text
            bc.ForeColor = Color.Red
            ' The text is drawn in the fore colour too, so going from 8 to 16 points changes how
            ' many pixels are pure red; if the font never reached a type's draw routine, the two
            ' counts would match.
            bc.Font = New Font("DejaVu Sans", 8)
            Using small As Bitmap = CType(bc.Image, Bitmap)
                Assert.True(CountPixels(small, Color.Red) > 100, "no bars in the fore colour")
                bc.Font = New Font("DejaVu Sans", 16)
                Using large As Bitmap = CType(bc.Image, Bitmap)
                    Assert.NotEqual(CountPixels(small, Color.Red), CountPixels(large, Color.Red))
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>LicenseKey unlocks nothing: with a key of the caller's own, a valid symbol still carries the red DEMO mark.</summary>
    <Fact>
    Public Sub ALicenseKeyLeavesTheDemoMarkOn()
        ' Enlarge hands back the control it was given, so this Using both sets up and disposes the
        ' new Barcode.
        Using bc As Barcode = Enlarge(New Barcode With {.BarcodeType = Barcode.BarcodeTypeEnum.QRCode})
            bc.BarcodeText = "licensed?"
            bc.LicenseKey = "MY-OWN-KEY-1234"
            Using img As Bitmap = CType(bc.Image, Bitmap)
                Assert.Equal("licensed?", Decode(img, BarcodeFormat.QR_CODE).Text)
                ' More than 20 exactly red pixels count as the mark, and the symbol must still
                ' decode with the mark on it.
                Assert.True(CountPixels(img, Color.Red) > 20, "no red DEMO mark")
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Counts pixels whose ARGB equals the colour's exactly, alpha included, by calling GetPixel
    ''' once per pixel; a 400 x 200 image takes 80,000 calls, and anti-aliased edges in near shades
    ''' are not counted.
    ''' </summary>
    Private Function CountPixels(ByVal bmp As Bitmap, ByVal c As Color) As Integer
        Dim n As Integer = 0
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                If bmp.GetPixel(x, y).ToArgb() = c.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

End Class
