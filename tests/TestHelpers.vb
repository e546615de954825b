Imports ZXing

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Shared steps of the tests: the demo form and its dialogs, the control's size, and reading and comparing drawings.</summary>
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
    ''' Gives the control pixel units and a symbol of width by height pixels, larger than the DEMO
    ''' mark's letters over a 2-D symbol's top-left corner, and with bars wide enough that a pixel
    ''' of edge doesn't blur narrow and wide apart; the margins leave UPC-E its quiet zone of six
    ''' modules. A square 2-D type, already set, gets a square of height, which the Aztec and Data
    ''' Matrix detectors look for in the picture's centre.
    ''' </summary>
    Function Enlarge(ByVal bc As Barcode, Optional ByVal width As Integer = 800, Optional ByVal height As Integer = 400) As Barcode
        If bc.BarcodeType >= Barcode.BarcodeTypeEnum.QRCode Then width = height
        bc.ScaleMode = Barcode.ScaleModeEnum.Pixels
        bc.MarginLeft = 60
        bc.MarginTop = 30
        bc.BarcodeWidth = width
        bc.BarcodeHeight = height
        bc.Size = New Size(width + 200, height + 60)
        Return bc
    End Function

    ''' <summary>The demo with the type picked and the text typed in its toolbar, and room for the symbol.</summary>
    Function Demo(ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String) As frmDemo
        Dim f As frmDemo = ShowDemo()
        f.cboBarcodeType.SelectedIndex = type
        Enlarge(f.MstBarcode1)
        f.txtBarcodeText.Text = text
        Return f
    End Function

    ''' <summary>Reads the control's current drawing back as text, or Nothing.</summary>
    Function ReadBack(ByVal bc As Barcode, ByVal format As BarcodeFormat, Optional ByVal configure As Action(Of BarcodeReader) = Nothing) As String
        Using img As Image = bc.Image
            Dim r As Result = Decode(img, format, configure)
            Return If(r Is Nothing, Nothing, r.Text)
        End Using
    End Function

    ''' <summary>A drawing's pixels as 32-bit ARGB values, row by row, in a text that compares drawings.</summary>
    Function Pixels(ByVal img As Image) As String
        Using bmp As New Bitmap(img)
            Dim data As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
            Dim values(bmp.Width * bmp.Height * 4 - 1) As Byte
            Runtime.InteropServices.Marshal.Copy(data.Scan0, values, 0, values.Length)
            bmp.UnlockBits(data)
            Return bmp.Size.ToString() & Convert.ToBase64String(values)
        End Using
    End Function

    ''' <summary>The lengths of the dark and light runs along row y, from the first dark pixel to the last.</summary>
    Function Runs(ByVal img As Bitmap, ByVal y As Integer) As List(Of Integer)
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

    ''' <summary>
    ''' Runs open, which shows a modal dialog, and runs act on the first visible modal T once it is
    ''' up; act must close it. A failure in act closes the dialog, so that open returns, and is
    ''' thrown again here.
    ''' </summary>
    Sub OnModal(Of T As Form)(ByVal open As Action, ByVal act As Action(Of T))
        Dim failure As Exception = Nothing
        Dim tick As New Timer With {.Interval = 50}
        AddHandler tick.Tick, Sub()
                                  Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) TypeOf o Is T AndAlso o.Modal AndAlso o.Visible)
                                  If d Is Nothing Then Return
                                  tick.Stop()
                                  Try
                                      act(CType(d, T))
                                  Catch ex As Exception
                                      failure = ex
                                      d.Close()
                                  End Try
                              End Sub
        tick.Start()
        open()
        tick.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

End Module
