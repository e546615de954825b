' Mirrors the barcode control's settings into the toolbars, combo boxes and text boxes, then
' pushes every later change in a widget back to the control. Load fills the type, font-name and
' font-size lists, copies the control's current values into the widgets, and ends by refreshing
' the status bar. Assigning a widget's text or index can raise that widget's change handler, so
' during load the control may receive its own values back. The six font handlers rebuild a whole
' Font from three widgets (the name box, the size box and the bold and italic buttons) each time,
' so any of them can change the font on its own.
Imports Barcode

Friend Class frmDemo
    ''' <summary>
    ''' Reads the control's outer size and its barcode size and shows them as "W x H". For example,
    ''' a 300 by 120 canvas becomes "Canvas Size: 300 x 120". The items are looked up by the keys
    ''' "sb_Canvas" and "sb_Barcode", so renaming either status item breaks this lookup.
    ''' </summary>
    Private Sub ResetStatusBar()
        Dim str As String

        str = "Canvas Size: " & MstBarcode1.Width & " x " & MstBarcode1.Height
        Me.StatusBar.Items("sb_Canvas").Text = str

        str = "Barcode Size: " & MstBarcode1.BarcodeWidth & " x " & MstBarcode1.BarcodeHeight
        Me.StatusBar.Items("sb_Barcode").Text = str
    End Sub

    Private Sub frmDemo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These entries are matched by position, not by name. Some labels such as "EAN-128" and
        ' "PDF 417" are not identifier spellings, so insert new types only at the position of
        ' their BarcodeTypeEnum value.
        cboBarcodeType.Items.Add("Ean13")
        cboBarcodeType.Items.Add("Ean8")
        cboBarcodeType.Items.Add("Code39")
        cboBarcodeType.Items.Add("Code39Extended")
        cboBarcodeType.Items.Add("Code93")
        cboBarcodeType.Items.Add("Code93Extended")
        cboBarcodeType.Items.Add("Codabar")
        cboBarcodeType.Items.Add("Code128")
        cboBarcodeType.Items.Add("Code128A")
        cboBarcodeType.Items.Add("Code128B")
        cboBarcodeType.Items.Add("Code128C")
        cboBarcodeType.Items.Add("Code11")
        cboBarcodeType.Items.Add("UPCA")
        cboBarcodeType.Items.Add("UPCE")
        cboBarcodeType.Items.Add("Standard2of5")
        cboBarcodeType.Items.Add("Interleaved2of5")
        cboBarcodeType.Items.Add("EAN-128")
        cboBarcodeType.Items.Add("UCC-128")
        cboBarcodeType.Items.Add("PDF 417")
        cboBarcodeType.Items.Add("QRCode")
        cboBarcodeType.Items.Add("Aztec")
        cboBarcodeType.Items.Add("DataMatrix")

        ' The font list holds the family names installed on this machine. The box still accepts
        ' typed names, which is why the font handlers check its text rather than its selection.
        Dim fName As FontFamily()
        Dim ifc As New System.Drawing.Text.InstalledFontCollection
        fName = ifc.Families

        Dim i As Integer
        For i = 0 To fName.Length - 1
            cboFontName.Items.Add(fName(i).Name)
        Next

        ' Sizes 5 through 72 are stored as strings. The handlers parse the box's text, so a typed
        ' value such as 7.5 is also accepted.
        For i = 5 To 72
            cboFontSize.Items.Add(CStr(i))
        Next

        txtBarcodeText.Text = MstBarcode1.BarcodeText
        ' This takes the enum value of BarcodeType as a list position. A value past the last of
        ' the 22 entries makes ComboBox throw ArgumentOutOfRangeException.
        cboBarcodeType.SelectedIndex = MstBarcode1.BarcodeType

        ' Values 0 to 3 map to the none, 90, 180 and 270 degree buttons, matching the RotateEnum
        ' members that those buttons' handlers assign. Any other value matches no Case and leaves
        ' the dropdown's designed image in place.
        Select Case MstBarcode1.Rotate
            Case 0
                bt_Rotate.Image = bt_None.Image
            Case 1
                bt_Rotate.Image = bt_Degree90.Image
            Case 2
                bt_Rotate.Image = bt_Degree180.Image
            Case 3
                bt_Rotate.Image = bt_Degree270.Image
        End Select

        bt_CheckSum.Checked = MstBarcode1.CheckSum
        bt_ShowText.Checked = MstBarcode1.ShowText

        ' Values 0 to 3 are the top row and 4 to 7 are the bottom row. The "Expand" buttons stand
        ' for the Justify members, as their click handlers show.
        Select Case MstBarcode1.BarcodeTextAlign
            Case 0
                bt_TextAlign.Image = bt_TopLeft.Image
            Case 1
                bt_TextAlign.Image = bt_TopCenter.Image
            Case 2
                bt_TextAlign.Image = bt_TopRight.Image
            Case 3
                bt_TextAlign.Image = bt_TopExpand.Image
            Case 4
                bt_TextAlign.Image = bt_BottomLeft.Image
            Case 5
                bt_TextAlign.Image = bt_BottomCenter.Image
            Case 6
                bt_TextAlign.Image = bt_BottomRight.Image
            Case 7
                bt_TextAlign.Image = bt_BottomExpand.Image
        End Select

        ' The style buttons are set first: the name and size boxes rebuild the font from them.
        bt_FontBold.Checked = MstBarcode1.FontBold
        bt_FontItalic.Checked = MstBarcode1.FontItalic
        cboFontName.Text = MstBarcode1.FontName
        cboFontSize.Text = MstBarcode1.FontSize
        ' The supplement type is shown here by its enum name but written back by SelectedIndex.
        ' This only round-trips if the box's items are in enum order.
        cboSupplementType.Text = MstBarcode1.SupplementType.ToString
        txtSupplement.Text = MstBarcode1.SupplementText
        ' The gaps go in as text. The TextChanged handlers turn them back into numbers with Val.
        txtLeftGap.Text = MstBarcode1.SupplementLeftGap
        txtTopGap.Text = MstBarcode1.SupplementTopGap

        ResetStatusBar()
    End Sub

    ''' <summary>
    ''' picFrame fills the full client width between the bottom of the font toolbar and the top of
    ''' the status bar. For example, with the toolbar at top 25 and 25 high and the status bar at
    ''' top 400, the frame spans 50 to 400 (height 350). The barcode is then moved to (5, 55). Only
    ''' its position changes, not its size.
    ''' </summary>
    Private Sub frmDemo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.picFrame.Left = 0
        Me.picFrame.Top = ToolBarFont.Top + Me.ToolBarFont.Height
        Me.picFrame.Width = Me.ClientRectangle.Width
        Me.picFrame.Height = Me.StatusBar.Top - Me.picFrame.Top

        MstBarcode1.Left = Me.picFrame.Left + 5
        MstBarcode1.Top = Me.picFrame.Top + 5

    End Sub


    ''' <summary>
    ''' The text is re-sent on every keystroke, so the control redraws with each partial value.
    ''' </summary>
    Private Sub txtBarcodeText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarcodeText.TextChanged
        MstBarcode1.BarcodeText = txtBarcodeText.Text
    End Sub

    ''' <summary>
    ''' The same guard and font build appear in all six font handlers, so change them together. The
    ''' style starts as Regular and gains flags by Or. With both buttons checked it becomes Bold Or
    ''' Italic (1 Or 2 = 3). Single.TryParse and Convert.ToSingle both use the current culture, so a
    ''' size the guard accepts also converts.
    ''' </summary>
    Private Sub cboFontSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontSize.SelectedIndexChanged
        ' AndAlso stops Convert.ToSingle from running on an empty size or one that is no number.
        ' The size must be above zero because Font rejects a size of zero or less.
        If cboFontName.Text.Length > 0 AndAlso Single.TryParse(cboFontSize.Text, Nothing) AndAlso Convert.ToSingle(cboFontSize.Text) > 0 Then
            Dim s As FontStyle
            s = FontStyle.Regular
            If bt_FontBold.Checked Then s = s Or FontStyle.Bold
            If bt_FontItalic.Checked Then s = s Or FontStyle.Italic
            MstBarcode1.Font = New Font(cboFontName.Text, Convert.ToSingle(cboFontSize.Text), s)
        End If
    End Sub

    ''' <summary>
    ''' This handler covers sizes typed into the box. Picking from the list can raise both this
    ''' event and SelectedIndexChanged, so the same font may be built twice.
    ''' </summary>
    Private Sub cboFontSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontSize.TextChanged
        If cboFontName.Text.Length > 0 AndAlso Single.TryParse(cboFontSize.Text, Nothing) AndAlso Convert.ToSingle(cboFontSize.Text) > 0 Then
            Dim s As FontStyle
            s = FontStyle.Regular
            If bt_FontBold.Checked Then s = s Or FontStyle.Bold
            If bt_FontItalic.Checked Then s = s Or FontStyle.Italic
            MstBarcode1.Font = New Font(cboFontName.Text, Convert.ToSingle(cboFontSize.Text), s)
        End If
    End Sub

    ''' <summary>
    ''' A name chosen from the list rebuilds the font with the current size and style.
    ''' </summary>
    Private Sub cboFontName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontName.SelectedIndexChanged
        If cboFontName.Text.Length > 0 AndAlso Single.TryParse(cboFontSize.Text, Nothing) AndAlso Convert.ToSingle(cboFontSize.Text) > 0 Then
            Dim s As FontStyle
            s = FontStyle.Regular
            If bt_FontBold.Checked Then s = s Or FontStyle.Bold
            If bt_FontItalic.Checked Then s = s Or FontStyle.Italic
            MstBarcode1.Font = New Font(cboFontName.Text, Convert.ToSingle(cboFontSize.Text), s)
        End If
    End Sub

    ''' <summary>
    ''' A typed name is sent while it is still partial, as long as the size is valid.
    ''' </summary>
    Private Sub cboFontName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontName.TextChanged
        If cboFontName.Text.Length > 0 AndAlso Single.TryParse(cboFontSize.Text, Nothing) AndAlso Convert.ToSingle(cboFontSize.Text) > 0 Then
            Dim s As FontStyle
            s = FontStyle.Regular
            If bt_FontBold.Checked Then s = s Or FontStyle.Bold
            If bt_FontItalic.Checked Then s = s Or FontStyle.Italic
            MstBarcode1.Font = New Font(cboFontName.Text, Convert.ToSingle(cboFontSize.Text), s)
        End If
    End Sub

    ''' <summary>
    ''' The type is taken from the list position, and the current text is then sent again after the
    ''' type is set.
    ''' </summary>
    Private Sub cboBarcodeType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBarcodeType.SelectedIndexChanged
        MstBarcode1.BarcodeType = cboBarcodeType.SelectedIndex
        MstBarcode1.BarcodeText = txtBarcodeText.Text
    End Sub

    ''' <summary>
    ''' Text typed into the type box that matches no entry leaves SelectedIndex at -1, and that
    ''' value is what gets assigned.
    ''' </summary>
    Private Sub cboBarcodeType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBarcodeType.TextChanged
        MstBarcode1.BarcodeType = cboBarcodeType.SelectedIndex
        MstBarcode1.BarcodeText = txtBarcodeText.Text
    End Sub

    ''' <summary>
    ''' This reads the button's Checked state at the time of the click and rebuilds the font with
    ''' it, keeping italic as it is.
    ''' </summary>
    Private Sub bt_FontBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_FontBold.Click
        If cboFontName.Text.Length > 0 AndAlso Single.TryParse(cboFontSize.Text, Nothing) AndAlso Convert.ToSingle(cboFontSize.Text) > 0 Then
            Dim s As FontStyle
            s = FontStyle.Regular
            If bt_FontBold.Checked Then s = s Or FontStyle.Bold
            If bt_FontItalic.Checked Then s = s Or FontStyle.Italic
            MstBarcode1.Font = New Font(cboFontName.Text, Convert.ToSingle(cboFontSize.Text), s)
        End If
    End Sub

    ''' <summary>
    ''' Same as the bold handler, with the italic flag taken from this button's state.
    ''' </summary>
    Private Sub bt_FontItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_FontItalic.Click
        If cboFontName.Text.Length > 0 AndAlso Single.TryParse(cboFontSize.Text, Nothing) AndAlso Convert.ToSingle(cboFontSize.Text) > 0 Then
            Dim s As FontStyle
            s = FontStyle.Regular
            If bt_FontBold.Checked Then s = s Or FontStyle.Bold
            If bt_FontItalic.Checked Then s = s Or FontStyle.Italic
            MstBarcode1.Font = New Font(cboFontName.Text, Convert.ToSingle(cboFontSize.Text), s)
        End If
    End Sub

    ''' <summary>
    ''' These toggle handlers copy each button's Checked state directly into the matching control
    ''' property.
    ''' </summary>
    Private Sub bt_CheckSum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_CheckSum.Click
        MstBarcode1.CheckSum = Me.bt_CheckSum.Checked
    End Sub

    Private Sub bt_ShowText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ShowText.Click
        MstBarcode1.ShowText = Me.bt_ShowText.Checked
    End Sub

    Private Sub bt_ShowIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ShowIndicator.Click
        MstBarcode1.ShowIndicator = Me.bt_ShowIndicator.Checked
    End Sub

    Private Sub bt_ShowStartStopChar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ShowStartStopChar.Click
        MstBarcode1.ShowStartStopChar = Me.bt_ShowStartStopChar.Checked
    End Sub

    ''' <summary>
    ''' Each alignment button sets the property and copies its icon onto the bt_TextAlign dropdown,
    ''' so the dropdown shows the current choice. Load uses the same image mapping.
    ''' </summary>
    Private Sub bt_TopLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TopLeft.Click
        MstBarcode1.BarcodeTextAlign = BarcodeTextAlignEnum.TopLeft
        bt_TextAlign.Image = bt_TopLeft.Image
    End Sub

    Private Sub bt_TopCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TopCenter.Click
        MstBarcode1.BarcodeTextAlign = BarcodeTextAlignEnum.TopCenter
        bt_TextAlign.Image = bt_TopCenter.Image
    End Sub

    Private Sub bt_TopRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TopRight.Click
        MstBarcode1.BarcodeTextAlign = BarcodeTextAlignEnum.TopRight
        bt_TextAlign.Image = bt_TopRight.Image
    End Sub

    Private Sub bt_TopExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_TopExpand.Click
        MstBarcode1.BarcodeTextAlign = BarcodeTextAlignEnum.TopJustify
        bt_TextAlign.Image = bt_TopExpand.Image
    End Sub

    Private Sub bt_BottomLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_BottomLeft.Click
        MstBarcode1.BarcodeTextAlign = BarcodeTextAlignEnum.BottomLeft
        bt_TextAlign.Image = bt_BottomLeft.Image
    End Sub

    Private Sub bt_BottomCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_BottomCenter.Click
        MstBarcode1.BarcodeTextAlign = BarcodeTextAlignEnum.BottomCenter
        bt_TextAlign.Image = bt_BottomCenter.Image
    End Sub

    Private Sub bt_BottomRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_BottomRight.Click
        MstBarcode1.BarcodeTextAlign = BarcodeTextAlignEnum.BottomRight
        bt_TextAlign.Image = bt_BottomRight.Image
    End Sub

    Private Sub bt_BottomExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_BottomExpand.Click
        MstBarcode1.BarcodeTextAlign = BarcodeTextAlignEnum.BottomJustify
        bt_TextAlign.Image = bt_BottomExpand.Image
    End Sub

    ''' <summary>
    ''' The rotation buttons follow the same pattern: set the RotateEnum value, then show that
    ''' button's icon on bt_Rotate.
    ''' </summary>
    Private Sub bt_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_None.Click
        MstBarcode1.Rotate = RotateEnum.None
        bt_Rotate.Image = bt_None.Image
    End Sub

    Private Sub bt_Degree90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Degree90.Click
        MstBarcode1.Rotate = RotateEnum.Degree90
        bt_Rotate.Image = bt_Degree90.Image
    End Sub

    Private Sub bt_Degree180_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Degree180.Click
        MstBarcode1.Rotate = RotateEnum.Degree180
        bt_Rotate.Image = bt_Degree180.Image
    End Sub

    Private Sub bt_Degree270_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Degree270.Click
        MstBarcode1.Rotate = RotateEnum.Degree270
        bt_Rotate.Image = bt_Degree270.Image
    End Sub

    ''' <summary>
    ''' The dialog result is ignored. Because the dialog is preloaded with the current color, Cancel
    ''' returns that same color and the control keeps its old value.
    ''' </summary>
    Private Sub bt_BackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_BackColor.Click
        Me.ColorDialog1.Color = MstBarcode1.BackColor
        Me.ColorDialog1.ShowDialog()
        MstBarcode1.BackColor = Me.ColorDialog1.Color
    End Sub

    ''' <summary>
    ''' The fore color uses the same preload-then-read pattern as the back color.
    ''' </summary>
    Private Sub bt_ForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ForeColor.Click
        Me.ColorDialog1.Color = MstBarcode1.ForeColor
        Me.ColorDialog1.ShowDialog()
        MstBarcode1.ForeColor = Me.ColorDialog1.Color
    End Sub

    ''' <summary>
    ''' The status bar is refreshed after the modal dialog closes, so it shows any size set there.
    ''' </summary>
    Private Sub bt_Layout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Layout.Click
        frmLayout.ShowDialog()
        ResetStatusBar()
    End Sub

    Private Sub mm_File_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm_File_Print.Click
        frmPrint.ShowDialog()
    End Sub

    Private Sub mm_File_CopyToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm_File_CopyToClipboard.Click
        ' This copies the control's current Image, as last drawn, to the clipboard.
        Clipboard.SetImage(MstBarcode1.Image)
    End Sub

    ''' <summary>
    ''' FilterIndex is 1-based and follows the order of the pairs in Filter. Choosing "PNG Image"
    ''' gives 4, which saves as Png. Adding a format means adding a filter pair and a Case at the
    ''' same position. The extension the user types does not choose the format.
    ''' </summary>
    Private Sub mm_File_SaveToDisk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm_File_SaveToDisk.Click
        Me.SaveFileDialog1.Filter = "JPEG Image(*.jpg)|*.jpg|Bitmap Image(*.bmp)|*.bmp|Gif Image(*.gif)|*.gif|PNG Image(*.png)|*.png|WMF Image(*.wmf)|*.wmf|EMF Image(*.emf)|*.emf|TIFF Image(*.tif)|*.tif"
        Me.SaveFileDialog1.Title = "Save to Disk"
        ' The file is saved only when the dialog returns OK with a non-empty name.
        If Me.SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso Me.SaveFileDialog1.FileName <> "" Then
            Select Case Me.SaveFileDialog1.FilterIndex
                Case 1
                    MstBarcode1.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case 2
                    MstBarcode1.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                Case 3
                    MstBarcode1.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                Case 4
                    MstBarcode1.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
                Case 5
                    MstBarcode1.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Wmf)
                Case 6
                    MstBarcode1.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Emf)
                Case 7
                    MstBarcode1.Image.Save(Me.SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
            End Select
        End If
    End Sub

    Private Sub mm_File_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm_File_Exit.Click
        Me.Close()
    End Sub

    Private Sub mm_Help_HelpOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm_Help_HelpOnline.Click
        ' Process.Start with a web address hands it to the shell, which opens it in the default
        ' browser.
        System.Diagnostics.Process.Start("http://www.vendor.example/help/mstbarcode/index.htm")
    End Sub

    Private Sub mm_Help_CheckUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm_Help_CheckUpdates.Click
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub

    Private Sub mm_Help_PurchaseNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm_Help_PurchaseNow.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/purchase.html")
    End Sub

    Private Sub mm_Help_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mm_Help_About.Click
        MstBarcode1.AboutBox()
    End Sub

    ''' <summary>
    ''' This writes the list position as the enum value, which relies on the item order noted in
    ''' Load.
    ''' </summary>
    Private Sub cboSupplementType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSupplementType.SelectedIndexChanged
        MstBarcode1.SupplementType = cboSupplementType.SelectedIndex
    End Sub

    Private Sub txtSupplement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSupplement.TextChanged
        MstBarcode1.SupplementText = txtSupplement.Text

    End Sub

    ''' <summary>
    ''' Val reads only the leading number, so "12px" gives 12, and both "" and "abc" give 0.
    ''' </summary>
    Private Sub txtLeftGap_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLeftGap.TextChanged
        MstBarcode1.SupplementLeftGap = Val(txtLeftGap.Text)
    End Sub

    ''' <summary>
    ''' The top gap is parsed the same way as the left gap, with Val.
    ''' </summary>
    Private Sub txtTopGap_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTopGap.TextChanged
        MstBarcode1.SupplementTopGap = Val(txtTopGap.Text)
    End Sub

    ''' <summary>
    ''' The DLL sample form opens modally, so this form waits until it is closed.
    ''' </summary>
    Private Sub btnDllSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDllSample.Click
        frmDllSample.ShowDialog()
    End Sub
End Class
