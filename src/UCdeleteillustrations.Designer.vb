<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCdeleteillustrations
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkcharts = New System.Windows.Forms.CheckBox()
        Me.chkpictures = New System.Windows.Forms.CheckBox()
        Me.chkshapes = New System.Windows.Forms.CheckBox()
        Me.chkobjects = New System.Windows.Forms.CheckBox()
        Me.rbactivesheet = New System.Windows.Forms.RadioButton()
        Me.rballsheets = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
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
        Me.Label3.Size = New System.Drawing.Size(417, 59)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Delete Illustrations and Objects"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.btnslide.TabIndex = 5
        Me.btnslide.Text = "▼"
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkobjects)
        Me.GroupBox1.Controls.Add(Me.chkshapes)
        Me.GroupBox1.Controls.Add(Me.chkpictures)
        Me.GroupBox1.Controls.Add(Me.chkcharts)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 72)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(383, 156)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Delete:"
        '
        'chkcharts
        '
        Me.chkcharts.AutoSize = True
        Me.chkcharts.Checked = True
        Me.chkcharts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkcharts.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkcharts.Location = New System.Drawing.Point(8, 28)
        Me.chkcharts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkcharts.Name = "chkcharts"
        Me.chkcharts.Size = New System.Drawing.Size(80, 24)
        Me.chkcharts.TabIndex = 0
        Me.chkcharts.Text = "Charts"
        Me.chkcharts.UseVisualStyleBackColor = True
        '
        'chkpictures
        '
        Me.chkpictures.AutoSize = True
        Me.chkpictures.Checked = True
        Me.chkpictures.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkpictures.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkpictures.Location = New System.Drawing.Point(8, 58)
        Me.chkpictures.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkpictures.Name = "chkpictures"
        Me.chkpictures.Size = New System.Drawing.Size(90, 24)
        Me.chkpictures.TabIndex = 1
        Me.chkpictures.Text = "Pictures"
        Me.chkpictures.UseVisualStyleBackColor = True
        '
        'chkshapes
        '
        Me.chkshapes.AutoSize = True
        Me.chkshapes.Checked = True
        Me.chkshapes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkshapes.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkshapes.Location = New System.Drawing.Point(8, 88)
        Me.chkshapes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkshapes.Name = "chkshapes"
        Me.chkshapes.Size = New System.Drawing.Size(200, 24)
        Me.chkshapes.TabIndex = 2
        Me.chkshapes.Text = "Shapes and text boxes"
        Me.chkshapes.UseVisualStyleBackColor = True
        '
        'chkobjects
        '
        Me.chkobjects.AutoSize = True
        Me.chkobjects.Checked = True
        Me.chkobjects.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkobjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkobjects.Location = New System.Drawing.Point(8, 118)
        Me.chkobjects.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkobjects.Name = "chkobjects"
        Me.chkobjects.Size = New System.Drawing.Size(170, 24)
        Me.chkobjects.TabIndex = 3
        Me.chkobjects.Text = "Embedded objects"
        Me.chkobjects.UseVisualStyleBackColor = True
        '
        'rbactivesheet
        '
        Me.rbactivesheet.AutoSize = True
        Me.rbactivesheet.Checked = True
        Me.rbactivesheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rbactivesheet.Location = New System.Drawing.Point(24, 240)
        Me.rbactivesheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbactivesheet.Name = "rbactivesheet"
        Me.rbactivesheet.Size = New System.Drawing.Size(120, 24)
        Me.rbactivesheet.TabIndex = 2
        Me.rbactivesheet.TabStop = True
        Me.rbactivesheet.Text = "Active sheet"
        Me.rbactivesheet.UseVisualStyleBackColor = True
        '
        'rballsheets
        '
        Me.rballsheets.AutoSize = True
        Me.rballsheets.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.rballsheets.Location = New System.Drawing.Point(200, 240)
        Me.rballsheets.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rballsheets.Name = "rballsheets"
        Me.rballsheets.Size = New System.Drawing.Size(110, 24)
        Me.rballsheets.TabIndex = 3
        Me.rballsheets.Text = "All sheets"
        Me.rballsheets.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(132, 280)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(152, 43)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "Delete"
        Me.btnOK.UseVisualStyleBackColor = False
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
        'UCdeleteillustrations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rballsheets)
        Me.Controls.Add(Me.rbactivesheet)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCdeleteillustrations"
        Me.Size = New System.Drawing.Size(417, 350)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label3 As Label
    Friend WithEvents btnslide As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkcharts As CheckBox
    Friend WithEvents chkpictures As CheckBox
    Friend WithEvents chkshapes As CheckBox
    Friend WithEvents chkobjects As CheckBox
    Friend WithEvents rbactivesheet As RadioButton
    Friend WithEvents rballsheets As RadioButton
    Friend WithEvents btnOK As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
End Class
