<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCsplit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCsplit))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkclearcontents = New System.Windows.Forms.CheckBox()
        Me.txtseparate = New System.Windows.Forms.TextBox()
        Me.rsplitby = New System.Windows.Forms.RadioButton()
        Me.rfirstandlast = New System.Windows.Forms.RadioButton()
        Me.btnsplit = New System.Windows.Forms.Button()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cdelimiter = New System.Windows.Forms.ComboBox()
        Me.rSplitByChars = New System.Windows.Forms.RadioButton()
        Me.txtNumberChars = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rEachOccurrence = New System.Windows.Forms.RadioButton()
        Me.rRightMostDelimiter = New System.Windows.Forms.RadioButton()
        Me.rLeftMostDelimiter = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rRepeatdly = New System.Windows.Forms.RadioButton()
        Me.rOnceRight = New System.Windows.Forms.RadioButton()
        Me.rOnceLeft = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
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
        Me.Label3.Size = New System.Drawing.Size(509, 59)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Split values"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkclearcontents)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(42, 404)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(448, 73)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'chkclearcontents
        '
        Me.chkclearcontents.AutoSize = True
        Me.chkclearcontents.BackColor = System.Drawing.Color.Transparent
        Me.chkclearcontents.Checked = True
        Me.chkclearcontents.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkclearcontents.Location = New System.Drawing.Point(17, 25)
        Me.chkclearcontents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkclearcontents.Name = "chkclearcontents"
        Me.chkclearcontents.Size = New System.Drawing.Size(295, 24)
        Me.chkclearcontents.TabIndex = 9
        Me.chkclearcontents.Text = "Clear the contents of selected cells"
        Me.chkclearcontents.UseVisualStyleBackColor = False
        '
        'txtseparate
        '
        Me.txtseparate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtseparate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtseparate.Enabled = False
        Me.txtseparate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtseparate.Location = New System.Drawing.Point(17, 137)
        Me.txtseparate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtseparate.Name = "txtseparate"
        Me.txtseparate.Size = New System.Drawing.Size(473, 27)
        Me.txtseparate.TabIndex = 3
        '
        'rsplitby
        '
        Me.rsplitby.AutoSize = True
        Me.rsplitby.BackColor = System.Drawing.Color.Transparent
        Me.rsplitby.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rsplitby.Location = New System.Drawing.Point(17, 109)
        Me.rsplitby.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rsplitby.Name = "rsplitby"
        Me.rsplitby.Size = New System.Drawing.Size(220, 24)
        Me.rsplitby.TabIndex = 1
        Me.rsplitby.Text = "Split Column by Delimiter"
        Me.rsplitby.UseVisualStyleBackColor = False
        '
        'rfirstandlast
        '
        Me.rfirstandlast.AutoSize = True
        Me.rfirstandlast.BackColor = System.Drawing.Color.Transparent
        Me.rfirstandlast.Checked = True
        Me.rfirstandlast.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rfirstandlast.Location = New System.Drawing.Point(17, 74)
        Me.rfirstandlast.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rfirstandlast.Name = "rfirstandlast"
        Me.rfirstandlast.Size = New System.Drawing.Size(178, 24)
        Me.rfirstandlast.TabIndex = 0
        Me.rfirstandlast.TabStop = True
        Me.rfirstandlast.Text = "First and last words"
        Me.rfirstandlast.UseVisualStyleBackColor = False
        '
        'btnsplit
        '
        Me.btnsplit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnsplit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnsplit.ForeColor = System.Drawing.Color.White
        Me.btnsplit.Location = New System.Drawing.Point(187, 502)
        Me.btnsplit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnsplit.Name = "btnsplit"
        Me.btnsplit.Size = New System.Drawing.Size(152, 43)
        Me.btnsplit.TabIndex = 10
        Me.btnsplit.Text = "Split"
        Me.btnsplit.UseVisualStyleBackColor = False
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(190, 552)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 11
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
        Me.btnslide.TabIndex = 54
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
        'cdelimiter
        '
        Me.cdelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cdelimiter.Enabled = False
        Me.cdelimiter.FormattingEnabled = True
        Me.cdelimiter.Items.AddRange(New Object() {"Colon", "Comma", "Equals Sign", "Semicolon", "Space", "Tab", "Carriage Return", "Line Feed", "Carriage Return and Line Feed", "Non-breaking Space", "--Custom--"})
        Me.cdelimiter.Location = New System.Drawing.Point(293, 106)
        Me.cdelimiter.Name = "cdelimiter"
        Me.cdelimiter.Size = New System.Drawing.Size(197, 24)
        Me.cdelimiter.TabIndex = 2
        '
        'rSplitByChars
        '
        Me.rSplitByChars.AutoSize = True
        Me.rSplitByChars.BackColor = System.Drawing.Color.Transparent
        Me.rSplitByChars.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rSplitByChars.Location = New System.Drawing.Point(17, 180)
        Me.rSplitByChars.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rSplitByChars.Name = "rSplitByChars"
        Me.rSplitByChars.Size = New System.Drawing.Size(318, 24)
        Me.rSplitByChars.TabIndex = 4
        Me.rSplitByChars.Text = "Split Column by Number of Characters"
        Me.rSplitByChars.UseVisualStyleBackColor = False
        '
        'txtNumberChars
        '
        Me.txtNumberChars.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtNumberChars.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumberChars.Enabled = False
        Me.txtNumberChars.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtNumberChars.Location = New System.Drawing.Point(17, 209)
        Me.txtNumberChars.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNumberChars.Name = "txtNumberChars"
        Me.txtNumberChars.Size = New System.Drawing.Size(473, 27)
        Me.txtNumberChars.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rEachOccurrence)
        Me.GroupBox2.Controls.Add(Me.rRightMostDelimiter)
        Me.GroupBox2.Controls.Add(Me.rLeftMostDelimiter)
        Me.GroupBox2.Location = New System.Drawing.Point(42, 255)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(369, 143)
        Me.GroupBox2.TabIndex = 59
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Split"
        '
        'rEachOccurrence
        '
        Me.rEachOccurrence.AutoSize = True
        Me.rEachOccurrence.BackColor = System.Drawing.Color.Transparent
        Me.rEachOccurrence.Checked = True
        Me.rEachOccurrence.Location = New System.Drawing.Point(17, 92)
        Me.rEachOccurrence.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rEachOccurrence.Name = "rEachOccurrence"
        Me.rEachOccurrence.Size = New System.Drawing.Size(233, 21)
        Me.rEachOccurrence.TabIndex = 11
        Me.rEachOccurrence.TabStop = True
        Me.rEachOccurrence.Text = "Each occurrence of the delimiter"
        Me.rEachOccurrence.UseVisualStyleBackColor = False
        '
        'rRightMostDelimiter
        '
        Me.rRightMostDelimiter.AutoSize = True
        Me.rRightMostDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.rRightMostDelimiter.Location = New System.Drawing.Point(17, 63)
        Me.rRightMostDelimiter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rRightMostDelimiter.Name = "rRightMostDelimiter"
        Me.rRightMostDelimiter.Size = New System.Drawing.Size(154, 21)
        Me.rRightMostDelimiter.TabIndex = 7
        Me.rRightMostDelimiter.Text = "Right-most delimiter"
        Me.rRightMostDelimiter.UseVisualStyleBackColor = False
        '
        'rLeftMostDelimiter
        '
        Me.rLeftMostDelimiter.AutoSize = True
        Me.rLeftMostDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.rLeftMostDelimiter.Location = New System.Drawing.Point(17, 34)
        Me.rLeftMostDelimiter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rLeftMostDelimiter.Name = "rLeftMostDelimiter"
        Me.rLeftMostDelimiter.Size = New System.Drawing.Size(145, 21)
        Me.rLeftMostDelimiter.TabIndex = 6
        Me.rLeftMostDelimiter.Text = "Left-most delimiter"
        Me.rLeftMostDelimiter.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rRepeatdly)
        Me.GroupBox3.Controls.Add(Me.rOnceRight)
        Me.GroupBox3.Controls.Add(Me.rOnceLeft)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox3.Location = New System.Drawing.Point(42, 255)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(448, 143)
        Me.GroupBox3.TabIndex = 60
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Split"
        '
        'rRepeatdly
        '
        Me.rRepeatdly.AutoSize = True
        Me.rRepeatdly.BackColor = System.Drawing.Color.Transparent
        Me.rRepeatdly.Checked = True
        Me.rRepeatdly.Location = New System.Drawing.Point(17, 87)
        Me.rRepeatdly.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rRepeatdly.Name = "rRepeatdly"
        Me.rRepeatdly.Size = New System.Drawing.Size(113, 24)
        Me.rRepeatdly.TabIndex = 8
        Me.rRepeatdly.TabStop = True
        Me.rRepeatdly.Text = "Repeatedly"
        Me.rRepeatdly.UseVisualStyleBackColor = False
        '
        'rOnceRight
        '
        Me.rOnceRight.AutoSize = True
        Me.rOnceRight.BackColor = System.Drawing.Color.Transparent
        Me.rOnceRight.Location = New System.Drawing.Point(17, 58)
        Me.rOnceRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rOnceRight.Name = "rOnceRight"
        Me.rOnceRight.Size = New System.Drawing.Size(250, 24)
        Me.rOnceRight.TabIndex = 7
        Me.rOnceRight.Text = "Once, as far right as possible"
        Me.rOnceRight.UseVisualStyleBackColor = False
        '
        'rOnceLeft
        '
        Me.rOnceLeft.AutoSize = True
        Me.rOnceLeft.BackColor = System.Drawing.Color.Transparent
        Me.rOnceLeft.Location = New System.Drawing.Point(17, 29)
        Me.rOnceLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rOnceLeft.Name = "rOnceLeft"
        Me.rOnceLeft.Size = New System.Drawing.Size(240, 24)
        Me.rOnceLeft.TabIndex = 6
        Me.rOnceLeft.Text = "Once, as far left as possible"
        Me.rOnceLeft.UseVisualStyleBackColor = False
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
        Me.Label5.Size = New System.Drawing.Size(510, 59)
        Me.Label5.TabIndex = 61
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCsplit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txtNumberChars)
        Me.Controls.Add(Me.rSplitByChars)
        Me.Controls.Add(Me.cdelimiter)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.btnsplit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtseparate)
        Me.Controls.Add(Me.rsplitby)
        Me.Controls.Add(Me.rfirstandlast)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCsplit"
        Me.Size = New System.Drawing.Size(510, 666)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtseparate As System.Windows.Forms.TextBox
    Friend WithEvents rsplitby As System.Windows.Forms.RadioButton
    Friend WithEvents rfirstandlast As System.Windows.Forms.RadioButton
    Friend WithEvents btnsplit As System.Windows.Forms.Button
    Friend WithEvents chkclearcontents As System.Windows.Forms.CheckBox
    Friend WithEvents chkbackupsheet As System.Windows.Forms.CheckBox
    Friend WithEvents btnslide As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cdelimiter As System.Windows.Forms.ComboBox
    Friend WithEvents rSplitByChars As System.Windows.Forms.RadioButton
    Friend WithEvents txtNumberChars As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rLeftMostDelimiter As System.Windows.Forms.RadioButton
    Friend WithEvents rEachOccurrence As System.Windows.Forms.RadioButton
    Friend WithEvents rRightMostDelimiter As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rRepeatdly As System.Windows.Forms.RadioButton
    Friend WithEvents rOnceRight As System.Windows.Forms.RadioButton
    Friend WithEvents rOnceLeft As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
