<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayout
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
        Me.lblCanvasWidth = New System.Windows.Forms.Label()
        Me.txtCanvasWidth = New System.Windows.Forms.TextBox()
        Me.lblCanvasHeight = New System.Windows.Forms.Label()
        Me.txtCanvasHeight = New System.Windows.Forms.TextBox()
        Me.lblScaleMode = New System.Windows.Forms.Label()
        Me.cboScaleMode = New System.Windows.Forms.ComboBox()
        Me.lblBarcodeWidth = New System.Windows.Forms.Label()
        Me.txtBarcodeWidth = New System.Windows.Forms.TextBox()
        Me.lblBarcodeHeight = New System.Windows.Forms.Label()
        Me.txtBarcodeHeight = New System.Windows.Forms.TextBox()
        Me.lblMarginLeft = New System.Windows.Forms.Label()
        Me.txtMarginLeft = New System.Windows.Forms.TextBox()
        Me.lblMarginTop = New System.Windows.Forms.Label()
        Me.txtMarginTop = New System.Windows.Forms.TextBox()
        Me.lblGuardHeight = New System.Windows.Forms.Label()
        Me.txtGuardHeight = New System.Windows.Forms.TextBox()
        Me.lblBorderStyle = New System.Windows.Forms.Label()
        Me.cboBorderStyle = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCanvasWidth
        '
        Me.lblCanvasWidth.AutoSize = True
        Me.lblCanvasWidth.Location = New System.Drawing.Point(12, 18)
        Me.lblCanvasWidth.Name = "lblCanvasWidth"
        Me.lblCanvasWidth.Size = New System.Drawing.Size(78, 13)
        Me.lblCanvasWidth.TabIndex = 0
        Me.lblCanvasWidth.Text = "Canvas Width:"
        '
        'txtCanvasWidth
        '
        Me.txtCanvasWidth.Location = New System.Drawing.Point(100, 15)
        Me.txtCanvasWidth.Name = "txtCanvasWidth"
        Me.txtCanvasWidth.Size = New System.Drawing.Size(70, 20)
        Me.txtCanvasWidth.TabIndex = 1
        '
        'lblCanvasHeight
        '
        Me.lblCanvasHeight.AutoSize = True
        Me.lblCanvasHeight.Location = New System.Drawing.Point(187, 18)
        Me.lblCanvasHeight.Name = "lblCanvasHeight"
        Me.lblCanvasHeight.Size = New System.Drawing.Size(84, 13)
        Me.lblCanvasHeight.TabIndex = 2
        Me.lblCanvasHeight.Text = "Canvas Height:"
        '
        'txtCanvasHeight
        '
        Me.txtCanvasHeight.Location = New System.Drawing.Point(275, 15)
        Me.txtCanvasHeight.Name = "txtCanvasHeight"
        Me.txtCanvasHeight.Size = New System.Drawing.Size(70, 20)
        Me.txtCanvasHeight.TabIndex = 3
        '
        'lblScaleMode
        '
        Me.lblScaleMode.AutoSize = True
        Me.lblScaleMode.Location = New System.Drawing.Point(12, 48)
        Me.lblScaleMode.Name = "lblScaleMode"
        Me.lblScaleMode.Size = New System.Drawing.Size(66, 13)
        Me.lblScaleMode.TabIndex = 4
        Me.lblScaleMode.Text = "Scale Mode:"
        '
        'cboScaleMode
        '
        Me.cboScaleMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScaleMode.FormattingEnabled = True
        Me.cboScaleMode.Items.AddRange(New Object() {"Inches", "Millimeters", "Centimeters", "Points", "Pixels"})
        Me.cboScaleMode.Location = New System.Drawing.Point(100, 45)
        Me.cboScaleMode.Name = "cboScaleMode"
        Me.cboScaleMode.Size = New System.Drawing.Size(85, 21)
        Me.cboScaleMode.TabIndex = 5
        '
        'lblBarcodeWidth
        '
        Me.lblBarcodeWidth.AutoSize = True
        Me.lblBarcodeWidth.Location = New System.Drawing.Point(12, 78)
        Me.lblBarcodeWidth.Name = "lblBarcodeWidth"
        Me.lblBarcodeWidth.Size = New System.Drawing.Size(84, 13)
        Me.lblBarcodeWidth.TabIndex = 6
        Me.lblBarcodeWidth.Text = "Barcode Width:"
        '
        'txtBarcodeWidth
        '
        Me.txtBarcodeWidth.Location = New System.Drawing.Point(100, 75)
        Me.txtBarcodeWidth.Name = "txtBarcodeWidth"
        Me.txtBarcodeWidth.Size = New System.Drawing.Size(70, 20)
        Me.txtBarcodeWidth.TabIndex = 7
        '
        'lblBarcodeHeight
        '
        Me.lblBarcodeHeight.AutoSize = True
        Me.lblBarcodeHeight.Location = New System.Drawing.Point(187, 78)
        Me.lblBarcodeHeight.Name = "lblBarcodeHeight"
        Me.lblBarcodeHeight.Size = New System.Drawing.Size(90, 13)
        Me.lblBarcodeHeight.TabIndex = 8
        Me.lblBarcodeHeight.Text = "Barcode Height:"
        '
        'txtBarcodeHeight
        '
        Me.txtBarcodeHeight.Location = New System.Drawing.Point(275, 75)
        Me.txtBarcodeHeight.Name = "txtBarcodeHeight"
        Me.txtBarcodeHeight.Size = New System.Drawing.Size(70, 20)
        Me.txtBarcodeHeight.TabIndex = 9
        '
        'lblMarginLeft
        '
        Me.lblMarginLeft.AutoSize = True
        Me.lblMarginLeft.Location = New System.Drawing.Point(12, 108)
        Me.lblMarginLeft.Name = "lblMarginLeft"
        Me.lblMarginLeft.Size = New System.Drawing.Size(72, 13)
        Me.lblMarginLeft.TabIndex = 10
        Me.lblMarginLeft.Text = "Margin Left:"
        '
        'txtMarginLeft
        '
        Me.txtMarginLeft.Location = New System.Drawing.Point(100, 105)
        Me.txtMarginLeft.Name = "txtMarginLeft"
        Me.txtMarginLeft.Size = New System.Drawing.Size(70, 20)
        Me.txtMarginLeft.TabIndex = 11
        '
        'lblMarginTop
        '
        Me.lblMarginTop.AutoSize = True
        Me.lblMarginTop.Location = New System.Drawing.Point(187, 108)
        Me.lblMarginTop.Name = "lblMarginTop"
        Me.lblMarginTop.Size = New System.Drawing.Size(66, 13)
        Me.lblMarginTop.TabIndex = 12
        Me.lblMarginTop.Text = "Margin Top:"
        '
        'txtMarginTop
        '
        Me.txtMarginTop.Location = New System.Drawing.Point(275, 105)
        Me.txtMarginTop.Name = "txtMarginTop"
        Me.txtMarginTop.Size = New System.Drawing.Size(70, 20)
        Me.txtMarginTop.TabIndex = 13
        '
        'lblGuardHeight
        '
        Me.lblGuardHeight.AutoSize = True
        Me.lblGuardHeight.Location = New System.Drawing.Point(12, 138)
        Me.lblGuardHeight.Name = "lblGuardHeight"
        Me.lblGuardHeight.Size = New System.Drawing.Size(78, 13)
        Me.lblGuardHeight.TabIndex = 14
        Me.lblGuardHeight.Text = "Guard Height:"
        '
        'txtGuardHeight
        '
        Me.txtGuardHeight.Location = New System.Drawing.Point(100, 135)
        Me.txtGuardHeight.Name = "txtGuardHeight"
        Me.txtGuardHeight.Size = New System.Drawing.Size(70, 20)
        Me.txtGuardHeight.TabIndex = 15
        '
        'lblBorderStyle
        '
        Me.lblBorderStyle.AutoSize = True
        Me.lblBorderStyle.Location = New System.Drawing.Point(187, 138)
        Me.lblBorderStyle.Name = "lblBorderStyle"
        Me.lblBorderStyle.Size = New System.Drawing.Size(78, 13)
        Me.lblBorderStyle.TabIndex = 16
        Me.lblBorderStyle.Text = "Border Style:"
        '
        'cboBorderStyle
        '
        Me.cboBorderStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBorderStyle.FormattingEnabled = True
        Me.cboBorderStyle.Items.AddRange(New Object() {"None", "FixedSingle"})
        Me.cboBorderStyle.Location = New System.Drawing.Point(275, 135)
        Me.cboBorderStyle.Name = "cboBorderStyle"
        Me.cboBorderStyle.Size = New System.Drawing.Size(80, 21)
        Me.cboBorderStyle.TabIndex = 17
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(194, 170)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 18
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(275, 170)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmLayout
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(362, 205)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboBorderStyle)
        Me.Controls.Add(Me.lblBorderStyle)
        Me.Controls.Add(Me.txtGuardHeight)
        Me.Controls.Add(Me.lblGuardHeight)
        Me.Controls.Add(Me.txtMarginTop)
        Me.Controls.Add(Me.lblMarginTop)
        Me.Controls.Add(Me.txtMarginLeft)
        Me.Controls.Add(Me.lblMarginLeft)
        Me.Controls.Add(Me.txtBarcodeHeight)
        Me.Controls.Add(Me.lblBarcodeHeight)
        Me.Controls.Add(Me.txtBarcodeWidth)
        Me.Controls.Add(Me.lblBarcodeWidth)
        Me.Controls.Add(Me.cboScaleMode)
        Me.Controls.Add(Me.lblScaleMode)
        Me.Controls.Add(Me.txtCanvasHeight)
        Me.Controls.Add(Me.lblCanvasHeight)
        Me.Controls.Add(Me.txtCanvasWidth)
        Me.Controls.Add(Me.lblCanvasWidth)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLayout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layout"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCanvasWidth As System.Windows.Forms.Label
    Friend WithEvents txtCanvasWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblCanvasHeight As System.Windows.Forms.Label
    Friend WithEvents txtCanvasHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblScaleMode As System.Windows.Forms.Label
    Friend WithEvents cboScaleMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblBarcodeWidth As System.Windows.Forms.Label
    Friend WithEvents txtBarcodeWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblBarcodeHeight As System.Windows.Forms.Label
    Friend WithEvents txtBarcodeHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblMarginLeft As System.Windows.Forms.Label
    Friend WithEvents txtMarginLeft As System.Windows.Forms.TextBox
    Friend WithEvents lblMarginTop As System.Windows.Forms.Label
    Friend WithEvents txtMarginTop As System.Windows.Forms.TextBox
    Friend WithEvents lblGuardHeight As System.Windows.Forms.Label
    Friend WithEvents txtGuardHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblBorderStyle As System.Windows.Forms.Label
    Friend WithEvents cboBorderStyle As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
