<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCreversetextorder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCreversetextorder))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSpecifiedValue = New System.Windows.Forms.TextBox()
        Me.rCarriageReturn = New System.Windows.Forms.RadioButton()
        Me.rComma = New System.Windows.Forms.RadioButton()
        Me.rSpecify = New System.Windows.Forms.RadioButton()
        Me.rSpace = New System.Windows.Forms.RadioButton()
        Me.rNothing = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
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
        Me.GroupBox1.Controls.Add(Me.txtSpecifiedValue)
        Me.GroupBox1.Controls.Add(Me.rCarriageReturn)
        Me.GroupBox1.Controls.Add(Me.rComma)
        Me.GroupBox1.Controls.Add(Me.rSpecify)
        Me.GroupBox1.Controls.Add(Me.rSpace)
        Me.GroupBox1.Controls.Add(Me.rNothing)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 84)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(383, 223)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Separator"
        '
        'txtSpecifiedValue
        '
        Me.txtSpecifiedValue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSpecifiedValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpecifiedValue.Enabled = False
        Me.txtSpecifiedValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtSpecifiedValue.Location = New System.Drawing.Point(165, 171)
        Me.txtSpecifiedValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSpecifiedValue.Name = "txtSpecifiedValue"
        Me.txtSpecifiedValue.Size = New System.Drawing.Size(154, 27)
        Me.txtSpecifiedValue.TabIndex = 5
        '
        'rCarriageReturn
        '
        Me.rCarriageReturn.AutoSize = True
        Me.rCarriageReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rCarriageReturn.Location = New System.Drawing.Point(8, 137)
        Me.rCarriageReturn.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rCarriageReturn.Name = "rCarriageReturn"
        Me.rCarriageReturn.Size = New System.Drawing.Size(143, 24)
        Me.rCarriageReturn.TabIndex = 3
        Me.rCarriageReturn.TabStop = True
        Me.rCarriageReturn.Text = "Carriage return"
        Me.rCarriageReturn.UseVisualStyleBackColor = True
        '
        'rComma
        '
        Me.rComma.AutoSize = True
        Me.rComma.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rComma.Location = New System.Drawing.Point(8, 102)
        Me.rComma.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rComma.Name = "rComma"
        Me.rComma.Size = New System.Drawing.Size(88, 24)
        Me.rComma.TabIndex = 2
        Me.rComma.TabStop = True
        Me.rComma.Text = "Comma"
        Me.rComma.UseVisualStyleBackColor = True
        '
        'rSpecify
        '
        Me.rSpecify.AutoSize = True
        Me.rSpecify.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rSpecify.Location = New System.Drawing.Point(8, 170)
        Me.rSpecify.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rSpecify.Name = "rSpecify"
        Me.rSpecify.Size = New System.Drawing.Size(90, 24)
        Me.rSpecify.TabIndex = 4
        Me.rSpecify.TabStop = True
        Me.rSpecify.Text = "Specify:"
        Me.rSpecify.UseVisualStyleBackColor = True
        '
        'rSpace
        '
        Me.rSpace.AutoSize = True
        Me.rSpace.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rSpace.Location = New System.Drawing.Point(8, 68)
        Me.rSpace.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rSpace.Name = "rSpace"
        Me.rSpace.Size = New System.Drawing.Size(77, 24)
        Me.rSpace.TabIndex = 1
        Me.rSpace.TabStop = True
        Me.rSpace.Text = "Space"
        Me.rSpace.UseVisualStyleBackColor = True
        '
        'rNothing
        '
        Me.rNothing.AutoSize = True
        Me.rNothing.Checked = True
        Me.rNothing.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rNothing.Location = New System.Drawing.Point(8, 31)
        Me.rNothing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rNothing.Name = "rNothing"
        Me.rNothing.Size = New System.Drawing.Size(87, 24)
        Me.rNothing.TabIndex = 0
        Me.rNothing.TabStop = True
        Me.rNothing.Text = "Nothing"
        Me.rNothing.UseVisualStyleBackColor = True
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
        Me.Label1.Size = New System.Drawing.Size(417, 59)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Reverse Text Order"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(132, 383)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(152, 43)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "Apply"
        Me.btnOK.UseVisualStyleBackColor = False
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
        Me.btnslide.TabIndex = 66
        Me.btnslide.UseVisualStyleBackColor = False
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
        Me.chkbackupsheet.Location = New System.Drawing.Point(142, 433)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 8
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
        Me.Label5.Size = New System.Drawing.Size(417, 59)
        Me.Label5.TabIndex = 68
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCreversetextorder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.Label1)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCreversetextorder"
        Me.Size = New System.Drawing.Size(417, 505)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rSpecify As RadioButton
    Friend WithEvents rSpace As RadioButton
    Friend WithEvents rNothing As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents btnslide As Button
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents rCarriageReturn As RadioButton
    Friend WithEvents rComma As RadioButton
    Friend WithEvents txtSpecifiedValue As TextBox
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
End Class
