<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCinserttitlerows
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCinserttitlerows))
        Me.btnslide = New System.Windows.Forms.Button()
        Me.btninsert = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnselect2 = New System.Windows.Forms.Button()
        Me.txtInsertRange = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UDinterval = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnselect1 = New System.Windows.Forms.Button()
        Me.lblarg1 = New System.Windows.Forms.Label()
        Me.txtTitlesRange = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.UDinterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnslide.TabIndex = 73
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'btninsert
        '
        Me.btninsert.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btninsert.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btninsert.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btninsert.ForeColor = System.Drawing.Color.White
        Me.btninsert.Location = New System.Drawing.Point(102, 352)
        Me.btninsert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btninsert.Name = "btninsert"
        Me.btninsert.Size = New System.Drawing.Size(152, 43)
        Me.btninsert.TabIndex = 5
        Me.btninsert.Text = "Insert"
        Me.btninsert.UseVisualStyleBackColor = False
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
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "Insert Titles Rows"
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnselect2)
        Me.GroupBox2.Controls.Add(Me.txtInsertRange)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.UDinterval)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 154)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(342, 146)
        Me.GroupBox2.TabIndex = 75
        Me.GroupBox2.TabStop = False
        '
        'btnselect2
        '
        Me.btnselect2.BackColor = System.Drawing.Color.White
        Me.btnselect2.BackgroundImage = CType(resources.GetObject("btnselect2.BackgroundImage"), System.Drawing.Image)
        Me.btnselect2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect2.FlatAppearance.BorderSize = 0
        Me.btnselect2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect2.Location = New System.Drawing.Point(290, 53)
        Me.btnselect2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect2.Name = "btnselect2"
        Me.btnselect2.Size = New System.Drawing.Size(30, 22)
        Me.btnselect2.TabIndex = 3
        Me.btnselect2.UseVisualStyleBackColor = False
        '
        'txtInsertRange
        '
        Me.txtInsertRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInsertRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInsertRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInsertRange.Location = New System.Drawing.Point(25, 52)
        Me.txtInsertRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtInsertRange.Name = "txtInsertRange"
        Me.txtInsertRange.Size = New System.Drawing.Size(296, 24)
        Me.txtInsertRange.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label1.Location = New System.Drawing.Point(25, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 20)
        Me.Label1.TabIndex = 56
        Me.Label1.Text = "Interval rows:"
        '
        'UDinterval
        '
        Me.UDinterval.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDinterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.UDinterval.Location = New System.Drawing.Point(192, 94)
        Me.UDinterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDinterval.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.UDinterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UDinterval.Name = "UDinterval"
        Me.UDinterval.Size = New System.Drawing.Size(128, 27)
        Me.UDinterval.TabIndex = 4
        Me.UDinterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UDinterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(25, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 20)
        Me.Label2.TabIndex = 82
        Me.Label2.Text = "Insert range:"
        '
        'btnselect1
        '
        Me.btnselect1.BackColor = System.Drawing.Color.White
        Me.btnselect1.BackgroundImage = CType(resources.GetObject("btnselect1.BackgroundImage"), System.Drawing.Image)
        Me.btnselect1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect1.FlatAppearance.BorderSize = 0
        Me.btnselect1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect1.Location = New System.Drawing.Point(296, 111)
        Me.btnselect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect1.Name = "btnselect1"
        Me.btnselect1.Size = New System.Drawing.Size(30, 22)
        Me.btnselect1.TabIndex = 1
        Me.btnselect1.UseVisualStyleBackColor = False
        '
        'lblarg1
        '
        Me.lblarg1.AutoSize = True
        Me.lblarg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg1.ForeColor = System.Drawing.Color.Black
        Me.lblarg1.Location = New System.Drawing.Point(31, 84)
        Me.lblarg1.Name = "lblarg1"
        Me.lblarg1.Size = New System.Drawing.Size(102, 20)
        Me.lblarg1.TabIndex = 79
        Me.lblarg1.Text = "Titles range:"
        '
        'txtTitlesRange
        '
        Me.txtTitlesRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTitlesRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTitlesRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitlesRange.Location = New System.Drawing.Point(31, 110)
        Me.txtTitlesRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTitlesRange.Name = "txtTitlesRange"
        Me.txtTitlesRange.Size = New System.Drawing.Size(296, 24)
        Me.txtTitlesRange.TabIndex = 0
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
        Me.Label5.TabIndex = 81
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCinserttitlerows
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnselect1)
        Me.Controls.Add(Me.txtTitlesRange)
        Me.Controls.Add(Me.btninsert)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.lblarg1)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCinserttitlerows"
        Me.Size = New System.Drawing.Size(350, 498)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.UDinterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnslide As Button
    Friend WithEvents btninsert As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents UDinterval As NumericUpDown
    Friend WithEvents btnselect1 As Button
    Friend WithEvents lblarg1 As Label
    Friend WithEvents txtTitlesRange As TextBox
    Friend WithEvents btnselect2 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtInsertRange As TextBox
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
End Class
