<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCBarcode
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCBarcode))
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbBarcodeType = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudWidth = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkShowText = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbShowBlank = New System.Windows.Forms.RadioButton()
        Me.rbRepairInvalid = New System.Windows.Forms.RadioButton()
        Me.rbDoNotVerify = New System.Windows.Forms.RadioButton()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnselect = New System.Windows.Forms.Button()
        Me.txtDestinationRange = New System.Windows.Forms.TextBox()
        Me.btnselect1 = New System.Windows.Forms.Button()
        Me.txtSourceRange = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGenerate
        '
        Me.btnGenerate.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnGenerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerate.ForeColor = System.Drawing.Color.White
        Me.btnGenerate.Location = New System.Drawing.Point(135, 543)
        Me.btnGenerate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(152, 43)
        Me.btnGenerate.TabIndex = 13
        Me.btnGenerate.Text = "Generate"
        Me.btnGenerate.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(441, 59)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Insert Barcode"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label1.Location = New System.Drawing.Point(18, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 20)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Barcode Type"
        '
        'cmbBarcodeType
        '
        Me.cmbBarcodeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcodeType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cmbBarcodeType.FormattingEnabled = True
        Me.cmbBarcodeType.Location = New System.Drawing.Point(22, 108)
        Me.cmbBarcodeType.Name = "cmbBarcodeType"
        Me.cmbBarcodeType.Size = New System.Drawing.Size(217, 28)
        Me.cmbBarcodeType.TabIndex = 31
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.nudHeight)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.nudWidth)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(22, 268)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(399, 85)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Barcode Size"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(174, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 20)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Height:"
        '
        'nudHeight
        '
        Me.nudHeight.Location = New System.Drawing.Point(178, 52)
        Me.nudHeight.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(80, 27)
        Me.nudHeight.TabIndex = 2
        Me.nudHeight.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 20)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Width:"
        '
        'nudWidth
        '
        Me.nudWidth.Location = New System.Drawing.Point(19, 52)
        Me.nudWidth.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(80, 27)
        Me.nudWidth.TabIndex = 0
        Me.nudWidth.Value = New Decimal(New Integer() {150, 0, 0, 0})
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.chkShowText)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(22, 368)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(399, 60)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Display Options"
        '
        'chkShowText
        '
        Me.chkShowText.AutoSize = True
        Me.chkShowText.Checked = True
        Me.chkShowText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowText.Location = New System.Drawing.Point(19, 28)
        Me.chkShowText.Name = "chkShowText"
        Me.chkShowText.Size = New System.Drawing.Size(198, 24)
        Me.chkShowText.TabIndex = 0
        Me.chkShowText.Text = "Show barcode number"
        Me.chkShowText.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.rbShowBlank)
        Me.GroupBox3.Controls.Add(Me.rbRepairInvalid)
        Me.GroupBox3.Controls.Add(Me.rbDoNotVerify)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox3.Location = New System.Drawing.Point(22, 443)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(399, 85)
        Me.GroupBox3.TabIndex = 40
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Data Validation"
        '
        'rbShowBlank
        '
        Me.rbShowBlank.AutoSize = True
        Me.rbShowBlank.Location = New System.Drawing.Point(19, 55)
        Me.rbShowBlank.Name = "rbShowBlank"
        Me.rbShowBlank.Size = New System.Drawing.Size(207, 24)
        Me.rbShowBlank.TabIndex = 2
        Me.rbShowBlank.Text = "Display blank for invalid"
        Me.rbShowBlank.UseVisualStyleBackColor = True
        '
        'rbRepairInvalid
        '
        Me.rbRepairInvalid.AutoSize = True
        Me.rbRepairInvalid.Location = New System.Drawing.Point(230, 28)
        Me.rbRepairInvalid.Name = "rbRepairInvalid"
        Me.rbRepairInvalid.Size = New System.Drawing.Size(131, 24)
        Me.rbRepairInvalid.TabIndex = 1
        Me.rbRepairInvalid.Text = "Repair invalid"
        Me.rbRepairInvalid.UseVisualStyleBackColor = True
        '
        'rbDoNotVerify
        '
        Me.rbDoNotVerify.AutoSize = True
        Me.rbDoNotVerify.Checked = True
        Me.rbDoNotVerify.Location = New System.Drawing.Point(19, 28)
        Me.rbDoNotVerify.Name = "rbDoNotVerify"
        Me.rbDoNotVerify.Size = New System.Drawing.Size(125, 24)
        Me.rbDoNotVerify.TabIndex = 0
        Me.rbDoNotVerify.TabStop = True
        Me.rbDoNotVerify.Text = "Do not verify"
        Me.rbDoNotVerify.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RememberMySettingsToolStripMenuItem, Me.ResetToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(235, 110)
        '
        'RememberMySettingsToolStripMenuItem
        '
        Me.RememberMySettingsToolStripMenuItem.Name = "RememberMySettingsToolStripMenuItem"
        Me.RememberMySettingsToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.RememberMySettingsToolStripMenuItem.Text = "Remember my settings"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Olive
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(441, 59)
        Me.Label5.TabIndex = 61
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'btnselect
        '
        Me.btnselect.BackColor = System.Drawing.Color.White
        Me.btnselect.BackgroundImage = CType(resources.GetObject("btnselect.BackgroundImage"), System.Drawing.Image)
        Me.btnselect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect.FlatAppearance.BorderSize = 0
        Me.btnselect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect.Location = New System.Drawing.Point(392, 209)
        Me.btnselect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect.Name = "btnselect"
        Me.btnselect.Size = New System.Drawing.Size(30, 22)
        Me.btnselect.TabIndex = 97
        Me.btnselect.UseVisualStyleBackColor = False
        '
        'txtDestinationRange
        '
        Me.txtDestinationRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDestinationRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDestinationRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDestinationRange.Location = New System.Drawing.Point(232, 208)
        Me.txtDestinationRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDestinationRange.Name = "txtDestinationRange"
        Me.txtDestinationRange.Size = New System.Drawing.Size(189, 24)
        Me.txtDestinationRange.TabIndex = 98
        '
        'btnselect1
        '
        Me.btnselect1.BackColor = System.Drawing.Color.White
        Me.btnselect1.BackgroundImage = CType(resources.GetObject("btnselect1.BackgroundImage"), System.Drawing.Image)
        Me.btnselect1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect1.FlatAppearance.BorderSize = 0
        Me.btnselect1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect1.Location = New System.Drawing.Point(390, 176)
        Me.btnselect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect1.Name = "btnselect1"
        Me.btnselect1.Size = New System.Drawing.Size(30, 22)
        Me.btnselect1.TabIndex = 96
        Me.btnselect1.UseVisualStyleBackColor = False
        '
        'txtSourceRange
        '
        Me.txtSourceRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSourceRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSourceRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSourceRange.Location = New System.Drawing.Point(233, 175)
        Me.txtSourceRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSourceRange.Name = "txtSourceRange"
        Me.txtSourceRange.Size = New System.Drawing.Size(188, 24)
        Me.txtSourceRange.TabIndex = 95
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(21, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(159, 20)
        Me.Label4.TabIndex = 100
        Me.Label4.Text = "Place the results to:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label2.Location = New System.Drawing.Point(21, 175)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 20)
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "Select your range:"
        '
        'btnslide
        '
        Me.btnslide.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnslide.BackgroundImage = CType(resources.GetObject("btnslide.BackgroundImage"), System.Drawing.Image)
        Me.btnslide.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnslide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnslide.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnslide.FlatAppearance.BorderSize = 0
        Me.btnslide.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnslide.Location = New System.Drawing.Point(31, 20)
        Me.btnslide.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnslide.Name = "btnslide"
        Me.btnslide.Size = New System.Drawing.Size(25, 22)
        Me.btnslide.TabIndex = 101
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'UCBarcode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnselect)
        Me.Controls.Add(Me.txtDestinationRange)
        Me.Controls.Add(Me.btnselect1)
        Me.Controls.Add(Me.txtSourceRange)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmbBarcodeType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnGenerate)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCBarcode"
        Me.Size = New System.Drawing.Size(441, 660)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnGenerate As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbBarcodeType As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents nudHeight As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents nudWidth As NumericUpDown
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkShowText As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents rbShowBlank As RadioButton
    Friend WithEvents rbRepairInvalid As RadioButton
    Friend WithEvents rbDoNotVerify As RadioButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents btnselect As Button
    Friend WithEvents txtDestinationRange As TextBox
    Friend WithEvents btnselect1 As Button
    Friend WithEvents txtSourceRange As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnslide As Button
End Class
