<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCmerge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCmerge))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbmergevalues = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbmergesamevalues = New System.Windows.Forms.RadioButton()
        Me.goptions = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmergetype = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtseparate = New System.Windows.Forms.TextBox()
        Me.chkclearcontents = New System.Windows.Forms.CheckBox()
        Me.btnmerge = New System.Windows.Forms.Button()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.goptions.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.Label3.Size = New System.Drawing.Size(380, 48)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Merge values"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbmergevalues
        '
        Me.rbmergevalues.AutoSize = True
        Me.rbmergevalues.BackColor = System.Drawing.Color.Transparent
        Me.rbmergevalues.Checked = True
        Me.rbmergevalues.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbmergevalues.Location = New System.Drawing.Point(6, 17)
        Me.rbmergevalues.Name = "rbmergevalues"
        Me.rbmergevalues.Size = New System.Drawing.Size(130, 24)
        Me.rbmergevalues.TabIndex = 0
        Me.rbmergevalues.TabStop = True
        Me.rbmergevalues.Text = "Merge values"
        Me.rbmergevalues.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.rbmergesamevalues)
        Me.GroupBox2.Controls.Add(Me.rbmergevalues)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 55)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(351, 92)
        Me.GroupBox2.TabIndex = 37
        Me.GroupBox2.TabStop = False
        '
        'rbmergesamevalues
        '
        Me.rbmergesamevalues.AutoSize = True
        Me.rbmergesamevalues.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbmergesamevalues.Location = New System.Drawing.Point(6, 52)
        Me.rbmergesamevalues.Name = "rbmergesamevalues"
        Me.rbmergesamevalues.Size = New System.Drawing.Size(176, 24)
        Me.rbmergesamevalues.TabIndex = 1
        Me.rbmergesamevalues.TabStop = True
        Me.rbmergesamevalues.Text = "Merge same values"
        Me.rbmergesamevalues.UseVisualStyleBackColor = True
        '
        'goptions
        '
        Me.goptions.BackColor = System.Drawing.Color.Transparent
        Me.goptions.Controls.Add(Me.Label2)
        Me.goptions.Controls.Add(Me.cmergetype)
        Me.goptions.Controls.Add(Me.Label9)
        Me.goptions.Controls.Add(Me.txtseparate)
        Me.goptions.Controls.Add(Me.chkclearcontents)
        Me.goptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.goptions.Location = New System.Drawing.Point(13, 153)
        Me.goptions.Name = "goptions"
        Me.goptions.Size = New System.Drawing.Size(351, 142)
        Me.goptions.TabIndex = 35
        Me.goptions.TabStop = False
        Me.goptions.Text = "Options"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(164, 20)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Separate values with"
        '
        'cmergetype
        '
        Me.cmergetype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmergetype.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cmergetype.FormattingEnabled = True
        Me.cmergetype.Items.AddRange(New Object() {"Columns", "Rows", "Cells into one"})
        Me.cmergetype.Location = New System.Drawing.Point(216, 27)
        Me.cmergetype.Name = "cmergetype"
        Me.cmergetype.Size = New System.Drawing.Size(121, 24)
        Me.cmergetype.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 20)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "What to merge"
        '
        'txtseparate
        '
        Me.txtseparate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtseparate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtseparate.Location = New System.Drawing.Point(216, 61)
        Me.txtseparate.Name = "txtseparate"
        Me.txtseparate.Size = New System.Drawing.Size(121, 27)
        Me.txtseparate.TabIndex = 3
        '
        'chkclearcontents
        '
        Me.chkclearcontents.AutoSize = True
        Me.chkclearcontents.Checked = True
        Me.chkclearcontents.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkclearcontents.Location = New System.Drawing.Point(5, 99)
        Me.chkclearcontents.Name = "chkclearcontents"
        Me.chkclearcontents.Size = New System.Drawing.Size(295, 24)
        Me.chkclearcontents.TabIndex = 4
        Me.chkclearcontents.Text = "Clear the contents of selected cells"
        Me.chkclearcontents.UseVisualStyleBackColor = True
        '
        'btnmerge
        '
        Me.btnmerge.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnmerge.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnmerge.ForeColor = System.Drawing.Color.White
        Me.btnmerge.Location = New System.Drawing.Point(118, 306)
        Me.btnmerge.Name = "btnmerge"
        Me.btnmerge.Size = New System.Drawing.Size(133, 43)
        Me.btnmerge.TabIndex = 5
        Me.btnmerge.Text = "Merge"
        Me.btnmerge.UseVisualStyleBackColor = False
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(118, 355)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 6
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
        Me.btnslide.Location = New System.Drawing.Point(23, 16)
        Me.btnslide.Name = "btnslide"
        Me.btnslide.Size = New System.Drawing.Size(19, 18)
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
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Olive
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(380, 59)
        Me.Label5.TabIndex = 63
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCmerge
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.goptions)
        Me.Controls.Add(Me.btnmerge)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Name = "UCmerge"
        Me.Size = New System.Drawing.Size(380, 403)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.goptions.ResumeLayout(False)
        Me.goptions.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbmergevalues As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbmergesamevalues As System.Windows.Forms.RadioButton
    Friend WithEvents goptions As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmergetype As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtseparate As System.Windows.Forms.TextBox
    Friend WithEvents chkclearcontents As System.Windows.Forms.CheckBox
    Friend WithEvents btnmerge As System.Windows.Forms.Button
    Friend WithEvents chkbackupsheet As System.Windows.Forms.CheckBox
    Friend WithEvents btnslide As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
