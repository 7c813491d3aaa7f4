<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCsheetscompare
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCsheetscompare))
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.btnnewbrowse = New System.Windows.Forms.Button()
    Me.cnewsheet = New System.Windows.Forms.ComboBox()
    Me.rnewcurrent = New System.Windows.Forms.RadioButton()
    Me.rnewexternal = New System.Windows.Forms.RadioButton()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.btnoldbrowse = New System.Windows.Forms.Button()
    Me.coldsheet = New System.Windows.Forms.ComboBox()
    Me.roldcurrent = New System.Windows.Forms.RadioButton()
    Me.roldexternal = New System.Windows.Forms.RadioButton()
    Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
    Me.btnslide = New System.Windows.Forms.Button()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.ccolumn = New System.Windows.Forms.ComboBox()
    Me.rbasedoncolumn = New System.Windows.Forms.RadioButton()
    Me.rpeertopeer = New System.Windows.Forms.RadioButton()
    Me.GroupBox4 = New System.Windows.Forms.GroupBox()
    Me.chkCaseSensitive = New System.Windows.Forms.CheckBox()
    Me.GroupBox5 = New System.Windows.Forms.GroupBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.txtremovedcolor = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtnewcolor = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtupdatecolor = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
    Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.GroupBox2.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    Me.ContextMenuStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBox2
    '
    Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox2.Controls.Add(Me.btnnewbrowse)
    Me.GroupBox2.Controls.Add(Me.cnewsheet)
    Me.GroupBox2.Controls.Add(Me.rnewcurrent)
    Me.GroupBox2.Controls.Add(Me.rnewexternal)
    Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
    Me.GroupBox2.Location = New System.Drawing.Point(11, 174)
    Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox2.Size = New System.Drawing.Size(434, 110)
    Me.GroupBox2.TabIndex = 63
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "New Sheet"
    '
    'btnnewbrowse
    '
    Me.btnnewbrowse.AutoSize = True
    Me.btnnewbrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
    Me.btnnewbrowse.Location = New System.Drawing.Point(315, 21)
    Me.btnnewbrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.btnnewbrowse.Name = "btnnewbrowse"
    Me.btnnewbrowse.Size = New System.Drawing.Size(101, 30)
    Me.btnnewbrowse.TabIndex = 5
    Me.btnnewbrowse.Text = "Browse..."
    Me.btnnewbrowse.UseVisualStyleBackColor = True
    '
    'cnewsheet
    '
    Me.cnewsheet.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.cnewsheet.FormattingEnabled = True
    Me.cnewsheet.Location = New System.Drawing.Point(26, 71)
    Me.cnewsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.cnewsheet.Name = "cnewsheet"
    Me.cnewsheet.Size = New System.Drawing.Size(389, 28)
    Me.cnewsheet.TabIndex = 7
    '
    'rnewcurrent
    '
    Me.rnewcurrent.AutoSize = True
    Me.rnewcurrent.Location = New System.Drawing.Point(26, 44)
    Me.rnewcurrent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.rnewcurrent.Name = "rnewcurrent"
    Me.rnewcurrent.Size = New System.Drawing.Size(202, 24)
    Me.rnewcurrent.TabIndex = 6
    Me.rnewcurrent.Text = "From current workbook"
    Me.rnewcurrent.UseVisualStyleBackColor = True
    '
    'rnewexternal
    '
    Me.rnewexternal.AutoSize = True
    Me.rnewexternal.Checked = True
    Me.rnewexternal.Location = New System.Drawing.Point(26, 21)
    Me.rnewexternal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.rnewexternal.Name = "rnewexternal"
    Me.rnewexternal.Size = New System.Drawing.Size(208, 24)
    Me.rnewexternal.TabIndex = 4
    Me.rnewexternal.TabStop = True
    Me.rnewexternal.Text = "From external workbook"
    Me.rnewexternal.UseVisualStyleBackColor = True
    '
    'btnOK
    '
    Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
    Me.btnOK.ForeColor = System.Drawing.Color.White
    Me.btnOK.Location = New System.Drawing.Point(152, 583)
    Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(152, 43)
    Me.btnOK.TabIndex = 16
    Me.btnOK.Text = "Apply"
    Me.btnOK.UseVisualStyleBackColor = False
    '
    'GroupBox1
    '
    Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox1.Controls.Add(Me.btnoldbrowse)
    Me.GroupBox1.Controls.Add(Me.coldsheet)
    Me.GroupBox1.Controls.Add(Me.roldcurrent)
    Me.GroupBox1.Controls.Add(Me.roldexternal)
    Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
    Me.GroupBox1.Location = New System.Drawing.Point(11, 62)
    Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox1.Size = New System.Drawing.Size(434, 111)
    Me.GroupBox1.TabIndex = 59
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Old Sheet"
    '
    'btnoldbrowse
    '
    Me.btnoldbrowse.AutoSize = True
    Me.btnoldbrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
    Me.btnoldbrowse.Location = New System.Drawing.Point(315, 21)
    Me.btnoldbrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.btnoldbrowse.Name = "btnoldbrowse"
    Me.btnoldbrowse.Size = New System.Drawing.Size(101, 30)
    Me.btnoldbrowse.TabIndex = 1
    Me.btnoldbrowse.Text = "Browse..."
    Me.btnoldbrowse.UseVisualStyleBackColor = True
    '
    'coldsheet
    '
    Me.coldsheet.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.coldsheet.FormattingEnabled = True
    Me.coldsheet.Location = New System.Drawing.Point(24, 71)
    Me.coldsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.coldsheet.Name = "coldsheet"
    Me.coldsheet.Size = New System.Drawing.Size(391, 28)
    Me.coldsheet.TabIndex = 3
    '
    'roldcurrent
    '
    Me.roldcurrent.AutoSize = True
    Me.roldcurrent.Location = New System.Drawing.Point(24, 44)
    Me.roldcurrent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.roldcurrent.Name = "roldcurrent"
    Me.roldcurrent.Size = New System.Drawing.Size(202, 24)
    Me.roldcurrent.TabIndex = 2
    Me.roldcurrent.Text = "From current workbook"
    Me.roldcurrent.UseVisualStyleBackColor = True
    '
    'roldexternal
    '
    Me.roldexternal.AutoSize = True
    Me.roldexternal.Checked = True
    Me.roldexternal.Location = New System.Drawing.Point(24, 21)
    Me.roldexternal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.roldexternal.Name = "roldexternal"
    Me.roldexternal.Size = New System.Drawing.Size(208, 24)
    Me.roldexternal.TabIndex = 0
    Me.roldexternal.TabStop = True
    Me.roldexternal.Text = "From external workbook"
    Me.roldexternal.UseVisualStyleBackColor = True
    '
    'ColorDialog1
    '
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
    Me.btnslide.TabIndex = 67
    Me.btnslide.UseVisualStyleBackColor = False
    '
    'GroupBox3
    '
    Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox3.Controls.Add(Me.ccolumn)
    Me.GroupBox3.Controls.Add(Me.rbasedoncolumn)
    Me.GroupBox3.Controls.Add(Me.rpeertopeer)
    Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
    Me.GroupBox3.Location = New System.Drawing.Point(11, 285)
    Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox3.Size = New System.Drawing.Size(434, 124)
    Me.GroupBox3.TabIndex = 68
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Comparison Type"
    '
    'ccolumn
    '
    Me.ccolumn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.ccolumn.FormattingEnabled = True
    Me.ccolumn.Location = New System.Drawing.Point(24, 47)
    Me.ccolumn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.ccolumn.Name = "ccolumn"
    Me.ccolumn.Size = New System.Drawing.Size(391, 28)
    Me.ccolumn.TabIndex = 9
    '
    'rbasedoncolumn
    '
    Me.rbasedoncolumn.AutoSize = True
    Me.rbasedoncolumn.Checked = True
    Me.rbasedoncolumn.Location = New System.Drawing.Point(24, 20)
    Me.rbasedoncolumn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.rbasedoncolumn.Name = "rbasedoncolumn"
    Me.rbasedoncolumn.Size = New System.Drawing.Size(163, 24)
    Me.rbasedoncolumn.TabIndex = 8
    Me.rbasedoncolumn.TabStop = True
    Me.rbasedoncolumn.Text = "Based on Column"
    Me.rbasedoncolumn.UseVisualStyleBackColor = True
    '
    'rpeertopeer
    '
    Me.rpeertopeer.AutoSize = True
    Me.rpeertopeer.Location = New System.Drawing.Point(24, 89)
    Me.rpeertopeer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.rpeertopeer.Name = "rpeertopeer"
    Me.rpeertopeer.Size = New System.Drawing.Size(124, 24)
    Me.rpeertopeer.TabIndex = 10
    Me.rpeertopeer.Text = "Peer to Peer"
    Me.rpeertopeer.UseVisualStyleBackColor = True
    '
    'GroupBox4
    '
    Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox4.Controls.Add(Me.chkCaseSensitive)
    Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
    Me.GroupBox4.Location = New System.Drawing.Point(11, 411)
    Me.GroupBox4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox4.Size = New System.Drawing.Size(434, 58)
    Me.GroupBox4.TabIndex = 69
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Options"
    '
    'chkCaseSensitive
    '
    Me.chkCaseSensitive.AutoSize = True
    Me.chkCaseSensitive.Checked = True
    Me.chkCaseSensitive.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkCaseSensitive.Location = New System.Drawing.Point(24, 21)
    Me.chkCaseSensitive.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.chkCaseSensitive.Name = "chkCaseSensitive"
    Me.chkCaseSensitive.Size = New System.Drawing.Size(143, 24)
    Me.chkCaseSensitive.TabIndex = 11
    Me.chkCaseSensitive.Text = "Case Sensitive"
    Me.chkCaseSensitive.UseVisualStyleBackColor = True
    '
    'GroupBox5
    '
    Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox5.Controls.Add(Me.Label4)
    Me.GroupBox5.Controls.Add(Me.txtremovedcolor)
    Me.GroupBox5.Controls.Add(Me.Label2)
    Me.GroupBox5.Controls.Add(Me.txtnewcolor)
    Me.GroupBox5.Controls.Add(Me.Label1)
    Me.GroupBox5.Controls.Add(Me.txtupdatecolor)
    Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
    Me.GroupBox5.Location = New System.Drawing.Point(11, 476)
    Me.GroupBox5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.GroupBox5.Size = New System.Drawing.Size(434, 94)
    Me.GroupBox5.TabIndex = 70
    Me.GroupBox5.TabStop = False
    Me.GroupBox5.Text = "Colors"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(287, 27)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(79, 20)
    Me.Label4.TabIndex = 7
    Me.Label4.Text = "Removed"
    '
    'txtremovedcolor
    '
    Me.txtremovedcolor.BackColor = System.Drawing.Color.Red
    Me.txtremovedcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtremovedcolor.Cursor = System.Windows.Forms.Cursors.Hand
    Me.txtremovedcolor.Location = New System.Drawing.Point(291, 57)
    Me.txtremovedcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.txtremovedcolor.Multiline = True
    Me.txtremovedcolor.Name = "txtremovedcolor"
    Me.txtremovedcolor.ReadOnly = True
    Me.txtremovedcolor.Size = New System.Drawing.Size(77, 23)
    Me.txtremovedcolor.TabIndex = 15
    Me.txtremovedcolor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(190, 27)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(42, 20)
    Me.Label2.TabIndex = 5
    Me.Label2.Text = "New"
    '
    'txtnewcolor
    '
    Me.txtnewcolor.BackColor = System.Drawing.Color.Blue
    Me.txtnewcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtnewcolor.Cursor = System.Windows.Forms.Cursors.Hand
    Me.txtnewcolor.Location = New System.Drawing.Point(175, 57)
    Me.txtnewcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.txtnewcolor.Multiline = True
    Me.txtnewcolor.Name = "txtnewcolor"
    Me.txtnewcolor.ReadOnly = True
    Me.txtnewcolor.Size = New System.Drawing.Size(77, 23)
    Me.txtnewcolor.TabIndex = 14
    Me.txtnewcolor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(62, 27)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(62, 20)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Update"
    '
    'txtupdatecolor
    '
    Me.txtupdatecolor.BackColor = System.Drawing.Color.Green
    Me.txtupdatecolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtupdatecolor.Cursor = System.Windows.Forms.Cursors.Hand
    Me.txtupdatecolor.Location = New System.Drawing.Point(58, 57)
    Me.txtupdatecolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.txtupdatecolor.Multiline = True
    Me.txtupdatecolor.Name = "txtupdatecolor"
    Me.txtupdatecolor.ReadOnly = True
    Me.txtupdatecolor.Size = New System.Drawing.Size(77, 23)
    Me.txtupdatecolor.TabIndex = 13
    Me.txtupdatecolor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
    Me.Label3.Size = New System.Drawing.Size(463, 59)
    Me.Label3.TabIndex = 17
    Me.Label3.Text = "Compare Sheets"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'OpenFileDialog1
    '
    Me.OpenFileDialog1.FileName = "OpenFileDialog1"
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
    'Label5
    '
    Me.Label5.BackColor = System.Drawing.Color.Olive
    Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.White
    Me.Label5.Location = New System.Drawing.Point(0, 0)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(463, 59)
    Me.Label5.TabIndex = 71
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.Label5.Visible = False
    '
    'UCsheetscompare
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoScroll = True
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.GroupBox5)
    Me.Controls.Add(Me.GroupBox4)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.btnslide)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Label3)
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.Name = "UCsheetscompare"
    Me.Size = New System.Drawing.Size(463, 649)
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    Me.ContextMenuStrip1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents btnslide As System.Windows.Forms.Button
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
  Friend WithEvents roldexternal As System.Windows.Forms.RadioButton
  Friend WithEvents coldsheet As System.Windows.Forms.ComboBox
  Friend WithEvents roldcurrent As System.Windows.Forms.RadioButton
  Friend WithEvents cnewsheet As System.Windows.Forms.ComboBox
  Friend WithEvents rnewcurrent As System.Windows.Forms.RadioButton
  Friend WithEvents rnewexternal As System.Windows.Forms.RadioButton
  Friend WithEvents btnoldbrowse As System.Windows.Forms.Button
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents rbasedoncolumn As System.Windows.Forms.RadioButton
  Friend WithEvents rpeertopeer As System.Windows.Forms.RadioButton
  Friend WithEvents ccolumn As System.Windows.Forms.ComboBox
  Friend WithEvents btnnewbrowse As System.Windows.Forms.Button
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtupdatecolor As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents txtremovedcolor As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtnewcolor As System.Windows.Forms.TextBox
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
  Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
  Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
  Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
