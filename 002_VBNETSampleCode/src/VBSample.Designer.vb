<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VBSample
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.get_version_btn_dr = New System.Windows.Forms.Button()
        Me.print_windowsfont_btn_dr = New System.Windows.Forms.Button()
        Me.print_bmp_btn_dr = New System.Windows.Forms.Button()
        Me.print_pcx_btn_dr = New System.Windows.Forms.Button()
        Me.print_font_btn_dr = New System.Windows.Forms.Button()
        Me.print_barcode_btn_dr = New System.Windows.Forms.Button()
        Me.set_printer_btn_dr = New System.Windows.Forms.Button()
        Me.PrinterName_txt = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.get_version_btn_usb = New System.Windows.Forms.Button()
        Me.get_printer_status_btn_usb = New System.Windows.Forms.Button()
        Me.print_windowsfont_btn_usb = New System.Windows.Forms.Button()
        Me.print_bmp_btn_usb = New System.Windows.Forms.Button()
        Me.print_pcx_btn_usb = New System.Windows.Forms.Button()
        Me.print_font_btn_usb = New System.Windows.Forms.Button()
        Me.print_barcode_btn_usb = New System.Windows.Forms.Button()
        Me.set_printer_btn_usb = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.get_version_btn_dr)
        Me.GroupBox1.Controls.Add(Me.print_windowsfont_btn_dr)
        Me.GroupBox1.Controls.Add(Me.print_bmp_btn_dr)
        Me.GroupBox1.Controls.Add(Me.print_pcx_btn_dr)
        Me.GroupBox1.Controls.Add(Me.print_font_btn_dr)
        Me.GroupBox1.Controls.Add(Me.print_barcode_btn_dr)
        Me.GroupBox1.Controls.Add(Me.set_printer_btn_dr)
        Me.GroupBox1.Controls.Add(Me.PrinterName_txt)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial Narrow", 15.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(776, 126)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Driver"
        '
        'get_version_btn_dr
        '
        Me.get_version_btn_dr.Location = New System.Drawing.Point(584, 82)
        Me.get_version_btn_dr.Name = "get_version_btn_dr"
        Me.get_version_btn_dr.Size = New System.Drawing.Size(158, 30)
        Me.get_version_btn_dr.TabIndex = 7
        Me.get_version_btn_dr.Text = "Get Dll Version"
        Me.get_version_btn_dr.UseVisualStyleBackColor = True
        '
        'print_windowsfont_btn_dr
        '
        Me.print_windowsfont_btn_dr.Location = New System.Drawing.Point(375, 82)
        Me.print_windowsfont_btn_dr.Name = "print_windowsfont_btn_dr"
        Me.print_windowsfont_btn_dr.Size = New System.Drawing.Size(188, 30)
        Me.print_windowsfont_btn_dr.TabIndex = 6
        Me.print_windowsfont_btn_dr.Text = "Print Windows Font"
        Me.print_windowsfont_btn_dr.UseVisualStyleBackColor = True
        '
        'print_bmp_btn_dr
        '
        Me.print_bmp_btn_dr.Location = New System.Drawing.Point(194, 82)
        Me.print_bmp_btn_dr.Name = "print_bmp_btn_dr"
        Me.print_bmp_btn_dr.Size = New System.Drawing.Size(158, 30)
        Me.print_bmp_btn_dr.TabIndex = 5
        Me.print_bmp_btn_dr.Text = "Print BMP"
        Me.print_bmp_btn_dr.UseVisualStyleBackColor = True
        '
        'print_pcx_btn_dr
        '
        Me.print_pcx_btn_dr.Location = New System.Drawing.Point(16, 82)
        Me.print_pcx_btn_dr.Name = "print_pcx_btn_dr"
        Me.print_pcx_btn_dr.Size = New System.Drawing.Size(158, 30)
        Me.print_pcx_btn_dr.TabIndex = 4
        Me.print_pcx_btn_dr.Text = "Print PCX"
        Me.print_pcx_btn_dr.UseVisualStyleBackColor = True
        '
        'print_font_btn_dr
        '
        Me.print_font_btn_dr.Location = New System.Drawing.Point(551, 35)
        Me.print_font_btn_dr.Name = "print_font_btn_dr"
        Me.print_font_btn_dr.Size = New System.Drawing.Size(191, 30)
        Me.print_font_btn_dr.TabIndex = 3
        Me.print_font_btn_dr.Text = "Print Font"
        Me.print_font_btn_dr.UseVisualStyleBackColor = True
        '
        'print_barcode_btn_dr
        '
        Me.print_barcode_btn_dr.Location = New System.Drawing.Point(375, 35)
        Me.print_barcode_btn_dr.Name = "print_barcode_btn_dr"
        Me.print_barcode_btn_dr.Size = New System.Drawing.Size(158, 30)
        Me.print_barcode_btn_dr.TabIndex = 2
        Me.print_barcode_btn_dr.Text = "Print Barcode"
        Me.print_barcode_btn_dr.UseVisualStyleBackColor = True
        '
        'set_printer_btn_dr
        '
        Me.set_printer_btn_dr.Location = New System.Drawing.Point(194, 35)
        Me.set_printer_btn_dr.Name = "set_printer_btn_dr"
        Me.set_printer_btn_dr.Size = New System.Drawing.Size(158, 30)
        Me.set_printer_btn_dr.TabIndex = 1
        Me.set_printer_btn_dr.Text = "Set Printer"
        Me.set_printer_btn_dr.UseVisualStyleBackColor = True
        '
        'PrinterName_txt
        '
        Me.PrinterName_txt.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrinterName_txt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrinterName_txt.Location = New System.Drawing.Point(16, 35)
        Me.PrinterName_txt.Name = "PrinterName_txt"
        Me.PrinterName_txt.Size = New System.Drawing.Size(158, 26)
        Me.PrinterName_txt.TabIndex = 0
        Me.PrinterName_txt.Text = "Calnetia GS-2208D"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.get_version_btn_usb)
        Me.GroupBox2.Controls.Add(Me.get_printer_status_btn_usb)
        Me.GroupBox2.Controls.Add(Me.print_windowsfont_btn_usb)
        Me.GroupBox2.Controls.Add(Me.print_bmp_btn_usb)
        Me.GroupBox2.Controls.Add(Me.print_pcx_btn_usb)
        Me.GroupBox2.Controls.Add(Me.print_font_btn_usb)
        Me.GroupBox2.Controls.Add(Me.print_barcode_btn_usb)
        Me.GroupBox2.Controls.Add(Me.set_printer_btn_usb)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial Narrow", 15.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GroupBox2.Location = New System.Drawing.Point(12, 155)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(776, 137)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "USB"
        '
        'get_version_btn_usb
        '
        Me.get_version_btn_usb.Location = New System.Drawing.Point(584, 87)
        Me.get_version_btn_usb.Name = "get_version_btn_usb"
        Me.get_version_btn_usb.Size = New System.Drawing.Size(158, 30)
        Me.get_version_btn_usb.TabIndex = 7
        Me.get_version_btn_usb.Text = "Get Dll Version"
        Me.get_version_btn_usb.UseVisualStyleBackColor = True
        '
        'get_printer_status_btn_usb
        '
        Me.get_printer_status_btn_usb.Location = New System.Drawing.Point(383, 87)
        Me.get_printer_status_btn_usb.Name = "get_printer_status_btn_usb"
        Me.get_printer_status_btn_usb.Size = New System.Drawing.Size(186, 30)
        Me.get_printer_status_btn_usb.TabIndex = 6
        Me.get_printer_status_btn_usb.Text = "Get Printer Status"
        Me.get_printer_status_btn_usb.UseVisualStyleBackColor = True
        '
        'print_windowsfont_btn_usb
        '
        Me.print_windowsfont_btn_usb.Location = New System.Drawing.Point(190, 87)
        Me.print_windowsfont_btn_usb.Name = "print_windowsfont_btn_usb"
        Me.print_windowsfont_btn_usb.Size = New System.Drawing.Size(177, 30)
        Me.print_windowsfont_btn_usb.TabIndex = 5
        Me.print_windowsfont_btn_usb.Text = "Print Windows Font"
        Me.print_windowsfont_btn_usb.UseVisualStyleBackColor = True
        '
        'print_bmp_btn_usb
        '
        Me.print_bmp_btn_usb.Location = New System.Drawing.Point(16, 87)
        Me.print_bmp_btn_usb.Name = "print_bmp_btn_usb"
        Me.print_bmp_btn_usb.Size = New System.Drawing.Size(158, 30)
        Me.print_bmp_btn_usb.TabIndex = 4
        Me.print_bmp_btn_usb.Text = "Print BMP"
        Me.print_bmp_btn_usb.UseVisualStyleBackColor = True
        '
        'print_pcx_btn_usb
        '
        Me.print_pcx_btn_usb.Location = New System.Drawing.Point(551, 32)
        Me.print_pcx_btn_usb.Name = "print_pcx_btn_usb"
        Me.print_pcx_btn_usb.Size = New System.Drawing.Size(191, 30)
        Me.print_pcx_btn_usb.TabIndex = 3
        Me.print_pcx_btn_usb.Text = "Print PCX"
        Me.print_pcx_btn_usb.UseVisualStyleBackColor = True
        '
        'print_font_btn_usb
        '
        Me.print_font_btn_usb.Location = New System.Drawing.Point(375, 32)
        Me.print_font_btn_usb.Name = "print_font_btn_usb"
        Me.print_font_btn_usb.Size = New System.Drawing.Size(158, 30)
        Me.print_font_btn_usb.TabIndex = 2
        Me.print_font_btn_usb.Text = "Print Font"
        Me.print_font_btn_usb.UseVisualStyleBackColor = True
        '
        'print_barcode_btn_usb
        '
        Me.print_barcode_btn_usb.Location = New System.Drawing.Point(194, 32)
        Me.print_barcode_btn_usb.Name = "print_barcode_btn_usb"
        Me.print_barcode_btn_usb.Size = New System.Drawing.Size(158, 30)
        Me.print_barcode_btn_usb.TabIndex = 1
        Me.print_barcode_btn_usb.Text = "Print Barcode"
        Me.print_barcode_btn_usb.UseVisualStyleBackColor = True
        '
        'set_printer_btn_usb
        '
        Me.set_printer_btn_usb.Location = New System.Drawing.Point(16, 32)
        Me.set_printer_btn_usb.Name = "set_printer_btn_usb"
        Me.set_printer_btn_usb.Size = New System.Drawing.Size(158, 30)
        Me.set_printer_btn_usb.TabIndex = 0
        Me.set_printer_btn_usb.Text = "Set Printer"
        Me.set_printer_btn_usb.UseVisualStyleBackColor = True
        '
        'VBSample
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 304)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "VBSample"
        Me.Text = "VB SampleCode 1.0"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PrinterName_txt As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents get_version_btn_dr As System.Windows.Forms.Button
    Friend WithEvents print_windowsfont_btn_dr As System.Windows.Forms.Button
    Friend WithEvents print_bmp_btn_dr As System.Windows.Forms.Button
    Friend WithEvents print_pcx_btn_dr As System.Windows.Forms.Button
    Friend WithEvents print_font_btn_dr As System.Windows.Forms.Button
    Friend WithEvents print_barcode_btn_dr As System.Windows.Forms.Button
    Friend WithEvents set_printer_btn_dr As System.Windows.Forms.Button
    Friend WithEvents get_version_btn_usb As System.Windows.Forms.Button
    Friend WithEvents get_printer_status_btn_usb As System.Windows.Forms.Button
    Friend WithEvents print_windowsfont_btn_usb As System.Windows.Forms.Button
    Friend WithEvents print_bmp_btn_usb As System.Windows.Forms.Button
    Friend WithEvents print_pcx_btn_usb As System.Windows.Forms.Button
    Friend WithEvents print_font_btn_usb As System.Windows.Forms.Button
    Friend WithEvents print_barcode_btn_usb As System.Windows.Forms.Button
    Friend WithEvents set_printer_btn_usb As System.Windows.Forms.Button

End Class
