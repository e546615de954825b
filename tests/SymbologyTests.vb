Imports ZXing

''' <summary>
''' The demo's type list from Ean13 to UPCA: each entry reads back as its text and the check
''' characters follow their symbology's rule; for every routine, a refused text draws only
''' "Invalid Code:".
''' </summary>
Public Class SymbologyTests

    ''' <summary>Picks the entry and types the text in the demo, then reads the drawing back.</summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Ean13, "590123412345", BarcodeFormat.EAN_13, "5901234123457")>
    <InlineData(Barcode.BarcodeTypeEnum.Ean13, "4006381333931", BarcodeFormat.EAN_13, "4006381333931")>
    <InlineData(Barcode.BarcodeTypeEnum.Ean8, "9638507", BarcodeFormat.EAN_8, "96385074")>
    <InlineData(Barcode.BarcodeTypeEnum.Ean8, "55123450", BarcodeFormat.EAN_8, "55123457")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39, "ABC123", BarcodeFormat.CODE_39, "ABC123")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39, "code-39 $/+%.", BarcodeFormat.CODE_39, "CODE-39 $/+%.")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39Extended, "Ab, c!", BarcodeFormat.CODE_39, "Ab, c!")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39Extended, "a;b@c~", BarcodeFormat.CODE_39, "a;b@c~")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93, "CODE 93", BarcodeFormat.CODE_93, "CODE 93")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93, "Test-93/$+%.", BarcodeFormat.CODE_93, "TEST-93/$+%.")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93Extended, "Co 93!", BarcodeFormat.CODE_93, "Co 93!")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93Extended, "a;b@c~", BarcodeFormat.CODE_93, "a;b@c~")>
    <InlineData(Barcode.BarcodeTypeEnum.Codabar, "A123456B", BarcodeFormat.CODABAR, "A123456B")>
    <InlineData(Barcode.BarcodeTypeEnum.Codabar, "c78-$90d", BarcodeFormat.CODABAR, "C78-$90D")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128B, "Hello World 128", BarcodeFormat.CODE_128, "Hello World 128")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128B, "abc~{}", BarcodeFormat.CODE_128, "abc~{}")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128C, "123456", BarcodeFormat.CODE_128, "123456")>
    <InlineData(Barcode.BarcodeTypeEnum.Code128C, "98765", BarcodeFormat.CODE_128, "098765")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCA, "03600029145", BarcodeFormat.UPC_A, "036000291452")>
    <InlineData(Barcode.BarcodeTypeEnum.UPCA, "12345678901 ", BarcodeFormat.UPC_A, "123456789012")>
    Public Sub EachEntryReadsBackAsItsText(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal format As BarcodeFormat, ByVal expected As String)
        Using f As frmDemo = ShowDemo()
            Enlarge(f.MstBarcode1)
            f.cboBarcodeType.SelectedIndex = type
            f.txtBarcodeText.Text = text
            Assert.Equal(expected, ReadBack(f.MstBarcode1, format, Reading(type)))
        End Using
    End Sub

    ''' <summary>
    ''' Code 11 has no reader in ZXing.Net: the bars and spaces along a row are read as narrow or
    ''' wide and looked up in Code 11's patterns. The check button adds C (weights 1 to 10 from
    ''' the right, Mod 11), and from ten characters on also K (C weighted 1, the data 2 to 9, then
    ''' 1, Mod 11); "-" stands for 10.
    ''' </summary>
    <Theory>
    <InlineData("123-45", False, "123-45")>
    <InlineData("50", True, "50-")>
    <InlineData("0123456789", True, "012345678903")>
    Public Sub Code11BarsFollowItsPatterns(ByVal text As String, ByVal checkSum As Boolean, ByVal expected As String)
        Using f As frmDemo = ShowDemo()
            Enlarge(f.MstBarcode1)
            f.cboBarcodeType.SelectedIndex = Barcode.BarcodeTypeEnum.Code11
            f.txtBarcodeText.Text = text
            If checkSum Then f.bt_CheckSum.PerformClick()
            Assert.Equal("*" & expected & "*", ReadCode11(f.MstBarcode1))
        End Using
    End Sub

    ''' <summary>
    ''' Code 39's optional check character is the sum of the character values Mod 43, in extended
    ''' mode over the full-ASCII pairs ("Ab" is A+B: 10 + 41 + 11 = 62, "J"). Code 93's two check
    ''' characters, whose weights wrap after 20 and 15, are verified by the reader itself.
    ''' </summary>
    <Theory>
    <InlineData(Barcode.BarcodeTypeEnum.Code39, "CODE39", BarcodeFormat.CODE_39, "CODE39W")>
    <InlineData(Barcode.BarcodeTypeEnum.Code39Extended, "Ab", BarcodeFormat.CODE_39, "AbJ")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93, "CODE 93 CHECKS WRAP AT 20", BarcodeFormat.CODE_93, "CODE 93 CHECKS WRAP AT 20")>
    <InlineData(Barcode.BarcodeTypeEnum.Code93Extended, "Code 93 checks wrap at 20", BarcodeFormat.CODE_93, "Code 93 checks wrap at 20")>
    Public Sub CheckCharactersFollowTheSymbologysRule(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String, ByVal format As BarcodeFormat, ByVal expected As String)
        Using bc As New Barcode()
            bc.ScaleMode = Barcode.ScaleModeEnum.Pixels
            bc.Size = New Size(2020, 220)
            bc.BarcodeWidth = 2000
            bc.MarginLeft = 10
            bc.BarcodeType = type
            bc.BarcodeText = text
            bc.CheckSum = True
            Assert.Equal(expected, ReadBack(bc, format, Reading(type)))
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

    Private Shared Function Reading(ByVal type As Barcode.BarcodeTypeEnum) As Action(Of BarcodeReader)
        Return Sub(r As BarcodeReader)
                   r.Options.UseCode39ExtendedMode = (type = Barcode.BarcodeTypeEnum.Code39Extended)
                   r.Options.ReturnCodabarStartEnd = True
               End Sub
    End Function

    ''' <summary>
    ''' Reads a row above the DEMO mark: each bar and space is narrow or wide by the midpoint of
    ''' its kind (the edges blur bars wider and spaces narrower), five elements and a gap a
    ''' character.
    ''' </summary>
    Private Shared Function ReadCode11(ByVal bc As Barcode) As String
        Dim patterns() As String = {"nnnnw", "wnnnw", "nwnnw", "wwnnn", "nnwnw", "wnwnn", "nwwnn", "nnnww", "wnnwn", "wnnnn", "nnwnn", "nnwwn"}
        Dim runs As New List(Of Integer)
        Using bmp As Bitmap = CType(bc.Image, Bitmap)
            Dim dark As Boolean = False
            For x As Integer = 0 To bmp.Width - 1
                If (bmp.GetPixel(x, 20).GetBrightness() < 0.5) <> dark Then
                    dark = Not dark
                    runs.Add(0)
                End If
                If runs.Count > 0 Then runs(runs.Count - 1) += 1
            Next
        End Using
        runs.RemoveAt(runs.Count - 1)
        Dim text As String = ""
        For i As Integer = 0 To runs.Count - 1 Step 6
            Dim code As String = ""
            For j As Integer = i To i + 4
                Dim kind = Enumerable.Range(0, runs.Count).Where(Function(k) k Mod 2 = j Mod 2).Select(Function(k) runs(k))
                code &= If(runs(j) > (kind.Min() + kind.Max()) / 2, "w", "n")
            Next
            text &= "0123456789-*"(Array.IndexOf(patterns, code))
        Next
        Return text
    End Function

End Class
