<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCremovebyposition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCremovebyposition))
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.rspecify = New System.Windows.Forms.RadioButton()
        Me.rfromright = New System.Windows.Forms.RadioButton()
        Me.rfromleft = New System.Windows.Forms.RadioButton()
        Me.UDspecify = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UDnumbers = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.UDspecify, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UDnumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RememberMySettingsToolStripMenuItem, Me.ResetToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(235, 82)
        '
        'RememberMySettingsToolStripMenuItem
        '
        Me.RememberMySettingsToolStripMenuItem.Name = "RememberMySettingsToolStripMenuItem"
        Me.RememberMySettingsToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.RememberMySettingsToolStripMenuItem.Text = "Remember my settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.HelpToolStripMenuItem.Text = "Help"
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
        Me.btnslide.TabIndex = 56
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(142, 402)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 7
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(132, 351)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(152, 43)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "Apply"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'rspecify
        '
        Me.rspecify.AutoSize = True
        Me.rspecify.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rspecify.Location = New System.Drawing.Point(8, 105)
        Me.rspecify.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rspecify.Name = "rspecify"
        Me.rspecify.Size = New System.Drawing.Size(119, 24)
        Me.rspecify.TabIndex = 3
        Me.rspecify.TabStop = True
        Me.rspecify.Text = "Starts from:"
        Me.rspecify.UseVisualStyleBackColor = True
        '
        'rfromright
        '
        Me.rfromright.AutoSize = True
        Me.rfromright.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rfromright.Location = New System.Drawing.Point(8, 68)
        Me.rfromright.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rfromright.Name = "rfromright"
        Me.rfromright.Size = New System.Drawing.Size(107, 24)
        Me.rfromright.TabIndex = 2
        Me.rfromright.TabStop = True
        Me.rfromright.Text = "From right"
        Me.rfromright.UseVisualStyleBackColor = True
        '
        'rfromleft
        '
        Me.rfromleft.AutoSize = True
        Me.rfromleft.Checked = True
        Me.rfromleft.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rfromleft.Location = New System.Drawing.Point(8, 31)
        Me.rfromleft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rfromleft.Name = "rfromleft"
        Me.rfromleft.Size = New System.Drawing.Size(97, 24)
        Me.rfromleft.TabIndex = 1
        Me.rfromleft.TabStop = True
        Me.rfromleft.Text = "From left"
        Me.rfromleft.UseVisualStyleBackColor = True
        '
        'UDspecify
        '
        Me.UDspecify.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDspecify.Enabled = False
        Me.UDspecify.Location = New System.Drawing.Point(162, 105)
        Me.UDspecify.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDspecify.Maximum = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.UDspecify.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UDspecify.Name = "UDspecify"
        Me.UDspecify.Size = New System.Drawing.Size(134, 27)
        Me.UDspecify.TabIndex = 4
        Me.UDspecify.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UDspecify.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.UDspecify)
        Me.GroupBox1.Controls.Add(Me.rspecify)
        Me.GroupBox1.Controls.Add(Me.rfromright)
        Me.GroupBox1.Controls.Add(Me.rfromleft)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 128)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(383, 147)
        Me.GroupBox1.TabIndex = 48
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Position:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(417, 59)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "Remove by Position"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label4.Location = New System.Drawing.Point(26, 87)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 20)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "Remove"
        '
        'UDnumbers
        '
        Me.UDnumbers.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDnumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.UDnumbers.Location = New System.Drawing.Point(178, 85)
        Me.UDnumbers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDnumbers.Maximum = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.UDnumbers.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UDnumbers.Name = "UDnumbers"
        Me.UDnumbers.Size = New System.Drawing.Size(134, 27)
        Me.UDnumbers.TabIndex = 0
        Me.UDnumbers.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UDnumbers.Value = New Decimal(New Integer() {1, 0, 0, 0})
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
        Me.Label5.Size = New System.Drawing.Size(417, 59)
        Me.Label5.TabIndex = 61
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label2.Location = New System.Drawing.Point(318, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 20)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "chars"
        '
        'UCremovebyposition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.UDnumbers)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCremovebyposition"
        Me.Size = New System.Drawing.Size(417, 505)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.UDspecify, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.UDnumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnslide As Button
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents btnOK As Button
    Friend WithEvents rspecify As RadioButton
    Friend WithEvents rfromright As RadioButton
    Friend WithEvents rfromleft As RadioButton
    Friend WithEvents UDspecify As NumericUpDown
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents UDnumbers As NumericUpDown
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents Label2 As Label
End Class
