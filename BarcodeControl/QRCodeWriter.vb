Imports ZXing
Imports ZXing.Common

''' <summary>
''' Draws a QR Code for the Barcode control. ZXing.Net encodes the text; the modules are painted
''' on the Graphics in the given colours.
''' </summary>
Friend NotInheritable Class QRCodeWriter

    Public Shared Sub encode(ByVal g As Graphics, ByVal text As String, ByVal width As Integer, ByVal height As Integer, ByVal level As ErrorCorrectionLevel, ByVal foreColor As Color, ByVal backColor As Color)
        Dim hints As New Dictionary(Of EncodeHintType, Object)
        hints(EncodeHintType.ERROR_CORRECTION) = level
        hints(EncodeHintType.MARGIN) = 0
        Paint(g, New MultiFormatWriter().encode(text, BarcodeFormat.QR_CODE, 0, 0, hints), width, height, foreColor, backColor)
    End Sub

    ''' <summary>
    ''' Paints a module matrix at the top-left of a width by height area, each module as a square
    ''' of whole pixels, the largest that fits (at least 1).
    ''' </summary>
    Friend Shared Sub Paint(ByVal g As Graphics, ByVal matrix As BitMatrix, ByVal width As Integer, ByVal height As Integer, ByVal foreColor As Color, ByVal backColor As Color)
        Dim m As Integer = Math.Max(1, Math.Min(width \ matrix.Width, height \ matrix.Height))
        g.FillRectangle(New SolidBrush(backColor), 0, 0, matrix.Width * m, matrix.Height * m)
        Using b As New SolidBrush(foreColor)
            For y As Integer = 0 To matrix.Height - 1
                For x As Integer = 0 To matrix.Width - 1
                    If matrix(x, y) Then g.FillRectangle(b, x * m, y * m, m, m)
                Next
            Next
        End Using
    End Sub

End Class
