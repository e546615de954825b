''' <summary>
''' Prints frmDemo's barcode on the chosen printer, at x and y (-1 takes the control's margins)
''' and at the zoom in percent.
''' </summary>
Friend Class frmPrint

    ''' <summary>Lists the installed printers, with the default printer chosen.</summary>
    Private Sub frmPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As String
        For Each s In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cboPrinter.Items.Add(s)
        Next
        cboPrinter.SelectedIndex = cboPrinter.Items.IndexOf(PrintDocument1.PrinterSettings.PrinterName)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintDocument1.PrinterSettings.PrinterName = cboPrinter.Text
        PrintDocument1.Print()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>One page: the control draws itself on the printer's surface.</summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        frmDemo.MstBarcode1.PaintAt(e.Graphics, Val(txtX.Text), Val(txtY.Text), Val(txtZoom.Text))
    End Sub
End Class
