<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCsortsheets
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCsortsheets))
        Me.btnok = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkdate = New System.Windows.Forms.RadioButton()
        Me.chkalphanumeric = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkalphadescending = New System.Windows.Forms.RadioButton()
        Me.chkalphaascending = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkdatedescending = New System.Windows.Forms.RadioButton()
        Me.chkdateascending = New System.Windows.Forms.RadioButton()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cBasedOnCustomList = New System.Windows.Forms.RadioButton()
        Me.cCustomLists = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok.ForeColor = System.Drawing.Color.White
        Me.btnok.Location = New System.Drawing.Point(136, 427)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(152, 43)
        Me.btnok.TabIndex = 6
        Me.btnok.Text = "Apply"
        Me.btnok.UseVisualStyleBackColor = False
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
        Me.Label3.Size = New System.Drawing.Size(424, 59)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Sort Worksheets"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkdate
        '
        Me.chkdate.AutoSize = True
        Me.chkdate.BackColor = System.Drawing.Color.Transparent
        Me.chkdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkdate.Location = New System.Drawing.Point(23, 190)
        Me.chkdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkdate.Name = "chkdate"
        Me.chkdate.Size = New System.Drawing.Size(124, 24)
        Me.chkdate.TabIndex = 3
        Me.chkdate.Text = "Date Sorting"
        Me.chkdate.UseVisualStyleBackColor = False
        '
        'chkalphanumeric
        '
        Me.chkalphanumeric.AutoSize = True
        Me.chkalphanumeric.BackColor = System.Drawing.Color.Transparent
        Me.chkalphanumeric.Checked = True
        Me.chkalphanumeric.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkalphanumeric.Location = New System.Drawing.Point(23, 78)
        Me.chkalphanumeric.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkalphanumeric.Name = "chkalphanumeric"
        Me.chkalphanumeric.Size = New System.Drawing.Size(193, 24)
        Me.chkalphanumeric.TabIndex = 0
        Me.chkalphanumeric.TabStop = True
        Me.chkalphanumeric.Text = "AlphaNumeric Sorting"
        Me.chkalphanumeric.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkalphadescending)
        Me.GroupBox1.Controls.Add(Me.chkalphaascending)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(55, 110)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(352, 62)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        '
        'chkalphadescending
        '
        Me.chkalphadescending.AutoSize = True
        Me.chkalphadescending.Location = New System.Drawing.Point(187, 23)
        Me.chkalphadescending.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkalphadescending.Name = "chkalphadescending"
        Me.chkalphadescending.Size = New System.Drawing.Size(119, 24)
        Me.chkalphadescending.TabIndex = 2
        Me.chkalphadescending.Text = "Descending"
        Me.chkalphadescending.UseVisualStyleBackColor = True
        '
        'chkalphaascending
        '
        Me.chkalphaascending.AutoSize = True
        Me.chkalphaascending.Checked = True
        Me.chkalphaascending.Location = New System.Drawing.Point(8, 23)
        Me.chkalphaascending.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkalphaascending.Name = "chkalphaascending"
        Me.chkalphaascending.Size = New System.Drawing.Size(108, 24)
        Me.chkalphaascending.TabIndex = 1
        Me.chkalphaascending.TabStop = True
        Me.chkalphaascending.Text = "Ascending"
        Me.chkalphaascending.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.chkdatedescending)
        Me.GroupBox2.Controls.Add(Me.chkdateascending)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(55, 222)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(352, 62)
        Me.GroupBox2.TabIndex = 45
        Me.GroupBox2.TabStop = False
        '
        'chkdatedescending
        '
        Me.chkdatedescending.AutoSize = True
        Me.chkdatedescending.Location = New System.Drawing.Point(187, 23)
        Me.chkdatedescending.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkdatedescending.Name = "chkdatedescending"
        Me.chkdatedescending.Size = New System.Drawing.Size(119, 24)
        Me.chkdatedescending.TabIndex = 5
        Me.chkdatedescending.Text = "Descending"
        Me.chkdatedescending.UseVisualStyleBackColor = True
        '
        'chkdateascending
        '
        Me.chkdateascending.AutoSize = True
        Me.chkdateascending.Checked = True
        Me.chkdateascending.Location = New System.Drawing.Point(8, 23)
        Me.chkdateascending.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkdateascending.Name = "chkdateascending"
        Me.chkdateascending.Size = New System.Drawing.Size(108, 24)
        Me.chkdateascending.TabIndex = 4
        Me.chkdateascending.TabStop = True
        Me.chkdateascending.Text = "Ascending"
        Me.chkdateascending.UseVisualStyleBackColor = True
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
        Me.btnslide.TabIndex = 56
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
        'cBasedOnCustomList
        '
        Me.cBasedOnCustomList.AutoSize = True
        Me.cBasedOnCustomList.BackColor = System.Drawing.Color.Transparent
        Me.cBasedOnCustomList.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cBasedOnCustomList.Location = New System.Drawing.Point(23, 303)
        Me.cBasedOnCustomList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cBasedOnCustomList.Name = "cBasedOnCustomList"
        Me.cBasedOnCustomList.Size = New System.Drawing.Size(197, 24)
        Me.cBasedOnCustomList.TabIndex = 57
        Me.cBasedOnCustomList.Text = "Based on Custom List"
        Me.cBasedOnCustomList.UseVisualStyleBackColor = False
        '
        'cCustomLists
        '
        Me.cCustomLists.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cCustomLists.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.cCustomLists.FormattingEnabled = True
        Me.cCustomLists.Items.AddRange(New Object() {"Only numbers", "Numbers with period"})
        Me.cCustomLists.Location = New System.Drawing.Point(55, 335)
        Me.cCustomLists.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cCustomLists.Name = "cCustomLists"
        Me.cCustomLists.Size = New System.Drawing.Size(352, 28)
        Me.cCustomLists.TabIndex = 58
        '
        'UCsortsheets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.cCustomLists)
        Me.Controls.Add(Me.cBasedOnCustomList)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkdate)
        Me.Controls.Add(Me.chkalphanumeric)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCsortsheets"
        Me.Size = New System.Drawing.Size(424, 495)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnok As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents chkdate As RadioButton
    Friend WithEvents chkalphanumeric As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkalphadescending As RadioButton
    Friend WithEvents chkalphaascending As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkdatedescending As RadioButton
    Friend WithEvents chkdateascending As RadioButton
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cBasedOnCustomList As RadioButton
    Friend WithEvents cCustomLists As ComboBox
End Class
