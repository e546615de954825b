Imports ZXing

''' <summary>
''' The demo's dialogs, driven through their own controls. They reach the control as frmDemo's
''' default instance, so the tests show that same instance.
''' </summary>
Public Class DialogTests

    ''' <summary>Shows the demo's default instance (My.Forms.frmDemo) so that its Load handler runs.</summary>
    Private Function DefaultDemo() As frmDemo
        ' My.MyProject.Forms is a non-public static property; its frmDemo property returns the
        ' default instance, creating it on first access, which is the same form that frmLayout and
        ' frmPrint reach as frmDemo.MstBarcode1.
        Dim forms As Object = GetType(frmDemo).Assembly.GetType("My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim f As frmDemo = CType(forms.GetType().GetProperty("frmDemo").GetValue(forms), frmDemo)
        f.Show()
        ' DoEvents lets Load and the messages queued by Show run before a test touches the form's
        ' controls.
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub LayoutAppliesOnOKAndTheStatusBarShowsTheNewSizes()
        Using f As frmDemo = DefaultDemo()
            ' The handler gets the open frmLayout and drives it through its own fields, so
            ' btnOK_Click's Val reading is what gets tested.
            OnModal(Of frmLayout)(AddressOf f.bt_Layout.PerformClick,
                Sub(d)
                    d.txtCanvasWidth.Text = "500"
                    d.txtCanvasHeight.Text = "220"
                    d.cboScaleMode.SelectedIndex = Barcode.ScaleModeEnum.Millimeters
                    d.txtBarcodeWidth.Text = "60"
                    d.txtBarcodeHeight.Text = "30"
                    d.txtMarginLeft.Text = "2"
                    ' Val always takes "." as the decimal point, so 3.5 and 1.5 keep their
                    ' fractions whatever the culture.
                    d.txtMarginTop.Text = "3.5"
                    d.txtGuardHeight.Text = "1.5"
                    d.cboBorderStyle.SelectedIndex = Barcode.BorderStyleEnum.FixedSingle
                    d.btnOK.PerformClick()
                End Sub)
            Dim bc As Barcode = f.MstBarcode1
            Assert.Equal(New Size(500, 220), bc.Size)
            Assert.Equal(Barcode.ScaleModeEnum.Millimeters, bc.ScaleMode)
            ' The expected array's type is inferred as Single, so 30 and 2 are widened to 30.0 and
            ' 2.0.
            Assert.Equal({60.0F, 30, 2, 3.5F, 1.5F}, {bc.BarcodeWidth, bc.BarcodeHeight, bc.MarginLeft, bc.MarginTop, bc.GuardHeight})
            Assert.Equal(Barcode.BorderStyleEnum.FixedSingle, bc.BorderStyle)
            Assert.Equal("Canvas Size: 500 x 220", f.StatusBar.Items("sb_Canvas").Text)
            ' The barcode size is shown as entered, 60 x 30, in the chosen millimetres, while the
            ' canvas shows the control's pixel size.
            Assert.Equal("Barcode Size: 60 x 30", f.StatusBar.Items("sb_Barcode").Text)
        End Using
    End Sub

    ''' <summary>The dialog is hidden, not disposed, so its fields must come from the control each time.</summary>
    <Fact>
    Public Sub LayoutCancelChangesNothingAndTheNextOpeningShowsTheControlsValues()
        Using f As frmDemo = DefaultDemo()
            OnModal(Of frmLayout)(AddressOf f.bt_Layout.PerformClick,
                Sub(d)
                    d.txtCanvasWidth.Text = "111"
                    d.txtBarcodeWidth.Text = "50"
                    d.cboBorderStyle.SelectedIndex = Barcode.BorderStyleEnum.FixedSingle
                    d.btnCancel.PerformClick()
                End Sub)
            ' 346, 200, None and 346 x 170 are the control's values from before the dialog opened;
            ' Cancel only closes, so 111, 50 and FixedSingle never reach it.
            Assert.Equal(346, f.MstBarcode1.Width)
            Assert.Equal(200, f.MstBarcode1.BarcodeWidth)
            Assert.Equal(Barcode.BorderStyleEnum.None, f.MstBarcode1.BorderStyle)
            Assert.Equal("Canvas Size: 346 x 170", f.StatusBar.Items("sb_Canvas").Text)
            ' The same hidden instance opens again; VisibleChanged refills its fields from the
            ' control, so the values typed before Cancel are gone.
            OnModal(Of frmLayout)(AddressOf f.bt_Layout.PerformClick,
                Sub(d)
                    Assert.Equal({"346", "200", "None"}, {d.txtCanvasWidth.Text, d.txtBarcodeWidth.Text, d.cboBorderStyle.Text})
                    d.btnCancel.PerformClick()
                End Sub)
        End Using
    End Sub

    ''' <summary>Needs the PDF queue of stubs/pdf-printer; cups-pdf writes the job to ~/PDF.</summary>
    <Fact>
    Public Sub PrintLandsAsAPdfThatShowsTheBarcodeAtTheGivenPlace()
        Dim dir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        IO.Directory.CreateDirectory(dir)
        ' The PDFs already present are remembered, so only a file written by this print job is
        ' picked.
        Dim before As New List(Of String)(IO.Directory.GetFiles(dir, "*.pdf"))
        Using f As frmDemo = DefaultDemo()
            Enlarge(f.MstBarcode1)
            OnModal(Of frmPrint)(AddressOf f.mm_File_Print.PerformClick,
                Sub(d)
                    d.cboPrinter.SelectedItem = "PDF"
                    d.txtX.Text = "100"
                    d.txtY.Text = "50"
                    d.txtZoom.Text = "50"
                    d.btnPrint.PerformClick()
                End Sub)
        End Using
        Dim png As String = IO.Path.Combine(IO.Path.GetTempPath(), "print-test")
        Dim pdf As String = Nothing
        ' The job reaches the folder only after Print returns, so this polls up to 300 times at
        ' 100 ms, about 30 seconds, and keeps retrying while pdftoppm fails on a file that is not
        ' yet readable.
        For i As Integer = 1 To 300
            pdf = IO.Directory.GetFiles(dir, "*.pdf").FirstOrDefault(Function(p) Not before.Contains(p))
            ' With -singlefile, pdftoppm appends ".png" to the given name, which is why the bitmap
            ' opens png & ".png"; -r 72 makes one pixel per point.
            If pdf IsNot Nothing AndAlso Run("pdftoppm", "-png -r 72 -singlefile """ & pdf & """ """ & png & """") = 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(pdf IsNot Nothing, "no PDF in " & dir)
        Using page As New Bitmap(png & ".png")
            Assert.Equal("0123456789", Decode(page, BarcodeFormat.QR_CODE).Text)
            ' At 72 dpi the page's pixels are points: x 100 and y 50 (in 1/100 inch) are 72 and 36.
            Dim left As Integer = Enumerable.Range(0, page.Width).First(Function(x) Enumerable.Range(0, page.Height).Any(Function(y) page.GetPixel(x, y).G < 100))
            ' The first column and the first row holding any pixel with green below 100 are taken
            ' as the symbol's left and top edges; the ranges allow a few pixels either side of 72
            ' and 36.
            Dim top As Integer = Enumerable.Range(0, page.Height).First(Function(y) Enumerable.Range(0, page.Width).Any(Function(x) page.GetPixel(x, y).G < 100))
            Assert.InRange(left, 70, 76)
            Assert.InRange(top, 34, 40)
        End Using
    End Sub

    Private Function Run(ByVal file As String, ByVal args As String) As Integer
        ' Standard error is redirected, so pdftoppm's messages stay out of the test output; only
        ' the exit code is used.
        Dim p As Process = Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardError = True})
        p.WaitForExit()
        Return p.ExitCode
    End Function

    <Fact>
    Public Sub DllSampleSavesAFileInTheChosenFormatThatReadsBackAsItsText()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "dll-sample-test.bmp")
        ' File.Delete does nothing when the file is missing; deleting first means the read below
        ' can only see what this run's Save wrote.
        IO.File.Delete(file)
        ' With text on the clipboard first, ContainsImage at the end is true only if btnCopy
        ' placed an image.
        Clipboard.SetText("no image")
        Using f As frmDemo = DefaultDemo()
            OnModal(Of frmDllSample)(AddressOf f.btnDllSample.PerformClick,
                Sub(d)
                    d.cboBarcodeType.SelectedIndex = Barcode.BarcodeTypeEnum.PDF417
                    d.txtBarcodeText.Text = "DLL 42"
                    d.txtFileName.Text = file
                    ' Choosing "Bmp" selects the index that m_Formats maps to ImageFormat.Bmp,
                    ' because the two lists share one order.
                    d.cboFormat.SelectedItem = "Bmp"
                    d.btnSave.PerformClick()
                    d.btnCopy.PerformClick()
                    d.btnClose.PerformClick()
                End Sub)
        End Using
        Using img As Image = Image.FromFile(file)
            ' The format is compared by Guid, so a file named .bmp but written in another format
            ' fails here.
            Assert.Equal(Imaging.ImageFormat.Bmp.Guid, img.RawFormat.Guid)
            Assert.Equal("DLL 42", Decode(img, BarcodeFormat.PDF_417).Text)
        End Using
        ' Mono's clipboard reports the image but hands none back, so only its presence is checked.
        Assert.True(Clipboard.ContainsImage())
    End Sub

    <Fact>
    Public Sub AboutShowsTheLibrarysFileVersionAndOKClosesIt()
        Dim version As String = FileVersionInfo.GetVersionInfo(GetType(Barcode).Assembly.Location).FileVersion
        Dim shown As String = Nothing
        Using f As frmDemo = DefaultDemo()
            OnModal(Of About)(AddressOf f.mm_Help_About.PerformClick,
                Sub(d)
                    shown = d.lblVer.Text
                    d.OK.PerformClick()
                End Sub)
        End Using
        ' A non-empty version is required, so the label cannot pass by showing "Version: " with
        ' nothing after it.
        Assert.False(String.IsNullOrEmpty(version))
        Assert.Equal("Version: " & version, shown)
    End Sub

End Class
