<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCfillblankcells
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCfillblankcells))
        Me.btninsert = New System.Windows.Forms.Button()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rLeft = New System.Windows.Forms.RadioButton()
        Me.rRight = New System.Windows.Forms.RadioButton()
        Me.rUp = New System.Windows.Forms.RadioButton()
        Me.rDown = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rFixedValue = New System.Windows.Forms.RadioButton()
        Me.rLinearValues = New System.Windows.Forms.RadioButton()
        Me.rBasedonValues = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtFixedValue = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rLefttoRight = New System.Windows.Forms.RadioButton()
        Me.rToptoBottom = New System.Windows.Forms.RadioButton()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btninsert
        '
        Me.btninsert.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btninsert.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btninsert.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btninsert.ForeColor = System.Drawing.Color.White
        Me.btninsert.Location = New System.Drawing.Point(88, 425)
        Me.btninsert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btninsert.Name = "btninsert"
        Me.btninsert.Size = New System.Drawing.Size(152, 43)
        Me.btninsert.TabIndex = 5
        Me.btninsert.Text = "Insert"
        Me.btninsert.UseVisualStyleBackColor = False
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
        Me.btnslide.TabIndex = 82
        Me.btnslide.UseVisualStyleBackColor = False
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
        Me.Label3.Size = New System.Drawing.Size(348, 59)
        Me.Label3.TabIndex = 81
        Me.Label3.Text = "Fill Blank Cells"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rLeft)
        Me.GroupBox1.Controls.Add(Me.rRight)
        Me.GroupBox1.Controls.Add(Me.rUp)
        Me.GroupBox1.Controls.Add(Me.rDown)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 239)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(342, 151)
        Me.GroupBox1.TabIndex = 83
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options:"
        '
        'rLeft
        '
        Me.rLeft.Location = New System.Drawing.Point(26, 116)
        Me.rLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rLeft.Name = "rLeft"
        Me.rLeft.Size = New System.Drawing.Size(291, 21)
        Me.rLeft.TabIndex = 6
        Me.rLeft.Text = "Left"
        Me.rLeft.UseVisualStyleBackColor = True
        '
        'rRight
        '
        Me.rRight.Location = New System.Drawing.Point(26, 85)
        Me.rRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rRight.Name = "rRight"
        Me.rRight.Size = New System.Drawing.Size(291, 21)
        Me.rRight.TabIndex = 5
        Me.rRight.Text = "Right"
        Me.rRight.UseVisualStyleBackColor = True
        '
        'rUp
        '
        Me.rUp.Location = New System.Drawing.Point(26, 54)
        Me.rUp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rUp.Name = "rUp"
        Me.rUp.Size = New System.Drawing.Size(291, 21)
        Me.rUp.TabIndex = 4
        Me.rUp.Text = "Up"
        Me.rUp.UseVisualStyleBackColor = True
        '
        'rDown
        '
        Me.rDown.Checked = True
        Me.rDown.Location = New System.Drawing.Point(26, 23)
        Me.rDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rDown.Name = "rDown"
        Me.rDown.Size = New System.Drawing.Size(291, 21)
        Me.rDown.TabIndex = 3
        Me.rDown.TabStop = True
        Me.rDown.Text = "Down"
        Me.rDown.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rFixedValue)
        Me.GroupBox4.Controls.Add(Me.rLinearValues)
        Me.GroupBox4.Controls.Add(Me.rBasedonValues)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 66)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox4.Size = New System.Drawing.Size(342, 146)
        Me.GroupBox4.TabIndex = 88
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Fill with"
        '
        'rFixedValue
        '
        Me.rFixedValue.AutoSize = True
        Me.rFixedValue.Location = New System.Drawing.Point(26, 105)
        Me.rFixedValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rFixedValue.Name = "rFixedValue"
        Me.rFixedValue.Size = New System.Drawing.Size(114, 24)
        Me.rFixedValue.TabIndex = 2
        Me.rFixedValue.Text = "Fixed value"
        Me.rFixedValue.UseVisualStyleBackColor = True
        '
        'rLinearValues
        '
        Me.rLinearValues.AutoSize = True
        Me.rLinearValues.Location = New System.Drawing.Point(26, 64)
        Me.rLinearValues.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rLinearValues.Name = "rLinearValues"
        Me.rLinearValues.Size = New System.Drawing.Size(130, 24)
        Me.rLinearValues.TabIndex = 1
        Me.rLinearValues.Text = "Linear values"
        Me.rLinearValues.UseVisualStyleBackColor = True
        '
        'rBasedonValues
        '
        Me.rBasedonValues.AutoSize = True
        Me.rBasedonValues.Checked = True
        Me.rBasedonValues.Location = New System.Drawing.Point(26, 23)
        Me.rBasedonValues.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rBasedonValues.Name = "rBasedonValues"
        Me.rBasedonValues.Size = New System.Drawing.Size(154, 24)
        Me.rBasedonValues.TabIndex = 0
        Me.rBasedonValues.TabStop = True
        Me.rBasedonValues.Text = "Based on values"
        Me.rBasedonValues.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtFixedValue)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 239)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(342, 151)
        Me.GroupBox3.TabIndex = 89
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Options:"
        '
        'txtFixedValue
        '
        Me.txtFixedValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFixedValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFixedValue.Location = New System.Drawing.Point(23, 59)
        Me.txtFixedValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFixedValue.Name = "txtFixedValue"
        Me.txtFixedValue.Size = New System.Drawing.Size(296, 24)
        Me.txtFixedValue.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(23, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 21)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "Filled value:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rLefttoRight)
        Me.GroupBox2.Controls.Add(Me.rToptoBottom)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 239)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(342, 151)
        Me.GroupBox2.TabIndex = 90
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Options:"
        '
        'rLefttoRight
        '
        Me.rLefttoRight.AutoSize = True
        Me.rLefttoRight.Location = New System.Drawing.Point(26, 92)
        Me.rLefttoRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rLefttoRight.Name = "rLefttoRight"
        Me.rLefttoRight.Size = New System.Drawing.Size(154, 24)
        Me.rLefttoRight.TabIndex = 4
        Me.rLefttoRight.Text = "From left to right"
        Me.rLefttoRight.UseVisualStyleBackColor = True
        '
        'rToptoBottom
        '
        Me.rToptoBottom.AutoSize = True
        Me.rToptoBottom.Checked = True
        Me.rToptoBottom.Location = New System.Drawing.Point(26, 43)
        Me.rToptoBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rToptoBottom.Name = "rToptoBottom"
        Me.rToptoBottom.Size = New System.Drawing.Size(172, 24)
        Me.rToptoBottom.TabIndex = 3
        Me.rToptoBottom.TabStop = True
        Me.rToptoBottom.Text = "From top to bottom"
        Me.rToptoBottom.UseVisualStyleBackColor = True
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(93, 475)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 6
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
        Me.Label5.Size = New System.Drawing.Size(350, 59)
        Me.Label5.TabIndex = 92
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCfillblankcells
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btninsert)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCfillblankcells"
        Me.Size = New System.Drawing.Size(350, 538)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btninsert As Button
    Friend WithEvents btnslide As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents rLeft As RadioButton
    Friend WithEvents rRight As RadioButton
    Friend WithEvents rUp As RadioButton
    Friend WithEvents rDown As RadioButton
    Friend WithEvents rFixedValue As RadioButton
    Friend WithEvents rLinearValues As RadioButton
    Friend WithEvents rBasedonValues As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtFixedValue As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rLefttoRight As RadioButton
    Friend WithEvents rToptoBottom As RadioButton
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
End Class
