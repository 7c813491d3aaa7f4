<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCfunctions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCfunctions))
        Me.lblcountformulas = New System.Windows.Forms.Label()
        Me.txtsearch = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.btngenerate = New System.Windows.Forms.Button()
        Me.lblarg4 = New System.Windows.Forms.Label()
        Me.txtarg4 = New System.Windows.Forms.TextBox()
        Me.lblarg3 = New System.Windows.Forms.Label()
        Me.txtarg3 = New System.Windows.Forms.TextBox()
        Me.lblarg2 = New System.Windows.Forms.Label()
        Me.txtarg2 = New System.Windows.Forms.TextBox()
        Me.lblarg1 = New System.Windows.Forms.Label()
        Me.txtarg1 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblcountformulas
        '
        Me.lblcountformulas.AutoSize = True
        Me.lblcountformulas.BackColor = System.Drawing.Color.Transparent
        Me.lblcountformulas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcountformulas.ForeColor = System.Drawing.Color.Navy
        Me.lblcountformulas.Location = New System.Drawing.Point(175, 64)
        Me.lblcountformulas.Name = "lblcountformulas"
        Me.lblcountformulas.Size = New System.Drawing.Size(72, 17)
        Me.lblcountformulas.TabIndex = 50
        Me.lblcountformulas.Text = "functions"
        '
        'txtsearch
        '
        Me.txtsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearch.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearch.Location = New System.Drawing.Point(118, 86)
        Me.txtsearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtsearch.Name = "txtsearch"
        Me.txtsearch.Size = New System.Drawing.Size(339, 27)
        Me.txtsearch.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label19.Location = New System.Drawing.Point(18, 91)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 20)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "Search"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 19
        Me.ListBox1.Items.AddRange(New Object() {"ABS (returns the absolute value of a number)", "addition numbers", "ASC (returns ASCII value of a character)", "ATAN (returns the arctangent of a number)", "CHR (returns the char based on the ASCII value)", "CLEAN (remove line breaks and nonprintable chars)", "converts a text string to a number", "COS (returns the cosine of an angle)", "DATEADD (add days to date)", "DATEADD (add months to date)", "DATEADD (add years to date)", "DATEPART (returns day of a given date)", "DATEPART (returns month of a given date)", "DATEPART (returns year of a given date)", "DATEVALUE (returns the serial number of a date)", "DAY (returns the day of the month)", "division numbers", "EXP (returns e raised to the nth power)", "extract hyperlinks", "FIX (returns the integer portion of a number)", "INT (returns the integer portion of a number)", "LCASE (converts a string to lowercase)", "LEFT (return digits from left)", "LOG (returns logarithm of number to specified base)", "LTRIM (remove leading spaces)", "MID (return specified number of characters)", "MONTH (returns the month of a date)", "multiplication numbers", "remove cells if not date", "remove cells if not numeric", "remove cells if not text", "remove date from date and time", "remove from left", "remove from right", "remove time from date", "returns the numbers found in a string", "RIGHT (return digits from right)", "ROUND (round number to specified number of digits)", "ROUNDDOWN (round the number down)", "ROUNDUP (round the number upward)", "RTRIM (remove trailing spaces)", "SIGN (returns the sign of a number)", "SIN (returns the sine of an angle)", "SQRT (returns the square root of a number)", "STRREVERSE (returns a string in reverse order)", "subtraction numbers", "TAN (returns the tangent of an angle)", "TRIM (remove extra spaces)", "UCASE (converts a string to all uppercase)", "YEAR (returns the year of a date)"})
        Me.ListBox1.Location = New System.Drawing.Point(18, 117)
        Me.ListBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(437, 213)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 1
        '
        'btngenerate
        '
        Me.btngenerate.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btngenerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btngenerate.ForeColor = System.Drawing.Color.White
        Me.btngenerate.Location = New System.Drawing.Point(152, 513)
        Me.btngenerate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btngenerate.Name = "btngenerate"
        Me.btngenerate.Size = New System.Drawing.Size(152, 43)
        Me.btngenerate.TabIndex = 6
        Me.btngenerate.Text = "Apply"
        Me.btngenerate.UseVisualStyleBackColor = False
        '
        'lblarg4
        '
        Me.lblarg4.AutoSize = True
        Me.lblarg4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg4.ForeColor = System.Drawing.Color.Black
        Me.lblarg4.Location = New System.Drawing.Point(8, 124)
        Me.lblarg4.Name = "lblarg4"
        Me.lblarg4.Size = New System.Drawing.Size(56, 20)
        Me.lblarg4.TabIndex = 46
        Me.lblarg4.Text = "range:"
        '
        'txtarg4
        '
        Me.txtarg4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtarg4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarg4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarg4.Location = New System.Drawing.Point(232, 121)
        Me.txtarg4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtarg4.Name = "txtarg4"
        Me.txtarg4.Size = New System.Drawing.Size(189, 24)
        Me.txtarg4.TabIndex = 5
        '
        'lblarg3
        '
        Me.lblarg3.AutoSize = True
        Me.lblarg3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg3.ForeColor = System.Drawing.Color.Black
        Me.lblarg3.Location = New System.Drawing.Point(8, 91)
        Me.lblarg3.Name = "lblarg3"
        Me.lblarg3.Size = New System.Drawing.Size(56, 20)
        Me.lblarg3.TabIndex = 44
        Me.lblarg3.Text = "range:"
        '
        'txtarg3
        '
        Me.txtarg3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtarg3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarg3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarg3.Location = New System.Drawing.Point(232, 87)
        Me.txtarg3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtarg3.Name = "txtarg3"
        Me.txtarg3.Size = New System.Drawing.Size(189, 24)
        Me.txtarg3.TabIndex = 4
        '
        'lblarg2
        '
        Me.lblarg2.AutoSize = True
        Me.lblarg2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg2.ForeColor = System.Drawing.Color.Black
        Me.lblarg2.Location = New System.Drawing.Point(8, 58)
        Me.lblarg2.Name = "lblarg2"
        Me.lblarg2.Size = New System.Drawing.Size(56, 20)
        Me.lblarg2.TabIndex = 42
        Me.lblarg2.Text = "range:"
        '
        'txtarg2
        '
        Me.txtarg2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtarg2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarg2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarg2.Location = New System.Drawing.Point(232, 54)
        Me.txtarg2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtarg2.Name = "txtarg2"
        Me.txtarg2.Size = New System.Drawing.Size(189, 24)
        Me.txtarg2.TabIndex = 3
        '
        'lblarg1
        '
        Me.lblarg1.AutoSize = True
        Me.lblarg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg1.ForeColor = System.Drawing.Color.Black
        Me.lblarg1.Location = New System.Drawing.Point(8, 25)
        Me.lblarg1.Name = "lblarg1"
        Me.lblarg1.Size = New System.Drawing.Size(56, 20)
        Me.lblarg1.TabIndex = 40
        Me.lblarg1.Text = "range:"
        '
        'txtarg1
        '
        Me.txtarg1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtarg1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarg1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarg1.Location = New System.Drawing.Point(232, 21)
        Me.txtarg1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtarg1.Name = "txtarg1"
        Me.txtarg1.Size = New System.Drawing.Size(189, 24)
        Me.txtarg1.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblarg4)
        Me.GroupBox1.Controls.Add(Me.txtarg4)
        Me.GroupBox1.Controls.Add(Me.lblarg3)
        Me.GroupBox1.Controls.Add(Me.txtarg3)
        Me.GroupBox1.Controls.Add(Me.lblarg2)
        Me.GroupBox1.Controls.Add(Me.txtarg2)
        Me.GroupBox1.Controls.Add(Me.lblarg1)
        Me.GroupBox1.Controls.Add(Me.txtarg1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(18, 347)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(439, 159)
        Me.GroupBox1.TabIndex = 49
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Input"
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
        Me.Label3.Size = New System.Drawing.Size(483, 59)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "Functions"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.btnslide.TabIndex = 57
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
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(161, 564)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 59
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = False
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
        Me.Label5.Size = New System.Drawing.Size(483, 59)
        Me.Label5.TabIndex = 61
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCfunctions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.lblcountformulas)
        Me.Controls.Add(Me.txtsearch)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.btngenerate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCfunctions"
        Me.Size = New System.Drawing.Size(483, 633)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblcountformulas As Label
    Friend WithEvents txtsearch As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents btngenerate As Button
    Friend WithEvents lblarg4 As Label
    Friend WithEvents txtarg4 As TextBox
    Friend WithEvents lblarg3 As Label
    Friend WithEvents txtarg3 As TextBox
    Friend WithEvents lblarg2 As Label
    Friend WithEvents txtarg2 As TextBox
    Friend WithEvents lblarg1 As Label
    Friend WithEvents txtarg1 As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents Label5 As Label
End Class
