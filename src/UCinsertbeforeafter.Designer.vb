<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCinsertbeforeafter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCinsertbeforeafter))
        Me.btnok = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSkipNonText = New System.Windows.Forms.CheckBox()
        Me.chkemptycells = New System.Windows.Forms.CheckBox()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.pInfoSpecify = New System.Windows.Forms.PictureBox()
        Me.cOnlyAddTo = New System.Windows.Forms.ComboBox()
        Me.rOnlyAddTo = New System.Windows.Forms.RadioButton()
        Me.txtSpecify = New System.Windows.Forms.TextBox()
        Me.rSpecify = New System.Windows.Forms.RadioButton()
        Me.rAfterLastChar = New System.Windows.Forms.RadioButton()
        Me.rBeforeFirstChar = New System.Windows.Forms.RadioButton()
        Me.rText = New System.Windows.Forms.RadioButton()
        Me.txtbefore = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSN = New System.Windows.Forms.NumericUpDown()
        Me.lblSeparatedBy = New System.Windows.Forms.Label()
        Me.pInfoSN = New System.Windows.Forms.PictureBox()
        Me.chkSN = New System.Windows.Forms.RadioButton()
        Me.txtSeparatedBy = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rLefttoRight = New System.Windows.Forms.RadioButton()
        Me.rToptoBottom = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.pInfoSpecify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pInfoSN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok.ForeColor = System.Drawing.Color.White
        Me.btnok.Location = New System.Drawing.Point(163, 571)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(152, 43)
        Me.btnok.TabIndex = 12
        Me.btnok.Text = "Apply"
        Me.btnok.UseVisualStyleBackColor = False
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
        Me.Label3.Size = New System.Drawing.Size(508, 59)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Insert before or/and after"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkSkipNonText)
        Me.GroupBox1.Controls.Add(Me.chkemptycells)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 489)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(474, 69)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options:"
        '
        'chkSkipNonText
        '
        Me.chkSkipNonText.AutoSize = True
        Me.chkSkipNonText.Location = New System.Drawing.Point(254, 25)
        Me.chkSkipNonText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSkipNonText.Name = "chkSkipNonText"
        Me.chkSkipNonText.Size = New System.Drawing.Size(168, 24)
        Me.chkSkipNonText.TabIndex = 11
        Me.chkSkipNonText.Text = "Skip non-text cells"
        Me.chkSkipNonText.UseVisualStyleBackColor = True
        '
        'chkemptycells
        '
        Me.chkemptycells.AutoSize = True
        Me.chkemptycells.Location = New System.Drawing.Point(17, 25)
        Me.chkemptycells.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkemptycells.Name = "chkemptycells"
        Me.chkemptycells.Size = New System.Drawing.Size(174, 24)
        Me.chkemptycells.TabIndex = 9
        Me.chkemptycells.Text = "Include empty cells"
        Me.chkemptycells.UseVisualStyleBackColor = True
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(168, 622)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 13
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = False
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
        Me.btnslide.TabIndex = 53
        Me.btnslide.UseVisualStyleBackColor = False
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pInfoSpecify)
        Me.GroupBox3.Controls.Add(Me.cOnlyAddTo)
        Me.GroupBox3.Controls.Add(Me.rOnlyAddTo)
        Me.GroupBox3.Controls.Add(Me.txtSpecify)
        Me.GroupBox3.Controls.Add(Me.rSpecify)
        Me.GroupBox3.Controls.Add(Me.rAfterLastChar)
        Me.GroupBox3.Controls.Add(Me.rBeforeFirstChar)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox3.Location = New System.Drawing.Point(80, 110)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(339, 231)
        Me.GroupBox3.TabIndex = 77
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Position:"
        '
        'pInfoSpecify
        '
        Me.pInfoSpecify.Image = CType(resources.GetObject("pInfoSpecify.Image"), System.Drawing.Image)
        Me.pInfoSpecify.Location = New System.Drawing.Point(306, 123)
        Me.pInfoSpecify.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pInfoSpecify.Name = "pInfoSpecify"
        Me.pInfoSpecify.Size = New System.Drawing.Size(16, 15)
        Me.pInfoSpecify.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pInfoSpecify.TabIndex = 72
        Me.pInfoSpecify.TabStop = False
        '
        'cOnlyAddTo
        '
        Me.cOnlyAddTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cOnlyAddTo.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cOnlyAddTo.FormattingEnabled = True
        Me.cOnlyAddTo.Items.AddRange(New Object() {"1st letter is uppercase", "1st letter is lowercase", "1st letter is uppercase/lowercase", "1st character is number"})
        Me.cOnlyAddTo.Location = New System.Drawing.Point(41, 183)
        Me.cOnlyAddTo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cOnlyAddTo.Name = "cOnlyAddTo"
        Me.cOnlyAddTo.Size = New System.Drawing.Size(259, 24)
        Me.cOnlyAddTo.TabIndex = 6
        '
        'rOnlyAddTo
        '
        Me.rOnlyAddTo.AutoSize = True
        Me.rOnlyAddTo.Location = New System.Drawing.Point(15, 154)
        Me.rOnlyAddTo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rOnlyAddTo.Name = "rOnlyAddTo"
        Me.rOnlyAddTo.Size = New System.Drawing.Size(85, 24)
        Me.rOnlyAddTo.TabIndex = 5
        Me.rOnlyAddTo.Text = "Before:"
        Me.rOnlyAddTo.UseVisualStyleBackColor = True
        '
        'txtSpecify
        '
        Me.txtSpecify.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecify.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpecify.Location = New System.Drawing.Point(41, 117)
        Me.txtSpecify.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSpecify.Name = "txtSpecify"
        Me.txtSpecify.Size = New System.Drawing.Size(259, 27)
        Me.txtSpecify.TabIndex = 4
        '
        'rSpecify
        '
        Me.rSpecify.AutoSize = True
        Me.rSpecify.Location = New System.Drawing.Point(15, 89)
        Me.rSpecify.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rSpecify.Name = "rSpecify"
        Me.rSpecify.Size = New System.Drawing.Size(143, 24)
        Me.rSpecify.TabIndex = 3
        Me.rSpecify.Text = "After positions:"
        Me.rSpecify.UseVisualStyleBackColor = True
        '
        'rAfterLastChar
        '
        Me.rAfterLastChar.AutoSize = True
        Me.rAfterLastChar.Location = New System.Drawing.Point(15, 55)
        Me.rAfterLastChar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rAfterLastChar.Name = "rAfterLastChar"
        Me.rAfterLastChar.Size = New System.Drawing.Size(174, 24)
        Me.rAfterLastChar.TabIndex = 2
        Me.rAfterLastChar.Text = "After last character"
        Me.rAfterLastChar.UseVisualStyleBackColor = True
        '
        'rBeforeFirstChar
        '
        Me.rBeforeFirstChar.AutoSize = True
        Me.rBeforeFirstChar.Checked = True
        Me.rBeforeFirstChar.Location = New System.Drawing.Point(15, 21)
        Me.rBeforeFirstChar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rBeforeFirstChar.Name = "rBeforeFirstChar"
        Me.rBeforeFirstChar.Size = New System.Drawing.Size(190, 24)
        Me.rBeforeFirstChar.TabIndex = 1
        Me.rBeforeFirstChar.TabStop = True
        Me.rBeforeFirstChar.Text = "Before first character"
        Me.rBeforeFirstChar.UseVisualStyleBackColor = True
        '
        'rText
        '
        Me.rText.AutoSize = True
        Me.rText.Checked = True
        Me.rText.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rText.Location = New System.Drawing.Point(24, 76)
        Me.rText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rText.Name = "rText"
        Me.rText.Size = New System.Drawing.Size(67, 24)
        Me.rText.TabIndex = 0
        Me.rText.TabStop = True
        Me.rText.Text = "Text:"
        Me.rText.UseVisualStyleBackColor = True
        '
        'txtbefore
        '
        Me.txtbefore.BackColor = System.Drawing.SystemColors.Window
        Me.txtbefore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbefore.Location = New System.Drawing.Point(121, 76)
        Me.txtbefore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtbefore.Name = "txtbefore"
        Me.txtbefore.Size = New System.Drawing.Size(259, 22)
        Me.txtbefore.TabIndex = 0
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
        Me.Label5.Size = New System.Drawing.Size(508, 59)
        Me.Label5.TabIndex = 79
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'txtSN
        '
        Me.txtSN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSN.Location = New System.Drawing.Point(275, 356)
        Me.txtSN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSN.Maximum = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtSN.Name = "txtSN"
        Me.txtSN.Size = New System.Drawing.Size(70, 22)
        Me.txtSN.TabIndex = 105
        Me.txtSN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSN.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblSeparatedBy
        '
        Me.lblSeparatedBy.AutoSize = True
        Me.lblSeparatedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblSeparatedBy.Location = New System.Drawing.Point(44, 384)
        Me.lblSeparatedBy.Name = "lblSeparatedBy"
        Me.lblSeparatedBy.Size = New System.Drawing.Size(115, 20)
        Me.lblSeparatedBy.TabIndex = 104
        Me.lblSeparatedBy.Text = "Separated By:"
        '
        'pInfoSN
        '
        Me.pInfoSN.Image = CType(resources.GetObject("pInfoSN.Image"), System.Drawing.Image)
        Me.pInfoSN.Location = New System.Drawing.Point(354, 360)
        Me.pInfoSN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pInfoSN.Name = "pInfoSN"
        Me.pInfoSN.Size = New System.Drawing.Size(16, 15)
        Me.pInfoSN.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pInfoSN.TabIndex = 103
        Me.pInfoSN.TabStop = False
        '
        'chkSN
        '
        Me.chkSN.AutoSize = True
        Me.chkSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkSN.Location = New System.Drawing.Point(24, 356)
        Me.chkSN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSN.Name = "chkSN"
        Me.chkSN.Size = New System.Drawing.Size(196, 24)
        Me.chkSN.TabIndex = 102
        Me.chkSN.Text = "Sequence starts from:"
        Me.chkSN.UseVisualStyleBackColor = True
        '
        'txtSeparatedBy
        '
        Me.txtSeparatedBy.BackColor = System.Drawing.SystemColors.Window
        Me.txtSeparatedBy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSeparatedBy.Location = New System.Drawing.Point(275, 382)
        Me.txtSeparatedBy.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSeparatedBy.Name = "txtSeparatedBy"
        Me.txtSeparatedBy.Size = New System.Drawing.Size(70, 22)
        Me.txtSeparatedBy.TabIndex = 101
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.rLefttoRight)
        Me.GroupBox2.Controls.Add(Me.rToptoBottom)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 407)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(474, 69)
        Me.GroupBox2.TabIndex = 108
        Me.GroupBox2.TabStop = False
        '
        'rLefttoRight
        '
        Me.rLefttoRight.AutoSize = True
        Me.rLefttoRight.Location = New System.Drawing.Point(208, 28)
        Me.rLefttoRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rLefttoRight.Name = "rLefttoRight"
        Me.rLefttoRight.Size = New System.Drawing.Size(154, 24)
        Me.rLefttoRight.TabIndex = 109
        Me.rLefttoRight.Text = "From left to right"
        Me.rLefttoRight.UseVisualStyleBackColor = True
        '
        'rToptoBottom
        '
        Me.rToptoBottom.AutoSize = True
        Me.rToptoBottom.Checked = True
        Me.rToptoBottom.Location = New System.Drawing.Point(19, 28)
        Me.rToptoBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rToptoBottom.Name = "rToptoBottom"
        Me.rToptoBottom.Size = New System.Drawing.Size(172, 24)
        Me.rToptoBottom.TabIndex = 108
        Me.rToptoBottom.TabStop = True
        Me.rToptoBottom.Text = "From top to bottom"
        Me.rToptoBottom.UseVisualStyleBackColor = True
        '
        'UCinsertbeforeafter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txtSN)
        Me.Controls.Add(Me.lblSeparatedBy)
        Me.Controls.Add(Me.pInfoSN)
        Me.Controls.Add(Me.chkSN)
        Me.Controls.Add(Me.txtSeparatedBy)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.rText)
        Me.Controls.Add(Me.txtbefore)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCinsertbeforeafter"
        Me.Size = New System.Drawing.Size(509, 691)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.pInfoSpecify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pInfoSN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnok As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkemptycells As CheckBox
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkSkipNonText As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents cOnlyAddTo As ComboBox
    Friend WithEvents rOnlyAddTo As RadioButton
    Friend WithEvents txtSpecify As TextBox
    Friend WithEvents rSpecify As RadioButton
    Friend WithEvents rAfterLastChar As RadioButton
    Friend WithEvents rBeforeFirstChar As RadioButton
    Friend WithEvents rText As RadioButton
    Friend WithEvents txtbefore As TextBox
    Friend WithEvents pInfoSpecify As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSN As NumericUpDown
    Friend WithEvents lblSeparatedBy As Label
    Friend WithEvents pInfoSN As PictureBox
    Friend WithEvents chkSN As RadioButton
    Friend WithEvents txtSeparatedBy As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rLefttoRight As RadioButton
    Friend WithEvents rToptoBottom As RadioButton
End Class
