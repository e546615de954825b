''' <summary>
''' The layout of frmDemo's control: the canvas (the control's size), the units, the barcode's
''' size, the margins, the guard bars' extra length and the border. OK applies, Cancel changes
''' nothing.
''' </summary>
Friend Class frmLayout

    ''' <summary>
    ''' Fills the fields from the control each time the dialog opens. The default instance is only
    ''' hidden when it closes, so Load would run for the first opening alone.
    ''' </summary>
    Private Sub frmLayout_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        txtCanvasWidth.Text = frmDemo.MstBarcode1.Width
        txtCanvasHeight.Text = frmDemo.MstBarcode1.Height
        ' The list holds the names in the order of ScaleModeEnum and BorderStyleEnum.
        cboScaleMode.SelectedIndex = frmDemo.MstBarcode1.ScaleMode
        txtBarcodeWidth.Text = frmDemo.MstBarcode1.BarcodeWidth
        txtBarcodeHeight.Text = frmDemo.MstBarcode1.BarcodeHeight
        txtMarginLeft.Text = frmDemo.MstBarcode1.MarginLeft
        txtMarginTop.Text = frmDemo.MstBarcode1.MarginTop
        txtGuardHeight.Text = frmDemo.MstBarcode1.GuardHeight
        cboBorderStyle.SelectedIndex = frmDemo.MstBarcode1.BorderStyle
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Val reads only a leading number, as the demo's gap boxes do.
        frmDemo.MstBarcode1.Width = Val(txtCanvasWidth.Text)
        frmDemo.MstBarcode1.Height = Val(txtCanvasHeight.Text)
        frmDemo.MstBarcode1.ScaleMode = cboScaleMode.SelectedIndex
        frmDemo.MstBarcode1.BarcodeWidth = Val(txtBarcodeWidth.Text)
        frmDemo.MstBarcode1.BarcodeHeight = Val(txtBarcodeHeight.Text)
        frmDemo.MstBarcode1.MarginLeft = Val(txtMarginLeft.Text)
        frmDemo.MstBarcode1.MarginTop = Val(txtMarginTop.Text)
        frmDemo.MstBarcode1.GuardHeight = Val(txtGuardHeight.Text)
        frmDemo.MstBarcode1.BorderStyle = cboBorderStyle.SelectedIndex
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
