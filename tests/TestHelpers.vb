Imports ZXing

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Shared steps of the tests: the demo form, and reading a drawing back.</summary>
Module TestHelpers

    ''' <summary>Opens the demo's main form as the program does, so that its Load handler runs.</summary>
    Function ShowDemo() As frmDemo
        Dim f As New frmDemo()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Reads a drawing back with ZXing.Net, restricted to one format, on a white quiet zone. The
    ''' picture is seen through its red channel, as a scanner's red light sees it, so the red DEMO
    ''' mark on the 2-D symbols reads as light. Returns Nothing when nothing reads.
    ''' </summary>
    Function Decode(ByVal img As Image, ByVal format As BarcodeFormat, Optional ByVal configure As Action(Of BarcodeReader) = Nothing) As Result
        Dim reader As New BarcodeReader()
        reader.Options.TryHarder = True
        reader.Options.PossibleFormats = New List(Of BarcodeFormat) From {format}
        If configure IsNot Nothing Then configure(reader)
        Using bmp As New Bitmap(img.Width + 40, img.Height + 40)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                Dim redLight As New Imaging.ImageAttributes()
                redLight.SetColorMatrix(New Imaging.ColorMatrix(New Single()() {
                    New Single() {1, 1, 1, 0, 0}, New Single() {0, 0, 0, 0, 0}, New Single() {0, 0, 0, 0, 0},
                    New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, 0, 1}}))
                g.DrawImage(img, New Rectangle(20, 20, img.Width, img.Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, redLight)
            End Using
            Return reader.Decode(bmp)
        End Using
    End Function

    ''' <summary>
    ''' Gives the control room for 2-D modules larger than the DEMO mark's letters, which cover
    ''' the symbol's top-left corner, and for bars wide enough that a pixel of edge doesn't blur
    ''' narrow and wide apart.
    ''' </summary>
    Sub Enlarge(ByVal bc As Barcode)
        bc.Size = New Size(820, 420)
        bc.BarcodeWidth = 800
        bc.BarcodeHeight = 400
    End Sub

    ''' <summary>Reads the control's current drawing back as text, or Nothing.</summary>
    Function ReadBack(ByVal bc As Barcode, ByVal format As BarcodeFormat, Optional ByVal configure As Action(Of BarcodeReader) = Nothing) As String
        Using img As Image = bc.Image
            Dim r As Result = Decode(img, format, configure)
            Return If(r Is Nothing, Nothing, r.Text)
        End Using
    End Function

    ''' <summary>A drawing's pixels as 32-bit ARGB values, row by row, to compare drawings.</summary>
    Function Pixels(ByVal bmp As Bitmap) As Integer()
        Dim data As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Dim values(bmp.Width * bmp.Height - 1) As Integer
        Runtime.InteropServices.Marshal.Copy(data.Scan0, values, 0, values.Length)
        bmp.UnlockBits(data)
        Return values
    End Function

End Module
