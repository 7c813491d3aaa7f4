<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCdeleterows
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbemptyrows = New System.Windows.Forms.RadioButton()
        Me.rbleastoneemptycell = New System.Windows.Forms.RadioButton()
        Me.rbspecifiedvalue = New System.Windows.Forms.RadioButton()
        Me.txtspecifiedvalue = New System.Windows.Forms.TextBox()
        Me.rbidenticalrows = New System.Windows.Forms.RadioButton()
        Me.rbhiddenrows = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbcolor = New System.Windows.Forms.RadioButton()
        Me.txtcolor = New System.Windows.Forms.TextBox()
        Me.rbdelete = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.rbselection = New System.Windows.Forms.RadioButton()
        Me.rbcurrentsheet = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtspecifiedvalue)
        Me.GroupBox1.Controls.Add(Me.rbhiddenrows)
        Me.GroupBox1.Controls.Add(Me.rbidenticalrows)
        Me.GroupBox1.Controls.Add(Me.rbspecifiedvalue)
        Me.GroupBox1.Controls.Add(Me.rbleastoneemptycell)
        Me.GroupBox1.Controls.Add(Me.rbemptyrows)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 63)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(445, 180)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rows:"
        '
        'rbemptyrows
        '
        Me.rbemptyrows.AutoSize = True
        Me.rbemptyrows.Checked = True
        Me.rbemptyrows.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbemptyrows.Location = New System.Drawing.Point(8, 24)
        Me.rbemptyrows.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbemptyrows.Name = "rbemptyrows"
        Me.rbemptyrows.Size = New System.Drawing.Size(120, 24)
        Me.rbemptyrows.TabIndex = 0
        Me.rbemptyrows.TabStop = True
        Me.rbemptyrows.Text = "Empty rows"
        Me.rbemptyrows.UseVisualStyleBackColor = True
        '
        'rbleastoneemptycell
        '
        Me.rbleastoneemptycell.AutoSize = True
        Me.rbleastoneemptycell.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbleastoneemptycell.Location = New System.Drawing.Point(8, 54)
        Me.rbleastoneemptycell.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbleastoneemptycell.Name = "rbleastoneemptycell"
        Me.rbleastoneemptycell.Size = New System.Drawing.Size(260, 24)
        Me.rbleastoneemptycell.TabIndex = 1
        Me.rbleastoneemptycell.Text = "At least one empty cell in row"
        Me.rbleastoneemptycell.UseVisualStyleBackColor = True
        '
        'rbspecifiedvalue
        '
        Me.rbspecifiedvalue.AutoSize = True
        Me.rbspecifiedvalue.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbspecifiedvalue.Location = New System.Drawing.Point(8, 84)
        Me.rbspecifiedvalue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbspecifiedvalue.Name = "rbspecifiedvalue"
        Me.rbspecifiedvalue.Size = New System.Drawing.Size(180, 24)
        Me.rbspecifiedvalue.TabIndex = 2
        Me.rbspecifiedvalue.Text = "With specified value"
        Me.rbspecifiedvalue.UseVisualStyleBackColor = True
        '
        'txtspecifiedvalue
        '
        Me.txtspecifiedvalue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtspecifiedvalue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspecifiedvalue.Location = New System.Drawing.Point(266, 84)
        Me.txtspecifiedvalue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtspecifiedvalue.Name = "txtspecifiedvalue"
        Me.txtspecifiedvalue.Size = New System.Drawing.Size(154, 23)
        Me.txtspecifiedvalue.TabIndex = 3
        Me.txtspecifiedvalue.Visible = False
        '
        'rbidenticalrows
        '
        Me.rbidenticalrows.AutoSize = True
        Me.rbidenticalrows.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbidenticalrows.Location = New System.Drawing.Point(8, 114)
        Me.rbidenticalrows.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbidenticalrows.Name = "rbidenticalrows"
        Me.rbidenticalrows.Size = New System.Drawing.Size(140, 24)
        Me.rbidenticalrows.TabIndex = 4
        Me.rbidenticalrows.Text = "Identical rows"
        Me.rbidenticalrows.UseVisualStyleBackColor = True
        '
        'rbhiddenrows
        '
        Me.rbhiddenrows.AutoSize = True
        Me.rbhiddenrows.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbhiddenrows.Location = New System.Drawing.Point(8, 144)
        Me.rbhiddenrows.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbhiddenrows.Name = "rbhiddenrows"
        Me.rbhiddenrows.Size = New System.Drawing.Size(120, 24)
        Me.rbhiddenrows.TabIndex = 5
        Me.rbhiddenrows.Text = "Hidden rows"
        Me.rbhiddenrows.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txtcolor)
        Me.GroupBox2.Controls.Add(Me.rbdelete)
        Me.GroupBox2.Controls.Add(Me.rbcolor)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 250)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(445, 64)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Action:"
        '
        'rbcolor
        '
        Me.rbcolor.AutoSize = True
        Me.rbcolor.Checked = True
        Me.rbcolor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbcolor.Location = New System.Drawing.Point(8, 28)
        Me.rbcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbcolor.Name = "rbcolor"
        Me.rbcolor.Size = New System.Drawing.Size(70, 24)
        Me.rbcolor.TabIndex = 0
        Me.rbcolor.TabStop = True
        Me.rbcolor.Text = "Color"
        Me.rbcolor.UseVisualStyleBackColor = True
        '
        'txtcolor
        '
        Me.txtcolor.BackColor = System.Drawing.Color.Yellow
        Me.txtcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtcolor.Multiline = True
        Me.txtcolor.ReadOnly = True
        Me.txtcolor.Location = New System.Drawing.Point(96, 28)
        Me.txtcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtcolor.Name = "txtcolor"
        Me.txtcolor.Size = New System.Drawing.Size(77, 23)
        Me.txtcolor.TabIndex = 1
        '
        'rbdelete
        '
        Me.rbdelete.AutoSize = True
        Me.rbdelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbdelete.Location = New System.Drawing.Point(233, 28)
        Me.rbdelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbdelete.Name = "rbdelete"
        Me.rbdelete.Size = New System.Drawing.Size(80, 24)
        Me.rbdelete.TabIndex = 2
        Me.rbdelete.Text = "Delete"
        Me.rbdelete.UseVisualStyleBackColor = True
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
        Me.Label1.Size = New System.Drawing.Size(474, 59)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Color / Delete Rows"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnslide
        '
        Me.btnslide.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnslide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnslide.FlatAppearance.BorderSize = 0
        Me.btnslide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnslide.ForeColor = System.Drawing.Color.White
        Me.btnslide.Location = New System.Drawing.Point(31, 20)
        Me.btnslide.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnslide.Name = "btnslide"
        Me.btnslide.Size = New System.Drawing.Size(25, 22)
        Me.btnslide.TabIndex = 8
        Me.btnslide.Text = "▼"
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'rbselection
        '
        Me.rbselection.AutoSize = True
        Me.rbselection.Checked = True
        Me.rbselection.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbselection.Location = New System.Drawing.Point(24, 322)
        Me.rbselection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbselection.Name = "rbselection"
        Me.rbselection.Size = New System.Drawing.Size(99, 24)
        Me.rbselection.TabIndex = 3
        Me.rbselection.TabStop = True
        Me.rbselection.Text = "Selection"
        Me.rbselection.UseVisualStyleBackColor = True
        '
        'rbcurrentsheet
        '
        Me.rbcurrentsheet.AutoSize = True
        Me.rbcurrentsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbcurrentsheet.Location = New System.Drawing.Point(166, 322)
        Me.rbcurrentsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbcurrentsheet.Name = "rbcurrentsheet"
        Me.rbcurrentsheet.Size = New System.Drawing.Size(132, 24)
        Me.rbcurrentsheet.TabIndex = 4
        Me.rbcurrentsheet.Text = "Current sheet"
        Me.rbcurrentsheet.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(158, 358)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(152, 43)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "Apply"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(162, 410)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 6
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = True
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
        Me.Label5.Size = New System.Drawing.Size(474, 59)
        Me.Label5.TabIndex = 9
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RememberMySettingsToolStripMenuItem, Me.ResetToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(235, 56)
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
        'UCdeleterows
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rbcurrentsheet)
        Me.Controls.Add(Me.rbselection)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCdeleterows"
        Me.Size = New System.Drawing.Size(474, 460)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbemptyrows As RadioButton
    Friend WithEvents rbleastoneemptycell As RadioButton
    Friend WithEvents rbspecifiedvalue As RadioButton
    Friend WithEvents txtspecifiedvalue As TextBox
    Friend WithEvents rbidenticalrows As RadioButton
    Friend WithEvents rbhiddenrows As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rbcolor As RadioButton
    Friend WithEvents txtcolor As TextBox
    Friend WithEvents rbdelete As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents btnslide As Button
    Friend WithEvents rbselection As RadioButton
    Friend WithEvents rbcurrentsheet As RadioButton
    Friend WithEvents btnOK As Button
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColorDialog1 As ColorDialog
End Class
