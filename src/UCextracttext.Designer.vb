<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCextracttext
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCextracttext))
        Me.pOccurrencetoExtract = New System.Windows.Forms.PictureBox()
        Me.txtBetween1 = New System.Windows.Forms.TextBox()
        Me.rBetween = New System.Windows.Forms.RadioButton()
        Me.rAfter = New System.Windows.Forms.RadioButton()
        Me.rBefore = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtExractDelimeter = New System.Windows.Forms.TextBox()
        Me.chkExractDelimeter = New System.Windows.Forms.CheckBox()
        Me.PExtractDelimeter = New System.Windows.Forms.PictureBox()
        Me.UDOccurrence = New System.Windows.Forms.NumericUpDown()
        Me.pIgnoreDuplicates = New System.Windows.Forms.PictureBox()
        Me.chkIgnoreDuplicates = New System.Windows.Forms.CheckBox()
        Me.chkOccurrence = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBetween2 = New System.Windows.Forms.TextBox()
        Me.txtAfter = New System.Windows.Forms.TextBox()
        Me.txtBefore = New System.Windows.Forms.TextBox()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnslide = New System.Windows.Forms.Button()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnok = New System.Windows.Forms.Button()
        Me.btnselect1 = New System.Windows.Forms.Button()
        Me.txtTitlesRange = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnselect = New System.Windows.Forms.Button()
        Me.txtResultRange = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.pOccurrencetoExtract, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PExtractDelimeter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UDOccurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pIgnoreDuplicates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pOccurrencetoExtract
        '
        Me.pOccurrencetoExtract.Image = CType(resources.GetObject("pOccurrencetoExtract.Image"), System.Drawing.Image)
        Me.pOccurrencetoExtract.Location = New System.Drawing.Point(19, 173)
        Me.pOccurrencetoExtract.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pOccurrencetoExtract.Name = "pOccurrencetoExtract"
        Me.pOccurrencetoExtract.Size = New System.Drawing.Size(16, 15)
        Me.pOccurrencetoExtract.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pOccurrencetoExtract.TabIndex = 72
        Me.pOccurrencetoExtract.TabStop = False
        '
        'txtBetween1
        '
        Me.txtBetween1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBetween1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBetween1.Location = New System.Drawing.Point(41, 138)
        Me.txtBetween1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBetween1.Name = "txtBetween1"
        Me.txtBetween1.Size = New System.Drawing.Size(136, 27)
        Me.txtBetween1.TabIndex = 7
        '
        'rBetween
        '
        Me.rBetween.AutoSize = True
        Me.rBetween.Location = New System.Drawing.Point(15, 110)
        Me.rBetween.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rBetween.Name = "rBetween"
        Me.rBetween.Size = New System.Drawing.Size(100, 24)
        Me.rBetween.TabIndex = 6
        Me.rBetween.Text = "Between:"
        Me.rBetween.UseVisualStyleBackColor = True
        '
        'rAfter
        '
        Me.rAfter.AutoSize = True
        Me.rAfter.Location = New System.Drawing.Point(15, 66)
        Me.rAfter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rAfter.Name = "rAfter"
        Me.rAfter.Size = New System.Drawing.Size(66, 24)
        Me.rAfter.TabIndex = 4
        Me.rAfter.Text = "After"
        Me.rAfter.UseVisualStyleBackColor = True
        '
        'rBefore
        '
        Me.rBefore.AutoSize = True
        Me.rBefore.Checked = True
        Me.rBefore.Location = New System.Drawing.Point(15, 29)
        Me.rBefore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rBefore.Name = "rBefore"
        Me.rBefore.Size = New System.Drawing.Size(80, 24)
        Me.rBefore.TabIndex = 2
        Me.rBefore.TabStop = True
        Me.rBefore.Text = "Before"
        Me.rBefore.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtExractDelimeter)
        Me.GroupBox3.Controls.Add(Me.chkExractDelimeter)
        Me.GroupBox3.Controls.Add(Me.PExtractDelimeter)
        Me.GroupBox3.Controls.Add(Me.UDOccurrence)
        Me.GroupBox3.Controls.Add(Me.pIgnoreDuplicates)
        Me.GroupBox3.Controls.Add(Me.chkIgnoreDuplicates)
        Me.GroupBox3.Controls.Add(Me.chkOccurrence)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtBetween2)
        Me.GroupBox3.Controls.Add(Me.txtAfter)
        Me.GroupBox3.Controls.Add(Me.txtBefore)
        Me.GroupBox3.Controls.Add(Me.pOccurrencetoExtract)
        Me.GroupBox3.Controls.Add(Me.txtBetween1)
        Me.GroupBox3.Controls.Add(Me.rBetween)
        Me.GroupBox3.Controls.Add(Me.rAfter)
        Me.GroupBox3.Controls.Add(Me.rBefore)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 149)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(453, 302)
        Me.GroupBox3.TabIndex = 89
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Extract text:"
        '
        'txtExractDelimeter
        '
        Me.txtExractDelimeter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtExractDelimeter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExractDelimeter.Location = New System.Drawing.Point(289, 198)
        Me.txtExractDelimeter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtExractDelimeter.Name = "txtExractDelimeter"
        Me.txtExractDelimeter.Size = New System.Drawing.Size(136, 27)
        Me.txtExractDelimeter.TabIndex = 12
        '
        'chkExractDelimeter
        '
        Me.chkExractDelimeter.AutoSize = True
        Me.chkExractDelimeter.Location = New System.Drawing.Point(41, 199)
        Me.chkExractDelimeter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkExractDelimeter.Name = "chkExractDelimeter"
        Me.chkExractDelimeter.Size = New System.Drawing.Size(153, 24)
        Me.chkExractDelimeter.TabIndex = 11
        Me.chkExractDelimeter.Text = "Extract delimiter"
        Me.chkExractDelimeter.UseVisualStyleBackColor = True
        '
        'PExtractDelimeter
        '
        Me.PExtractDelimeter.Image = CType(resources.GetObject("PExtractDelimeter.Image"), System.Drawing.Image)
        Me.PExtractDelimeter.Location = New System.Drawing.Point(19, 202)
        Me.PExtractDelimeter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PExtractDelimeter.Name = "PExtractDelimeter"
        Me.PExtractDelimeter.Size = New System.Drawing.Size(16, 15)
        Me.PExtractDelimeter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PExtractDelimeter.TabIndex = 81
        Me.PExtractDelimeter.TabStop = False
        '
        'UDOccurrence
        '
        Me.UDOccurrence.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDOccurrence.Location = New System.Drawing.Point(289, 169)
        Me.UDOccurrence.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDOccurrence.Maximum = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.UDOccurrence.Minimum = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.UDOccurrence.Name = "UDOccurrence"
        Me.UDOccurrence.Size = New System.Drawing.Size(134, 27)
        Me.UDOccurrence.TabIndex = 10
        Me.UDOccurrence.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pIgnoreDuplicates
        '
        Me.pIgnoreDuplicates.Image = CType(resources.GetObject("pIgnoreDuplicates.Image"), System.Drawing.Image)
        Me.pIgnoreDuplicates.Location = New System.Drawing.Point(19, 231)
        Me.pIgnoreDuplicates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pIgnoreDuplicates.Name = "pIgnoreDuplicates"
        Me.pIgnoreDuplicates.Size = New System.Drawing.Size(16, 15)
        Me.pIgnoreDuplicates.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pIgnoreDuplicates.TabIndex = 79
        Me.pIgnoreDuplicates.TabStop = False
        '
        'chkIgnoreDuplicates
        '
        Me.chkIgnoreDuplicates.AutoSize = True
        Me.chkIgnoreDuplicates.Location = New System.Drawing.Point(41, 228)
        Me.chkIgnoreDuplicates.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIgnoreDuplicates.Name = "chkIgnoreDuplicates"
        Me.chkIgnoreDuplicates.Size = New System.Drawing.Size(158, 24)
        Me.chkIgnoreDuplicates.TabIndex = 13
        Me.chkIgnoreDuplicates.Text = "Ignore duplicates"
        Me.chkIgnoreDuplicates.UseVisualStyleBackColor = True
        '
        'chkOccurrence
        '
        Me.chkOccurrence.AutoSize = True
        Me.chkOccurrence.Location = New System.Drawing.Point(41, 170)
        Me.chkOccurrence.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOccurrence.Name = "chkOccurrence"
        Me.chkOccurrence.Size = New System.Drawing.Size(194, 24)
        Me.chkOccurrence.TabIndex = 9
        Me.chkOccurrence.Text = "Occurrence to extract"
        Me.chkOccurrence.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(210, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 20)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "And"
        '
        'txtBetween2
        '
        Me.txtBetween2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBetween2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBetween2.Location = New System.Drawing.Point(289, 138)
        Me.txtBetween2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBetween2.Name = "txtBetween2"
        Me.txtBetween2.Size = New System.Drawing.Size(136, 27)
        Me.txtBetween2.TabIndex = 8
        '
        'txtAfter
        '
        Me.txtAfter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtAfter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAfter.Location = New System.Drawing.Point(144, 66)
        Me.txtAfter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAfter.Name = "txtAfter"
        Me.txtAfter.Size = New System.Drawing.Size(283, 27)
        Me.txtAfter.TabIndex = 5
        '
        'txtBefore
        '
        Me.txtBefore.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBefore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBefore.Location = New System.Drawing.Point(144, 29)
        Me.txtBefore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBefore.Name = "txtBefore"
        Me.txtBefore.Size = New System.Drawing.Size(283, 27)
        Me.txtBefore.TabIndex = 3
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'RememberMySettingsToolStripMenuItem
        '
        Me.RememberMySettingsToolStripMenuItem.Name = "RememberMySettingsToolStripMenuItem"
        Me.RememberMySettingsToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.RememberMySettingsToolStripMenuItem.Text = "Remember my settings"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RememberMySettingsToolStripMenuItem, Me.ResetToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(235, 82)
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
        Me.btnslide.TabIndex = 87
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(166, 525)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 18
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = False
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
        Me.Label3.Size = New System.Drawing.Size(465, 59)
        Me.Label3.TabIndex = 85
        Me.Label3.Text = "Extract Text"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok.ForeColor = System.Drawing.Color.White
        Me.btnok.Location = New System.Drawing.Point(156, 474)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(152, 43)
        Me.btnok.TabIndex = 17
        Me.btnok.Text = "Extract"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'btnselect1
        '
        Me.btnselect1.BackColor = System.Drawing.Color.White
        Me.btnselect1.BackgroundImage = CType(resources.GetObject("btnselect1.BackgroundImage"), System.Drawing.Image)
        Me.btnselect1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect1.FlatAppearance.BorderSize = 0
        Me.btnselect1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect1.Location = New System.Drawing.Point(404, 81)
        Me.btnselect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect1.Name = "btnselect1"
        Me.btnselect1.Size = New System.Drawing.Size(30, 22)
        Me.btnselect1.TabIndex = 1
        Me.btnselect1.UseVisualStyleBackColor = False
        '
        'txtTitlesRange
        '
        Me.txtTitlesRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTitlesRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTitlesRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitlesRange.Location = New System.Drawing.Point(247, 80)
        Me.txtTitlesRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTitlesRange.Name = "txtTitlesRange"
        Me.txtTitlesRange.Size = New System.Drawing.Size(188, 24)
        Me.txtTitlesRange.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label2.Location = New System.Drawing.Point(5, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 20)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Select your range:"
        '
        'btnselect
        '
        Me.btnselect.BackColor = System.Drawing.Color.White
        Me.btnselect.BackgroundImage = CType(resources.GetObject("btnselect.BackgroundImage"), System.Drawing.Image)
        Me.btnselect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect.FlatAppearance.BorderSize = 0
        Me.btnselect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect.Location = New System.Drawing.Point(406, 114)
        Me.btnselect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect.Name = "btnselect"
        Me.btnselect.Size = New System.Drawing.Size(30, 22)
        Me.btnselect.TabIndex = 93
        Me.btnselect.UseVisualStyleBackColor = False
        '
        'txtResultRange
        '
        Me.txtResultRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtResultRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResultRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResultRange.Location = New System.Drawing.Point(246, 113)
        Me.txtResultRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtResultRange.Name = "txtResultRange"
        Me.txtResultRange.Size = New System.Drawing.Size(189, 24)
        Me.txtResultRange.TabIndex = 94
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(5, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(159, 20)
        Me.Label4.TabIndex = 95
        Me.Label4.Text = "Place the results to:"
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
        Me.Label5.Size = New System.Drawing.Size(465, 59)
        Me.Label5.TabIndex = 89
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCextracttext
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnselect)
        Me.Controls.Add(Me.txtResultRange)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnselect1)
        Me.Controls.Add(Me.txtTitlesRange)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnok)
        Me.Name = "UCextracttext"
        Me.Size = New System.Drawing.Size(465, 633)
        CType(Me.pOccurrencetoExtract, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PExtractDelimeter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UDOccurrence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pIgnoreDuplicates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pOccurrencetoExtract As System.Windows.Forms.PictureBox
    Friend WithEvents txtBetween1 As TextBox
    Friend WithEvents rBetween As RadioButton
    Friend WithEvents rAfter As RadioButton
    Friend WithEvents rBefore As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents btnslide As Button
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnok As Button
    Friend WithEvents txtAfter As TextBox
    Friend WithEvents txtBefore As TextBox
    Friend WithEvents txtBetween2 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkOccurrence As CheckBox
    Friend WithEvents chkIgnoreDuplicates As CheckBox
    Friend WithEvents pIgnoreDuplicates As PictureBox
    Friend WithEvents UDOccurrence As NumericUpDown
    Friend WithEvents txtExractDelimeter As TextBox
    Friend WithEvents chkExractDelimeter As CheckBox
    Friend WithEvents PExtractDelimeter As PictureBox
    Friend WithEvents btnselect1 As Button
    Friend WithEvents txtTitlesRange As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnselect As Button
    Friend WithEvents txtResultRange As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
End Class
