<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCremovespaces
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCremovespaces))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rball = New System.Windows.Forms.RadioButton()
        Me.rbextra = New System.Windows.Forms.RadioButton()
        Me.rbtrailing = New System.Windows.Forms.RadioButton()
        Me.rbleading = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.rbselection = New System.Windows.Forms.RadioButton()
        Me.rbcurrentsheet = New System.Windows.Forms.RadioButton()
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.rball)
        Me.GroupBox1.Controls.Add(Me.rbextra)
        Me.GroupBox1.Controls.Add(Me.rbtrailing)
        Me.GroupBox1.Controls.Add(Me.rbleading)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 63)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(410, 139)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        '
        'rball
        '
        Me.rball.AutoSize = True
        Me.rball.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rball.Location = New System.Drawing.Point(8, 106)
        Me.rball.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rball.Name = "rball"
        Me.rball.Size = New System.Drawing.Size(49, 24)
        Me.rball.TabIndex = 3
        Me.rball.TabStop = True
        Me.rball.Text = "All"
        Me.rball.UseVisualStyleBackColor = True
        '
        'rbextra
        '
        Me.rbextra.AutoSize = True
        Me.rbextra.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbextra.Location = New System.Drawing.Point(8, 78)
        Me.rbextra.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbextra.Name = "rbextra"
        Me.rbextra.Size = New System.Drawing.Size(190, 24)
        Me.rbextra.TabIndex = 2
        Me.rbextra.TabStop = True
        Me.rbextra.Text = "Extra (__A___B____)"
        Me.rbextra.UseVisualStyleBackColor = True
        '
        'rbtrailing
        '
        Me.rbtrailing.AutoSize = True
        Me.rbtrailing.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbtrailing.Location = New System.Drawing.Point(8, 49)
        Me.rbtrailing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbtrailing.Name = "rbtrailing"
        Me.rbtrailing.Size = New System.Drawing.Size(122, 24)
        Me.rbtrailing.TabIndex = 1
        Me.rbtrailing.TabStop = True
        Me.rbtrailing.Text = "Trailing (A_)"
        Me.rbtrailing.UseVisualStyleBackColor = True
        '
        'rbleading
        '
        Me.rbleading.AutoSize = True
        Me.rbleading.BackColor = System.Drawing.Color.Transparent
        Me.rbleading.Checked = True
        Me.rbleading.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbleading.Location = New System.Drawing.Point(8, 21)
        Me.rbleading.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbleading.Name = "rbleading"
        Me.rbleading.Size = New System.Drawing.Size(126, 24)
        Me.rbleading.TabIndex = 0
        Me.rbleading.TabStop = True
        Me.rbleading.Text = "Leading (_A)"
        Me.rbleading.UseVisualStyleBackColor = False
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
        Me.Label1.Size = New System.Drawing.Size(449, 59)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Remove Spaces"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(143, 260)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(152, 43)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "Apply"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'rbselection
        '
        Me.rbselection.AutoSize = True
        Me.rbselection.BackColor = System.Drawing.Color.Transparent
        Me.rbselection.Checked = True
        Me.rbselection.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbselection.Location = New System.Drawing.Point(24, 222)
        Me.rbselection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbselection.Name = "rbselection"
        Me.rbselection.Size = New System.Drawing.Size(99, 24)
        Me.rbselection.TabIndex = 5
        Me.rbselection.TabStop = True
        Me.rbselection.Text = "Selection"
        Me.rbselection.UseVisualStyleBackColor = False
        '
        'rbcurrentsheet
        '
        Me.rbcurrentsheet.AutoSize = True
        Me.rbcurrentsheet.BackColor = System.Drawing.Color.Transparent
        Me.rbcurrentsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbcurrentsheet.Location = New System.Drawing.Point(153, 222)
        Me.rbcurrentsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbcurrentsheet.Name = "rbcurrentsheet"
        Me.rbcurrentsheet.Size = New System.Drawing.Size(132, 24)
        Me.rbcurrentsheet.TabIndex = 6
        Me.rbcurrentsheet.TabStop = True
        Me.rbcurrentsheet.Text = "Current sheet"
        Me.rbcurrentsheet.UseVisualStyleBackColor = False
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
        Me.btnslide.TabIndex = 46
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
        Me.chkbackupsheet.Location = New System.Drawing.Point(147, 310)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 9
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
        Me.Label5.Size = New System.Drawing.Size(449, 59)
        Me.Label5.TabIndex = 61
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCremovespaces
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rbselection)
        Me.Controls.Add(Me.rbcurrentsheet)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCremovespaces"
        Me.Size = New System.Drawing.Size(449, 481)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbextra As System.Windows.Forms.RadioButton
    Friend WithEvents rbtrailing As System.Windows.Forms.RadioButton
    Friend WithEvents rbleading As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rbselection As System.Windows.Forms.RadioButton
    Friend WithEvents rbcurrentsheet As System.Windows.Forms.RadioButton
    Friend WithEvents btnslide As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkbackupsheet As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents rball As RadioButton
End Class
