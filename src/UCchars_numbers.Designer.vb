<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCchars_numbers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCchars_numbers))
        Me.btnremove = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkallnoncharsnumbers = New System.Windows.Forms.CheckBox()
        Me.chknumbers = New System.Windows.Forms.CheckBox()
        Me.chkchars = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cNumeric = New System.Windows.Forms.ComboBox()
        Me.cAlpha = New System.Windows.Forms.ComboBox()
        Me.chkNonNumeric = New System.Windows.Forms.CheckBox()
        Me.chkNonAlpha = New System.Windows.Forms.CheckBox()
        Me.chkNonPrinting = New System.Windows.Forms.CheckBox()
        Me.chkCustom = New System.Windows.Forms.CheckBox()
        Me.txtCustom = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnremove
        '
        Me.btnremove.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnremove.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnremove.ForeColor = System.Drawing.Color.White
        Me.btnremove.Location = New System.Drawing.Point(135, 384)
        Me.btnremove.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnremove.Name = "btnremove"
        Me.btnremove.Size = New System.Drawing.Size(152, 43)
        Me.btnremove.TabIndex = 13
        Me.btnremove.Text = "Apply"
        Me.btnremove.UseVisualStyleBackColor = False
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
        Me.Label3.Text = "Remove Characters"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkallnoncharsnumbers
        '
        Me.chkallnoncharsnumbers.AutoSize = True
        Me.chkallnoncharsnumbers.BackColor = System.Drawing.Color.Transparent
        Me.chkallnoncharsnumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkallnoncharsnumbers.Location = New System.Drawing.Point(235, 227)
        Me.chkallnoncharsnumbers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkallnoncharsnumbers.Name = "chkallnoncharsnumbers"
        Me.chkallnoncharsnumbers.Size = New System.Drawing.Size(167, 24)
        Me.chkallnoncharsnumbers.TabIndex = 9
        Me.chkallnoncharsnumbers.Text = "Non-alphanumeric"
        Me.chkallnoncharsnumbers.UseVisualStyleBackColor = False
        '
        'chknumbers
        '
        Me.chknumbers.AutoSize = True
        Me.chknumbers.BackColor = System.Drawing.Color.Transparent
        Me.chknumbers.Checked = True
        Me.chknumbers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chknumbers.Location = New System.Drawing.Point(18, 106)
        Me.chknumbers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chknumbers.Name = "chknumbers"
        Me.chknumbers.Size = New System.Drawing.Size(94, 24)
        Me.chknumbers.TabIndex = 2
        Me.chknumbers.Text = "Numeric"
        Me.chknumbers.UseVisualStyleBackColor = False
        '
        'chkchars
        '
        Me.chkchars.AutoSize = True
        Me.chkchars.BackColor = System.Drawing.Color.Transparent
        Me.chkchars.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkchars.Location = New System.Drawing.Point(18, 147)
        Me.chkchars.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkchars.Name = "chkchars"
        Me.chkchars.Size = New System.Drawing.Size(73, 24)
        Me.chkchars.TabIndex = 4
        Me.chkchars.Text = "Alpha"
        Me.chkchars.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(14, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 20)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Remove:"
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(135, 434)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 12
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
        Me.btnslide.TabIndex = 55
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
        'cNumeric
        '
        Me.cNumeric.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cNumeric.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cNumeric.FormattingEnabled = True
        Me.cNumeric.Items.AddRange(New Object() {"Only numbers", "Numbers with period"})
        Me.cNumeric.Location = New System.Drawing.Point(154, 105)
        Me.cNumeric.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cNumeric.Name = "cNumeric"
        Me.cNumeric.Size = New System.Drawing.Size(271, 28)
        Me.cNumeric.TabIndex = 3
        '
        'cAlpha
        '
        Me.cAlpha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cAlpha.Enabled = False
        Me.cAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cAlpha.FormattingEnabled = True
        Me.cAlpha.Items.AddRange(New Object() {"All Alpha", "Capital Letters", "Small Letters"})
        Me.cAlpha.Location = New System.Drawing.Point(154, 146)
        Me.cAlpha.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cAlpha.Name = "cAlpha"
        Me.cAlpha.Size = New System.Drawing.Size(271, 28)
        Me.cAlpha.TabIndex = 5
        '
        'chkNonNumeric
        '
        Me.chkNonNumeric.AutoSize = True
        Me.chkNonNumeric.BackColor = System.Drawing.Color.Transparent
        Me.chkNonNumeric.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNonNumeric.Location = New System.Drawing.Point(18, 195)
        Me.chkNonNumeric.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNonNumeric.Name = "chkNonNumeric"
        Me.chkNonNumeric.Size = New System.Drawing.Size(127, 24)
        Me.chkNonNumeric.TabIndex = 6
        Me.chkNonNumeric.Text = "Non-numeric"
        Me.chkNonNumeric.UseVisualStyleBackColor = False
        '
        'chkNonAlpha
        '
        Me.chkNonAlpha.AutoSize = True
        Me.chkNonAlpha.BackColor = System.Drawing.Color.Transparent
        Me.chkNonAlpha.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNonAlpha.Location = New System.Drawing.Point(235, 195)
        Me.chkNonAlpha.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNonAlpha.Name = "chkNonAlpha"
        Me.chkNonAlpha.Size = New System.Drawing.Size(107, 24)
        Me.chkNonAlpha.TabIndex = 7
        Me.chkNonAlpha.Text = "Non-alpha"
        Me.chkNonAlpha.UseVisualStyleBackColor = False
        '
        'chkNonPrinting
        '
        Me.chkNonPrinting.AutoSize = True
        Me.chkNonPrinting.BackColor = System.Drawing.Color.Transparent
        Me.chkNonPrinting.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNonPrinting.Location = New System.Drawing.Point(18, 227)
        Me.chkNonPrinting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkNonPrinting.Name = "chkNonPrinting"
        Me.chkNonPrinting.Size = New System.Drawing.Size(122, 24)
        Me.chkNonPrinting.TabIndex = 8
        Me.chkNonPrinting.Text = "Non-printing"
        Me.chkNonPrinting.UseVisualStyleBackColor = False
        '
        'chkCustom
        '
        Me.chkCustom.AutoSize = True
        Me.chkCustom.BackColor = System.Drawing.Color.Transparent
        Me.chkCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCustom.Location = New System.Drawing.Point(18, 259)
        Me.chkCustom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCustom.Name = "chkCustom"
        Me.chkCustom.Size = New System.Drawing.Size(332, 24)
        Me.chkCustom.TabIndex = 10
        Me.chkCustom.Text = "Custom:(eg. b@ will delete all 'b' or '@')"
        Me.chkCustom.UseVisualStyleBackColor = False
        '
        'txtCustom
        '
        Me.txtCustom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCustom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCustom.Enabled = False
        Me.txtCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtCustom.Location = New System.Drawing.Point(19, 291)
        Me.txtCustom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCustom.Name = "txtCustom"
        Me.txtCustom.Size = New System.Drawing.Size(409, 27)
        Me.txtCustom.TabIndex = 11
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
        Me.Label5.TabIndex = 60
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCchars_numbers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCustom)
        Me.Controls.Add(Me.chkCustom)
        Me.Controls.Add(Me.chkNonPrinting)
        Me.Controls.Add(Me.chkNonAlpha)
        Me.Controls.Add(Me.chkNonNumeric)
        Me.Controls.Add(Me.cAlpha)
        Me.Controls.Add(Me.cNumeric)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chkallnoncharsnumbers)
        Me.Controls.Add(Me.chknumbers)
        Me.Controls.Add(Me.chkchars)
        Me.Controls.Add(Me.btnremove)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCchars_numbers"
        Me.Size = New System.Drawing.Size(441, 586)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnremove As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkallnoncharsnumbers As System.Windows.Forms.CheckBox
    Friend WithEvents chknumbers As System.Windows.Forms.CheckBox
    Friend WithEvents chkchars As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkbackupsheet As System.Windows.Forms.CheckBox
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cNumeric As ComboBox
    Friend WithEvents cAlpha As ComboBox
    Friend WithEvents chkNonNumeric As CheckBox
    Friend WithEvents chkNonAlpha As CheckBox
    Friend WithEvents chkNonPrinting As CheckBox
    Friend WithEvents chkCustom As CheckBox
    Friend WithEvents txtCustom As TextBox
    Friend WithEvents Label5 As Label
End Class
