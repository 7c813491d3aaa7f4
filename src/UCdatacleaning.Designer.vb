<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCdatacleaning
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCdatacleaning))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkremovenonprinting = New System.Windows.Forms.CheckBox()
        Me.chkremovelinebreaks = New System.Windows.Forms.CheckBox()
        Me.chkremoveexcessspaces = New System.Windows.Forms.CheckBox()
        Me.chktrimleadingtrailing = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chktrim = New System.Windows.Forms.CheckBox()
        Me.chkchangecase = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ruppercase = New System.Windows.Forms.RadioButton()
        Me.rlowercase = New System.Windows.Forms.RadioButton()
        Me.rsentencecase = New System.Windows.Forms.RadioButton()
        Me.rpropercase = New System.Windows.Forms.RadioButton()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkConvert = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chknumbertotext = New System.Windows.Forms.RadioButton()
        Me.chktexttonumbers = New System.Windows.Forms.RadioButton()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(167, 612)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 13
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(162, 562)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(152, 43)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "Apply"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkremovenonprinting)
        Me.GroupBox1.Controls.Add(Me.chkremovelinebreaks)
        Me.GroupBox1.Controls.Add(Me.chkremoveexcessspaces)
        Me.GroupBox1.Controls.Add(Me.chktrimleadingtrailing)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 87)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(454, 117)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'chkremovenonprinting
        '
        Me.chkremovenonprinting.AutoSize = True
        Me.chkremovenonprinting.Checked = True
        Me.chkremovenonprinting.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkremovenonprinting.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkremovenonprinting.Location = New System.Drawing.Point(8, 90)
        Me.chkremovenonprinting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkremovenonprinting.Name = "chkremovenonprinting"
        Me.chkremovenonprinting.Size = New System.Drawing.Size(270, 24)
        Me.chkremovenonprinting.TabIndex = 4
        Me.chkremovenonprinting.Text = "Remove non-printing characters"
        Me.chkremovenonprinting.UseVisualStyleBackColor = True
        '
        'chkremovelinebreaks
        '
        Me.chkremovelinebreaks.AutoSize = True
        Me.chkremovelinebreaks.Checked = True
        Me.chkremovelinebreaks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkremovelinebreaks.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkremovelinebreaks.Location = New System.Drawing.Point(8, 65)
        Me.chkremovelinebreaks.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkremovelinebreaks.Name = "chkremovelinebreaks"
        Me.chkremovelinebreaks.Size = New System.Drawing.Size(236, 24)
        Me.chkremovelinebreaks.TabIndex = 3
        Me.chkremovelinebreaks.Text = "Remove line breaks in cells"
        Me.chkremovelinebreaks.UseVisualStyleBackColor = True
        '
        'chkremoveexcessspaces
        '
        Me.chkremoveexcessspaces.AutoSize = True
        Me.chkremoveexcessspaces.Checked = True
        Me.chkremoveexcessspaces.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkremoveexcessspaces.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkremoveexcessspaces.Location = New System.Drawing.Point(8, 41)
        Me.chkremoveexcessspaces.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkremoveexcessspaces.Name = "chkremoveexcessspaces"
        Me.chkremoveexcessspaces.Size = New System.Drawing.Size(231, 24)
        Me.chkremoveexcessspaces.TabIndex = 2
        Me.chkremoveexcessspaces.Text = "Remove all excess spaces"
        Me.chkremoveexcessspaces.UseVisualStyleBackColor = True
        '
        'chktrimleadingtrailing
        '
        Me.chktrimleadingtrailing.AutoSize = True
        Me.chktrimleadingtrailing.Checked = True
        Me.chktrimleadingtrailing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chktrimleadingtrailing.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chktrimleadingtrailing.Location = New System.Drawing.Point(8, 16)
        Me.chktrimleadingtrailing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chktrimleadingtrailing.Name = "chktrimleadingtrailing"
        Me.chktrimleadingtrailing.Size = New System.Drawing.Size(321, 24)
        Me.chktrimleadingtrailing.TabIndex = 1
        Me.chktrimleadingtrailing.Text = "Trim spaces at the beginning/end of text"
        Me.chktrimleadingtrailing.UseVisualStyleBackColor = True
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
        Me.Label3.Size = New System.Drawing.Size(493, 59)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Data Cleaning"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chktrim
        '
        Me.chktrim.AutoSize = True
        Me.chktrim.BackColor = System.Drawing.Color.Transparent
        Me.chktrim.Checked = True
        Me.chktrim.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chktrim.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chktrim.Location = New System.Drawing.Point(24, 64)
        Me.chktrim.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chktrim.Name = "chktrim"
        Me.chktrim.Size = New System.Drawing.Size(370, 28)
        Me.chktrim.TabIndex = 0
        Me.chktrim.Text = "Trim spaces and non-printing characters"
        Me.chktrim.UseVisualStyleBackColor = False
        '
        'chkchangecase
        '
        Me.chkchangecase.AutoSize = True
        Me.chkchangecase.BackColor = System.Drawing.Color.Transparent
        Me.chkchangecase.Checked = True
        Me.chkchangecase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkchangecase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkchangecase.Location = New System.Drawing.Point(22, 215)
        Me.chkchangecase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkchangecase.Name = "chkchangecase"
        Me.chkchangecase.Size = New System.Drawing.Size(256, 28)
        Me.chkchangecase.TabIndex = 5
        Me.chkchangecase.Text = "Change characters case to"
        Me.chkchangecase.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.ruppercase)
        Me.GroupBox2.Controls.Add(Me.rlowercase)
        Me.GroupBox2.Controls.Add(Me.rsentencecase)
        Me.GroupBox2.Controls.Add(Me.rpropercase)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 240)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(456, 117)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        '
        'ruppercase
        '
        Me.ruppercase.AutoSize = True
        Me.ruppercase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.ruppercase.Location = New System.Drawing.Point(8, 15)
        Me.ruppercase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ruppercase.Name = "ruppercase"
        Me.ruppercase.Size = New System.Drawing.Size(137, 24)
        Me.ruppercase.TabIndex = 6
        Me.ruppercase.Text = "UPPER CASE"
        Me.ruppercase.UseVisualStyleBackColor = True
        '
        'rlowercase
        '
        Me.rlowercase.AutoSize = True
        Me.rlowercase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rlowercase.Location = New System.Drawing.Point(8, 39)
        Me.rlowercase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rlowercase.Name = "rlowercase"
        Me.rlowercase.Size = New System.Drawing.Size(111, 24)
        Me.rlowercase.TabIndex = 7
        Me.rlowercase.Text = "lower case"
        Me.rlowercase.UseVisualStyleBackColor = True
        '
        'rsentencecase
        '
        Me.rsentencecase.AutoSize = True
        Me.rsentencecase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rsentencecase.Location = New System.Drawing.Point(8, 89)
        Me.rsentencecase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rsentencecase.Name = "rsentencecase"
        Me.rsentencecase.Size = New System.Drawing.Size(141, 24)
        Me.rsentencecase.TabIndex = 9
        Me.rsentencecase.Text = "Sentence case"
        Me.rsentencecase.UseVisualStyleBackColor = True
        '
        'rpropercase
        '
        Me.rpropercase.AutoSize = True
        Me.rpropercase.BackColor = System.Drawing.Color.Transparent
        Me.rpropercase.Checked = True
        Me.rpropercase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rpropercase.Location = New System.Drawing.Point(8, 64)
        Me.rpropercase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rpropercase.Name = "rpropercase"
        Me.rpropercase.Size = New System.Drawing.Size(124, 24)
        Me.rpropercase.TabIndex = 8
        Me.rpropercase.TabStop = True
        Me.rpropercase.Text = "Proper Case"
        Me.rpropercase.UseVisualStyleBackColor = False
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
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Olive
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(493, 59)
        Me.Label5.TabIndex = 59
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'chkConvert
        '
        Me.chkConvert.AutoSize = True
        Me.chkConvert.BackColor = System.Drawing.Color.Transparent
        Me.chkConvert.Checked = True
        Me.chkConvert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkConvert.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConvert.Location = New System.Drawing.Point(22, 370)
        Me.chkConvert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkConvert.Name = "chkConvert"
        Me.chkConvert.Size = New System.Drawing.Size(123, 28)
        Me.chkConvert.TabIndex = 10
        Me.chkConvert.Text = "Converting"
        Me.chkConvert.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.chknumbertotext)
        Me.GroupBox3.Controls.Add(Me.chktexttonumbers)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 395)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(456, 156)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        '
        'chknumbertotext
        '
        Me.chknumbertotext.AutoSize = True
        Me.chknumbertotext.BackColor = System.Drawing.Color.Transparent
        Me.chknumbertotext.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chknumbertotext.Location = New System.Drawing.Point(8, 86)
        Me.chknumbertotext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chknumbertotext.Name = "chknumbertotext"
        Me.chknumbertotext.Size = New System.Drawing.Size(149, 24)
        Me.chknumbertotext.TabIndex = 12
        Me.chknumbertotext.Text = "Numbers to text"
        Me.chknumbertotext.UseVisualStyleBackColor = False
        '
        'chktexttonumbers
        '
        Me.chktexttonumbers.AutoSize = True
        Me.chktexttonumbers.BackColor = System.Drawing.Color.Transparent
        Me.chktexttonumbers.Checked = True
        Me.chktexttonumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chktexttonumbers.Location = New System.Drawing.Point(8, 20)
        Me.chktexttonumbers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chktexttonumbers.Name = "chktexttonumbers"
        Me.chktexttonumbers.Size = New System.Drawing.Size(151, 24)
        Me.chktexttonumbers.TabIndex = 11
        Me.chktexttonumbers.TabStop = True
        Me.chktexttonumbers.Text = "Text to numbers"
        Me.chktexttonumbers.UseVisualStyleBackColor = False
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(8, 108)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(441, 44)
        Me.Label31.TabIndex = 6
        Me.Label31.Text = "Converts the numeric cells in text format by adding an apostrophe."
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(441, 39)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Converts a cell with numbers formatted as text to numbers."
        '
        'UCdatacleaning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.chkConvert)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.chkchangecase)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chktrim)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCdatacleaning"
        Me.Size = New System.Drawing.Size(494, 665)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents btnOK As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents chktrim As CheckBox
    Friend WithEvents chktrimleadingtrailing As CheckBox
    Friend WithEvents chkremovenonprinting As CheckBox
    Friend WithEvents chkremovelinebreaks As CheckBox
    Friend WithEvents chkremoveexcessspaces As CheckBox
    Friend WithEvents chkchangecase As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rpropercase As RadioButton
    Friend WithEvents ruppercase As RadioButton
    Friend WithEvents rlowercase As RadioButton
    Friend WithEvents rsentencecase As RadioButton
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents chkConvert As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chknumbertotext As RadioButton
    Friend WithEvents chktexttonumbers As RadioButton
    Friend WithEvents Label31 As Label
    Friend WithEvents Label2 As Label
End Class
