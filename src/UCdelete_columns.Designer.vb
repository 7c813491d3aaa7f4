<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCdelete_columns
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCdelete_columns))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkIdentiaclIgnoreHeaders = New System.Windows.Forms.CheckBox()
        Me.chkWithHeader = New System.Windows.Forms.CheckBox()
        Me.rbhiddencolumns = New System.Windows.Forms.RadioButton()
        Me.txtspecifiedvalue = New System.Windows.Forms.TextBox()
        Me.rbidenticalcols = New System.Windows.Forms.RadioButton()
        Me.rbspecifiedvalue = New System.Windows.Forms.RadioButton()
        Me.rbleastoneemptycell = New System.Windows.Forms.RadioButton()
        Me.rbemptycols = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.rbselection = New System.Windows.Forms.RadioButton()
        Me.rbcurrentsheet = New System.Windows.Forms.RadioButton()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkIdentiaclIgnoreHeaders)
        Me.GroupBox1.Controls.Add(Me.chkWithHeader)
        Me.GroupBox1.Controls.Add(Me.rbhiddencolumns)
        Me.GroupBox1.Controls.Add(Me.txtspecifiedvalue)
        Me.GroupBox1.Controls.Add(Me.rbidenticalcols)
        Me.GroupBox1.Controls.Add(Me.rbspecifiedvalue)
        Me.GroupBox1.Controls.Add(Me.rbleastoneemptycell)
        Me.GroupBox1.Controls.Add(Me.rbemptycols)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 63)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(445, 174)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        '
        'chkIdentiaclIgnoreHeaders
        '
        Me.chkIdentiaclIgnoreHeaders.AutoSize = True
        Me.chkIdentiaclIgnoreHeaders.BackColor = System.Drawing.Color.Transparent
        Me.chkIdentiaclIgnoreHeaders.Checked = True
        Me.chkIdentiaclIgnoreHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIdentiaclIgnoreHeaders.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIdentiaclIgnoreHeaders.Location = New System.Drawing.Point(233, 106)
        Me.chkIdentiaclIgnoreHeaders.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkIdentiaclIgnoreHeaders.Name = "chkIdentiaclIgnoreHeaders"
        Me.chkIdentiaclIgnoreHeaders.Size = New System.Drawing.Size(142, 24)
        Me.chkIdentiaclIgnoreHeaders.TabIndex = 7
        Me.chkIdentiaclIgnoreHeaders.Text = "Ignore headers"
        Me.chkIdentiaclIgnoreHeaders.UseVisualStyleBackColor = False
        '
        'chkWithHeader
        '
        Me.chkWithHeader.AutoSize = True
        Me.chkWithHeader.BackColor = System.Drawing.Color.Transparent
        Me.chkWithHeader.Checked = True
        Me.chkWithHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWithHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWithHeader.Location = New System.Drawing.Point(233, 21)
        Me.chkWithHeader.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkWithHeader.Name = "chkWithHeader"
        Me.chkWithHeader.Size = New System.Drawing.Size(142, 24)
        Me.chkWithHeader.TabIndex = 6
        Me.chkWithHeader.Text = "Ignore headers"
        Me.chkWithHeader.UseVisualStyleBackColor = False
        '
        'rbhiddencolumns
        '
        Me.rbhiddencolumns.AutoSize = True
        Me.rbhiddencolumns.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbhiddencolumns.Location = New System.Drawing.Point(8, 137)
        Me.rbhiddencolumns.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbhiddencolumns.Name = "rbhiddencolumns"
        Me.rbhiddencolumns.Size = New System.Drawing.Size(151, 24)
        Me.rbhiddencolumns.TabIndex = 5
        Me.rbhiddencolumns.TabStop = True
        Me.rbhiddencolumns.Text = "Hidden columns"
        Me.rbhiddencolumns.UseVisualStyleBackColor = True
        '
        'txtspecifiedvalue
        '
        Me.txtspecifiedvalue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtspecifiedvalue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtspecifiedvalue.Location = New System.Drawing.Point(266, 78)
        Me.txtspecifiedvalue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtspecifiedvalue.Name = "txtspecifiedvalue"
        Me.txtspecifiedvalue.Size = New System.Drawing.Size(154, 22)
        Me.txtspecifiedvalue.TabIndex = 3
        Me.txtspecifiedvalue.Visible = False
        '
        'rbidenticalcols
        '
        Me.rbidenticalcols.AutoSize = True
        Me.rbidenticalcols.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbidenticalcols.Location = New System.Drawing.Point(8, 106)
        Me.rbidenticalcols.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbidenticalcols.Name = "rbidenticalcols"
        Me.rbidenticalcols.Size = New System.Drawing.Size(160, 24)
        Me.rbidenticalcols.TabIndex = 4
        Me.rbidenticalcols.TabStop = True
        Me.rbidenticalcols.Text = "Identical columns"
        Me.rbidenticalcols.UseVisualStyleBackColor = True
        '
        'rbspecifiedvalue
        '
        Me.rbspecifiedvalue.AutoSize = True
        Me.rbspecifiedvalue.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbspecifiedvalue.Location = New System.Drawing.Point(8, 78)
        Me.rbspecifiedvalue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbspecifiedvalue.Name = "rbspecifiedvalue"
        Me.rbspecifiedvalue.Size = New System.Drawing.Size(180, 24)
        Me.rbspecifiedvalue.TabIndex = 2
        Me.rbspecifiedvalue.TabStop = True
        Me.rbspecifiedvalue.Text = "With specified value"
        Me.rbspecifiedvalue.UseVisualStyleBackColor = True
        '
        'rbleastoneemptycell
        '
        Me.rbleastoneemptycell.AutoSize = True
        Me.rbleastoneemptycell.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbleastoneemptycell.Location = New System.Drawing.Point(8, 49)
        Me.rbleastoneemptycell.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbleastoneemptycell.Name = "rbleastoneemptycell"
        Me.rbleastoneemptycell.Size = New System.Drawing.Size(277, 24)
        Me.rbleastoneemptycell.TabIndex = 1
        Me.rbleastoneemptycell.TabStop = True
        Me.rbleastoneemptycell.Text = "At least one empty cell in column"
        Me.rbleastoneemptycell.UseVisualStyleBackColor = True
        '
        'rbemptycols
        '
        Me.rbemptycols.AutoSize = True
        Me.rbemptycols.Checked = True
        Me.rbemptycols.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbemptycols.Location = New System.Drawing.Point(8, 21)
        Me.rbemptycols.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbemptycols.Name = "rbemptycols"
        Me.rbemptycols.Size = New System.Drawing.Size(145, 24)
        Me.rbemptycols.TabIndex = 0
        Me.rbemptycols.TabStop = True
        Me.rbemptycols.Text = "Empty columns"
        Me.rbemptycols.UseVisualStyleBackColor = True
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
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Delete columns"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(158, 298)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(152, 43)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "Apply"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'rbselection
        '
        Me.rbselection.AutoSize = True
        Me.rbselection.BackColor = System.Drawing.Color.Transparent
        Me.rbselection.Checked = True
        Me.rbselection.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbselection.Location = New System.Drawing.Point(24, 244)
        Me.rbselection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbselection.Name = "rbselection"
        Me.rbselection.Size = New System.Drawing.Size(99, 24)
        Me.rbselection.TabIndex = 6
        Me.rbselection.TabStop = True
        Me.rbselection.Text = "Selection"
        Me.rbselection.UseVisualStyleBackColor = False
        '
        'rbcurrentsheet
        '
        Me.rbcurrentsheet.AutoSize = True
        Me.rbcurrentsheet.BackColor = System.Drawing.Color.Transparent
        Me.rbcurrentsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbcurrentsheet.Location = New System.Drawing.Point(166, 244)
        Me.rbcurrentsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbcurrentsheet.Name = "rbcurrentsheet"
        Me.rbcurrentsheet.Size = New System.Drawing.Size(132, 24)
        Me.rbcurrentsheet.TabIndex = 7
        Me.rbcurrentsheet.TabStop = True
        Me.rbcurrentsheet.Text = "Current sheet"
        Me.rbcurrentsheet.UseVisualStyleBackColor = False
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(162, 349)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 9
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
        Me.btnslide.TabIndex = 45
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
        Me.Label5.Size = New System.Drawing.Size(474, 59)
        Me.Label5.TabIndex = 60
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCdelete_columns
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
        Me.Name = "UCdelete_columns"
        Me.Size = New System.Drawing.Size(474, 491)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtspecifiedvalue As System.Windows.Forms.TextBox
    Friend WithEvents rbidenticalcols As System.Windows.Forms.RadioButton
    Friend WithEvents rbspecifiedvalue As System.Windows.Forms.RadioButton
    Friend WithEvents rbemptycols As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rbselection As System.Windows.Forms.RadioButton
    Friend WithEvents rbcurrentsheet As System.Windows.Forms.RadioButton
    Friend WithEvents chkbackupsheet As System.Windows.Forms.CheckBox
    Friend WithEvents rbhiddencolumns As System.Windows.Forms.RadioButton
    Friend WithEvents btnslide As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbleastoneemptycell As RadioButton
    Friend WithEvents chkWithHeader As CheckBox
    Friend WithEvents chkIdentiaclIgnoreHeaders As CheckBox
End Class
