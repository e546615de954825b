<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDllSample
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBarcodeType = New System.Windows.Forms.Label()
        Me.cboBarcodeType = New System.Windows.Forms.ComboBox()
        Me.lblBarcodeText = New System.Windows.Forms.Label()
        Me.txtBarcodeText = New System.Windows.Forms.TextBox()
        Me.picBarcode = New System.Windows.Forms.PictureBox()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.cboFormat = New System.Windows.Forms.ComboBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.picBarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBarcodeType
        '
        Me.lblBarcodeType.AutoSize = True
        Me.lblBarcodeType.Location = New System.Drawing.Point(12, 15)
        Me.lblBarcodeType.Name = "lblBarcodeType"
        Me.lblBarcodeType.Size = New System.Drawing.Size(74, 13)
        Me.lblBarcodeType.TabIndex = 0
        Me.lblBarcodeType.Text = "Barcode Type:"
        '
        'cboBarcodeType
        '
        Me.cboBarcodeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBarcodeType.FormattingEnabled = True
        Me.cboBarcodeType.Location = New System.Drawing.Point(100, 12)
        Me.cboBarcodeType.Name = "cboBarcodeType"
        Me.cboBarcodeType.Size = New System.Drawing.Size(150, 21)
        Me.cboBarcodeType.TabIndex = 1
        '
        'lblBarcodeText
        '
        Me.lblBarcodeText.AutoSize = True
        Me.lblBarcodeText.Location = New System.Drawing.Point(12, 42)
        Me.lblBarcodeText.Name = "lblBarcodeText"
        Me.lblBarcodeText.Size = New System.Drawing.Size(73, 13)
        Me.lblBarcodeText.TabIndex = 2
        Me.lblBarcodeText.Text = "Barcode Text:"
        '
        'txtBarcodeText
        '
        Me.txtBarcodeText.Location = New System.Drawing.Point(100, 39)
        Me.txtBarcodeText.Name = "txtBarcodeText"
        Me.txtBarcodeText.Size = New System.Drawing.Size(308, 20)
        Me.txtBarcodeText.TabIndex = 3
        '
        'picBarcode
        '
        Me.picBarcode.BackColor = System.Drawing.Color.White
        Me.picBarcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBarcode.Location = New System.Drawing.Point(12, 70)
        Me.picBarcode.Name = "picBarcode"
        Me.picBarcode.Size = New System.Drawing.Size(396, 170)
        Me.picBarcode.TabIndex = 4
        Me.picBarcode.TabStop = False
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(12, 255)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(57, 13)
        Me.lblFileName.TabIndex = 5
        Me.lblFileName.Text = "File Name:"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(100, 252)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(220, 20)
        Me.txtFileName.TabIndex = 6
        Me.txtFileName.Text = "barcode.png"
        '
        'cboFormat
        '
        Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormat.FormattingEnabled = True
        Me.cboFormat.Items.AddRange(New Object() {"Bmp", "Gif", "Jpeg", "Png", "Tiff"})
        Me.cboFormat.Location = New System.Drawing.Point(326, 252)
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(82, 21)
        Me.cboFormat.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 288)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(93, 288)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(110, 23)
        Me.btnCopy.TabIndex = 9
        Me.btnCopy.Text = "Copy to Clipboard"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(333, 288)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmDllSample
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(420, 323)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cboFormat)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.picBarcode)
        Me.Controls.Add(Me.txtBarcodeText)
        Me.Controls.Add(Me.lblBarcodeText)
        Me.Controls.Add(Me.cboBarcodeType)
        Me.Controls.Add(Me.lblBarcodeType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDllSample"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dll Sample"
        CType(Me.picBarcode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBarcodeType As System.Windows.Forms.Label
    Friend WithEvents cboBarcodeType As System.Windows.Forms.ComboBox
    Friend WithEvents lblBarcodeText As System.Windows.Forms.Label
    Friend WithEvents txtBarcodeText As System.Windows.Forms.TextBox
    Friend WithEvents picBarcode As System.Windows.Forms.PictureBox
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents cboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
