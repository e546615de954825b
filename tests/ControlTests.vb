Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports ZXing

''' <summary>The demo's menus and toolbars, and the control's calls and events for other programs.</summary>
Public Class ControlTests

    ''' <summary>
    ''' The demo's handler through its own SaveFileDialog, accepted with the filter chosen; the file
    ''' opens again and reads back. Mono's libgdiplus has no WMF or EMF encoder and writes PNG data
    ''' under those two filters.
    ''' </summary>
    <Theory>
    <InlineData(1, "Jpeg")>
    <InlineData(2, "Bmp")>
    <InlineData(3, "Gif")>
    <InlineData(4, "Png")>
    <InlineData(5, "Png")>
    <InlineData(6, "Png")>
    <InlineData(7, "Tiff")>
    Public Sub SaveToDiskWritesAFileInTheChosenFiltersFormat(ByVal filterIndex As Integer, ByVal format As String)
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Using f As frmDemo = Demo(Barcode.BarcodeTypeEnum.QRCode, "0123456789")
            f.SaveFileDialog1.FileName = Path.Combine(dir, "symbol")
            f.SaveFileDialog1.FilterIndex = filterIndex
            OnModal(Of Form)(AddressOf f.mm_File_SaveToDisk.PerformClick, Sub(d) d.AcceptButton.PerformClick())
            Using img As Image = Image.FromFile(Directory.GetFiles(dir).Single())
                Assert.Equal(format, New ImageFormatConverter().ConvertToString(img.RawFormat))
                Assert.Equal("0123456789", Decode(img, BarcodeFormat.QR_CODE).Text)
            End Using
        End Using
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>Mono's clipboard takes the image and reports one, though its GetImage returns Nothing.</summary>
    <Fact>
    Public Sub CopyToClipboardPutsAnImageOnTheClipboard()
        Using f As frmDemo = ShowDemo()
            Clipboard.Clear()
            Assert.False(Clipboard.ContainsImage())
            f.mm_File_CopyToClipboard.PerformClick()
            Assert.True(Clipboard.ContainsImage())
            Clipboard.Clear()
            f.MstBarcode1.CopyToClipboard()
            Assert.True(Clipboard.ContainsImage())
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheDemo()
        Dim f As frmDemo = ShowDemo()
        f.mm_File_Exit.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    ''' <summary>
    ''' Each rotation item turns the symbol clockwise by its quarter turns; ZXing reports the
    ''' clockwise turn that sets it upright again.
    ''' </summary>
    <Theory>
    <InlineData(0, 0)>
    <InlineData(1, 270)>
    <InlineData(2, 180)>
    <InlineData(3, 90)>
    Public Sub RotationItemsTurnTheSymbol(ByVal item As Integer, ByVal angle As Integer)
        Using f As frmDemo = Demo(Barcode.BarcodeTypeEnum.Code39, "ABC123")
            f.MstBarcode1.Size = New Size(920, 920)
            f.bt_Rotate.DropDownItems(item).PerformClick()
            Assert.Equal(item, CInt(f.MstBarcode1.Rotate))
            Using img As Image = f.MstBarcode1.Image
                Dim r As Result = Decode(img, BarcodeFormat.CODE_39)
                Assert.Equal("ABC123", r.Text)
                Assert.Equal(angle, CInt(If(r.ResultMetadata.ContainsKey(ResultMetadataType.ORIENTATION), r.ResultMetadata(ResultMetadataType.ORIENTATION), 0)))
            End Using
        End Using
    End Sub

    ''' <summary>The eight alignment items give eight drawings; Top puts the text above the bars.</summary>
    <Fact>
    Public Sub TextAlignItemsMoveTheText()
        Using f As frmDemo = Demo(Barcode.BarcodeTypeEnum.Code39, "ABC123")
            Dim seen As New HashSet(Of String)
            For i As Integer = 0 To 7
                f.bt_TextAlign.DropDownItems(i).PerformClick()
                Assert.Equal(i, CInt(f.MstBarcode1.BarcodeTextAlign))
                seen.Add(Pixels(f.MstBarcode1.Image))
                ' The bars start at the top margin, or below a text line on top.
                Using img As Bitmap = CType(f.MstBarcode1.Image, Bitmap)
                    Dim barsTop As Integer = Enumerable.Range(0, img.Height).First(Function(y) Enumerable.Range(0, img.Width).Count(Function(x) img.GetPixel(x, y).GetBrightness() < 0.5) > img.Width \ 4)
                    Assert.Equal(i < 4, barsTop > f.MstBarcode1.MarginTop + 5)
                End Using
            Next
            Assert.Equal(8, seen.Count)
        End Using
    End Sub

    ''' <summary>Each toggle button changes the drawing, and a second click gives the first back.</summary>
    <Theory>
    <InlineData("bt_ShowText", Barcode.BarcodeTypeEnum.Code128, "Abc123")>
    <InlineData("bt_ShowIndicator", Barcode.BarcodeTypeEnum.Ean13, "590123412345")>
    <InlineData("bt_ShowStartStopChar", Barcode.BarcodeTypeEnum.Code39, "ABC123")>
    Public Sub ToggleButtonsChangeTheDrawingAndBack(ByVal button As String, ByVal type As Barcode.BarcodeTypeEnum, ByVal text As String)
        Using f As frmDemo = Demo(type, text)
            Dim before As String = Pixels(f.MstBarcode1.Image)
            f.ToolBar.Items(button).PerformClick()
            Assert.NotEqual(before, Pixels(f.MstBarcode1.Image))
            f.ToolBar.Items(button).PerformClick()
            Assert.Equal(before, Pixels(f.MstBarcode1.Image))
        End Using
    End Sub

    ''' <summary>The CheckSum button adds the mod 43 check character to the bars.</summary>
    <Fact>
    Public Sub CheckSumButtonAddsTheCheckCharacter()
        Using f As frmDemo = Demo(Barcode.BarcodeTypeEnum.Code39, "ABC123")
            f.bt_CheckSum.PerformClick()
            Assert.True(f.MstBarcode1.CheckSum)
            Assert.Equal("ABC123$", ReadBack(f.MstBarcode1, BarcodeFormat.CODE_39))
        End Using
    End Sub

    ''' <summary>The colour buttons: the colour the dialog holds when OK is pressed paints the symbol.</summary>
    <Fact>
    Public Sub ColourButtonsPaintTheSymbol()
        Using f As frmDemo = Demo(Barcode.BarcodeTypeEnum.Code39, "ABC123")
            For Each pick As KeyValuePair(Of ToolStripButton, Color) In {New KeyValuePair(Of ToolStripButton, Color)(f.bt_BackColor, Color.Yellow), New KeyValuePair(Of ToolStripButton, Color)(f.bt_ForeColor, Color.Blue)}
                OnModal(Of Form)(AddressOf pick.Key.PerformClick,
                    Sub(d)
                        f.ColorDialog1.Color = pick.Value
                        d.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                    End Sub)
            Next
            Assert.Equal(Color.Yellow.ToArgb(), f.MstBarcode1.BackColor.ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), f.MstBarcode1.ForeColor.ToArgb())
            Using img As Bitmap = CType(f.MstBarcode1.Image, Bitmap)
                Assert.Equal(Color.Yellow.ToArgb(), img.GetPixel(img.Width - 1, img.Height - 1).ToArgb())
                Assert.Contains(Enumerable.Range(0, img.Width).Select(Function(x) img.GetPixel(x, 100).ToArgb()), Function(c) c = Color.Blue.ToArgb())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The font toolbar: name, size, bold and italic each change the drawing; the style is rebuilt
    ''' from both buttons, so clearing bold keeps italic.
    ''' </summary>
    <Fact>
    Public Sub FontToolbarChangesTheText()
        Using f As frmDemo = Demo(Barcode.BarcodeTypeEnum.Code39, "ABC123")
            Dim seen As New HashSet(Of String) From {Pixels(f.MstBarcode1.Image)}
            Dim other As Object = f.cboFontName.Items.Cast(Of Object).First(Function(n) CStr(n) <> f.MstBarcode1.Font.Name)
            Dim steps As Action() = {
                Sub() f.cboFontName.SelectedItem = other,
                Sub() f.cboFontSize.Text = "20",
                Sub() f.bt_FontBold.PerformClick(),
                Sub() f.bt_FontItalic.PerformClick(),
                Sub() f.bt_FontBold.PerformClick()}
            For Each s As Action In steps
                s()
                Assert.True(seen.Add(Pixels(f.MstBarcode1.Image)))
            Next
            ' A size that is no number leaves the font alone.
            f.cboFontSize.Text = "2x"
            Assert.Equal(CStr(other), f.MstBarcode1.Font.Name)
            Assert.Equal(20.0F, f.MstBarcode1.Font.Size)
            Assert.Equal(FontStyle.Italic, f.MstBarcode1.Font.Style)
        End Using
    End Sub

    ''' <summary>PaintAt draws on another Graphics at a zoom; Save writes a file that reads back.</summary>
    <Fact>
    Public Sub PaintAtZoomsAndSaveWritesTheSymbol()
        Using bc As New Barcode()
            bc.ScaleMode = Barcode.ScaleModeEnum.Pixels
            bc.BarcodeType = Barcode.BarcodeTypeEnum.QRCode
            bc.BarcodeText = "zoom"
            bc.BarcodeWidth = 400
            bc.BarcodeHeight = 400
            bc.Size = New Size(420, 420)
            ' The span between the finder centres at a zoom; whole-pixel modules round it.
            Dim span As Func(Of Integer, Single) =
                Function(zoom)
                    Using bmp As New Bitmap(500, 500)
                        Using g As Graphics = Graphics.FromImage(bmp)
                            g.Clear(Color.White)
                            bc.PaintAt(g, 10, 20, zoom)
                        End Using
                        Dim r As Result = Decode(bmp, BarcodeFormat.QR_CODE)
                        Assert.Equal("zoom", r.Text)
                        Return r.ResultPoints.Max(Function(p) p.X) - r.ResultPoints.Min(Function(p) p.X)
                    End Using
                End Function
            Assert.InRange(span(100) / span(50), 1.8, 2.3)
            Dim file As String = Path.GetTempFileName()
            bc.Save(file, ImageFormat.Png)
            Using img As Image = Image.FromFile(file)
                Assert.Equal("zoom", Decode(img, BarcodeFormat.QR_CODE).Text)
            End Using
            IO.File.Delete(file)
        End Using
    End Sub

    ''' <summary>Mouse messages, as a click and a double click deliver them, reach a caller's handlers.</summary>
    <Fact>
    Public Sub ClicksAndMouseEventsReachTheCallersHandlers()
        Using f As frmDemo = ShowDemo()
            Dim bc As Barcode = f.MstBarcode1
            Dim log As New List(Of String)
            AddHandler bc.Click, Sub(s, e) log.Add("Click")
            AddHandler bc.DblClick, Sub(s, e) log.Add("DblClick")
            AddHandler bc.MouseDown, Sub(s, e) log.Add("Down " & e.X & "," & e.Y)
            AddHandler bc.MouseMove, Sub(s, e) log.Add("Move " & e.X & "," & e.Y)
            AddHandler bc.MouseUp, Sub(s, e) log.Add("Up " & e.X & "," & e.Y)
            For Each m As Integer() In {({&H200, 0}), ({&H201, 1}), ({&H202, 0}), ({&H203, 1}), ({&H202, 0})}
                Dim msg As Message = Message.Create(bc.Handle, m(0), New IntPtr(m(1)), New IntPtr((40 << 16) Or 30))
                GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bc, New Object() {msg})
            Next
            Assert.Equal({"Move 30,40", "Down 30,40", "Click", "Up 30,40", "Down 30,40", "DblClick", "Up 30,40"}, log)
        End Using
    End Sub

    ''' <summary>Disposing one control leaves the tables that every Barcode shares to the others.</summary>
    <Fact>
    Public Sub DisposingOneControlLeavesAnotherDrawing()
        Using live As New Barcode()
            live.BarcodeType = Barcode.BarcodeTypeEnum.Code39
            live.BarcodeText = "ABC123"
            Dim before As String = Pixels(live.Image)
            Using f As New Form()
                f.Controls.Add(New Barcode())
                f.Show()
            End Using
            Assert.Equal(before, Pixels(live.Image))
        End Using
    End Sub

End Class
