Imports ZXing
Imports ZXing.PDF417.Internal

''' <summary>
''' Draws a PDF417 symbol for the Barcode control. ZXing.Net encodes the text at the given error
''' correction level, column count (Column0 leaves it free) and truncation; the modules are painted
''' by QRCodeWriter.Paint.
''' </summary>
Friend NotInheritable Class PDF417Writer

    Public Shared Sub encode(ByVal g As Graphics, ByVal text As String, ByVal areaWidth As Integer, ByVal areaHeight As Integer, ByVal level As Barcode.PDF417ErrorCorrectionLevelEnum, ByVal foreColor As Color, ByVal backColor As Color, ByVal columns As Barcode.PDF417ColumnsEnum, ByVal truncated As Boolean)
        Dim hints As New Dictionary(Of EncodeHintType, Object)
        hints(EncodeHintType.ERROR_CORRECTION) = CInt(level)
        hints(EncodeHintType.PDF417_COMPACT) = truncated
        hints(EncodeHintType.MARGIN) = 0
        If columns <> Barcode.PDF417ColumnsEnum.Column0 Then
            hints(EncodeHintType.PDF417_DIMENSIONS) = New Dimensions(CInt(columns), CInt(columns), 3, 90)
        End If
        QRCodeWriter.Paint(g, New MultiFormatWriter().encode(text, BarcodeFormat.PDF_417, areaWidth, areaHeight, hints), areaWidth, areaHeight, foreColor, backColor)
    End Sub

End Class
