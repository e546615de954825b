<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.OK = New System.Windows.Forms.Button
        Me.Logo = New System.Windows.Forms.PictureBox
        Me.lblYou = New System.Windows.Forms.Label
        Me.wsite2 = New System.Windows.Forms.Label
        Me.wmail2 = New System.Windows.Forms.Label
        Me.label10 = New System.Windows.Forms.Label
        Me.lblVer = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.license = New System.Windows.Forms.Label
        Me.panel1 = New System.Windows.Forms.Label
        Me.Copy = New System.Windows.Forms.Label
        Me.trial = New System.Windows.Forms.Label
        Me.lblCopy = New System.Windows.Forms.Label
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK
        '
        Me.OK.BackColor = System.Drawing.SystemColors.Control
        Me.OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OK.Location = New System.Drawing.Point(397, 264)
        Me.OK.Name = "OK"
        Me.OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OK.Size = New System.Drawing.Size(85, 25)
        Me.OK.TabIndex = 21
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = False
        '
        'Logo
        '
        Me.Logo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Logo.Image = CType(resources.GetObject("Logo.Image"), System.Drawing.Image)
        Me.Logo.Location = New System.Drawing.Point(-78, -18)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(573, 98)
        Me.Logo.TabIndex = 23
        Me.Logo.TabStop = False
        '
        'lblYou
        '
        Me.lblYou.AutoSize = True
        Me.lblYou.BackColor = System.Drawing.Color.Transparent
        Me.lblYou.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYou.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYou.Location = New System.Drawing.Point(66, 139)
        Me.lblYou.Name = "lblYou"
        Me.lblYou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYou.Size = New System.Drawing.Size(74, 16)
        Me.lblYou.TabIndex = 29
        Me.lblYou.Text = "HomePage:"
        '
        'wsite2
        '
        Me.wsite2.AutoSize = True
        Me.wsite2.BackColor = System.Drawing.Color.Transparent
        Me.wsite2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.wsite2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wsite2.ForeColor = System.Drawing.Color.Blue
        Me.wsite2.Location = New System.Drawing.Point(139, 139)
        Me.wsite2.Name = "wsite2"
        Me.wsite2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.wsite2.Size = New System.Drawing.Size(166, 16)
        Me.wsite2.TabIndex = 28
        Me.wsite2.Text = "http://www.solvotro.com"
        '
        'wmail2
        '
        Me.wmail2.AutoSize = True
        Me.wmail2.BackColor = System.Drawing.Color.Transparent
        Me.wmail2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.wmail2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wmail2.ForeColor = System.Drawing.Color.Blue
        Me.wmail2.Location = New System.Drawing.Point(110, 158)
        Me.wmail2.Name = "wmail2"
        Me.wmail2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.wmail2.Size = New System.Drawing.Size(138, 16)
        Me.wmail2.TabIndex = 27
        Me.wmail2.Text = "solvotro@gmail.com"
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.BackColor = System.Drawing.Color.Transparent
        Me.label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.label10.Location = New System.Drawing.Point(66, 158)
        Me.label10.Name = "label10"
        Me.label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.label10.Size = New System.Drawing.Size(44, 16)
        Me.label10.TabIndex = 26
        Me.label10.Text = "Email:"
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.BackColor = System.Drawing.Color.Transparent
        Me.lblVer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVer.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVer.Location = New System.Drawing.Point(66, 120)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVer.Size = New System.Drawing.Size(78, 16)
        Me.lblVer.TabIndex = 30
        Me.lblVer.Text = "Version: 1.0"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(66, 92)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(257, 19)
        Me.lblTitle.TabIndex = 31
        Me.lblTitle.Text = "CodeX Barcode Control for .NET"
        '
        'license
        '
        Me.license.AutoSize = True
        Me.license.BackColor = System.Drawing.Color.Transparent
        Me.license.Cursor = System.Windows.Forms.Cursors.Default
        Me.license.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.license.ForeColor = System.Drawing.SystemColors.ControlText
        Me.license.Location = New System.Drawing.Point(66, 200)
        Me.license.Name = "license"
        Me.license.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.license.Size = New System.Drawing.Size(162, 16)
        Me.license.TabIndex = 36
        Me.license.Text = "This product is licensed to:"
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.panel1.Location = New System.Drawing.Point(39, 244)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(500, 1)
        Me.panel1.TabIndex = 35
        '
        'Copy
        '
        Me.Copy.AutoSize = True
        Me.Copy.BackColor = System.Drawing.Color.Transparent
        Me.Copy.Cursor = System.Windows.Forms.Cursors.Default
        Me.Copy.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Copy.Location = New System.Drawing.Point(38, 245)
        Me.Copy.Name = "Copy"
        Me.Copy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Copy.Size = New System.Drawing.Size(243, 16)
        Me.Copy.TabIndex = 34
        Me.Copy.Text = "Copyright 2011-2013, SolvoTro Studio."
        '
        'trial
        '
        Me.trial.AutoSize = True
        Me.trial.BackColor = System.Drawing.Color.Transparent
        Me.trial.Cursor = System.Windows.Forms.Cursors.Hand
        Me.trial.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trial.ForeColor = System.Drawing.Color.Blue
        Me.trial.Location = New System.Drawing.Point(150, 218)
        Me.trial.Name = "trial"
        Me.trial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.trial.Size = New System.Drawing.Size(61, 16)
        Me.trial.TabIndex = 33
        Me.trial.Text = "buy Now!"
        '
        'lblCopy
        '
        Me.lblCopy.AutoSize = True
        Me.lblCopy.BackColor = System.Drawing.Color.Transparent
        Me.lblCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopy.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopy.Location = New System.Drawing.Point(66, 218)
        Me.lblCopy.Name = "lblCopy"
        Me.lblCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopy.Size = New System.Drawing.Size(85, 16)
        Me.lblCopy.TabIndex = 32
        Me.lblCopy.Text = "Unregistered,"
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 300)
        Me.Controls.Add(Me.license)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.Copy)
        Me.Controls.Add(Me.trial)
        Me.Controls.Add(Me.lblCopy)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.lblYou)
        Me.Controls.Add(Me.wsite2)
        Me.Controls.Add(Me.wmail2)
        Me.Controls.Add(Me.label10)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Logo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents OK As System.Windows.Forms.Button
    Public WithEvents Logo As System.Windows.Forms.PictureBox
    Public WithEvents lblYou As System.Windows.Forms.Label
    Public WithEvents wsite2 As System.Windows.Forms.Label
    Public WithEvents wmail2 As System.Windows.Forms.Label
    Public WithEvents label10 As System.Windows.Forms.Label
    Public WithEvents lblVer As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents license As System.Windows.Forms.Label
    Public WithEvents panel1 As System.Windows.Forms.Label
    Public WithEvents Copy As System.Windows.Forms.Label
    Public WithEvents trial As System.Windows.Forms.Label
    Public WithEvents lblCopy As System.Windows.Forms.Label
End Class
