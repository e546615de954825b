''' <summary>
''' The control used from code: a Barcode made with New, on no form, set from the two inputs and
''' drawn with PaintAt. Save and Copy to Clipboard call the control's own Save and
''' CopyToClipboard.
''' </summary>
Friend Class frmDllSample

    Private m_Barcode As New Barcode

    ''' <summary>The image formats of cboFormat, in the order of its list.</summary>
    Private m_Formats() As Imaging.ImageFormat = {Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Gif, Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Png, Imaging.ImageFormat.Tiff}

    ''' <summary>
    ''' Lists the types by the names of BarcodeTypeEnum, in its order, and starts the inputs at the
    ''' new control's type and text.
    ''' </summary>
    Private Sub frmDllSample_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboBarcodeType.Items.AddRange([Enum].GetNames(GetType(Barcode.BarcodeTypeEnum)))
        cboBarcodeType.SelectedIndex = m_Barcode.BarcodeType
        txtBarcodeText.Text = m_Barcode.BarcodeText
        cboFormat.Text = "Png"
    End Sub

    Private Sub cboBarcodeType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBarcodeType.SelectedIndexChanged
        m_Barcode.BarcodeType = cboBarcodeType.SelectedIndex
        picBarcode.Invalidate()
    End Sub

    Private Sub txtBarcodeText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarcodeText.TextChanged
        m_Barcode.BarcodeText = txtBarcodeText.Text
        picBarcode.Invalidate()
    End Sub

    ''' <summary>The control draws itself on the picture box at its own margins and size.</summary>
    Private Sub picBarcode_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picBarcode.Paint
        m_Barcode.PaintAt(e.Graphics, -1, -1, 100)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        m_Barcode.Save(txtFileName.Text, m_Formats(cboFormat.SelectedIndex))
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        m_Barcode.CopyToClipboard()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
