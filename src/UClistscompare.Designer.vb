<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UClistscompare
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UClistscompare))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnselect1 = New System.Windows.Forms.Button()
        Me.lblarg1 = New System.Windows.Forms.Label()
        Me.txtRange1 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnselect2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRange2 = New System.Windows.Forms.TextBox()
        Me.cCondition = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtupdatecolor = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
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
        Me.Label3.Size = New System.Drawing.Size(413, 59)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Compare Lists"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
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
        'btnslide
        '
        Me.btnslide.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnslide.BackgroundImage = CType(resources.GetObject("btnslide.BackgroundImage"), System.Drawing.Image)
        Me.btnslide.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnslide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnslide.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnslide.FlatAppearance.BorderSize = 0
        Me.btnslide.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnslide.Location = New System.Drawing.Point(33, 22)
        Me.btnslide.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnslide.Name = "btnslide"
        Me.btnslide.Size = New System.Drawing.Size(25, 22)
        Me.btnslide.TabIndex = 77
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(129, 351)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(152, 43)
        Me.btnOK.TabIndex = 73
        Me.btnOK.Text = "Apply"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnselect1)
        Me.GroupBox1.Controls.Add(Me.lblarg1)
        Me.GroupBox1.Controls.Add(Me.txtRange1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 64)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(384, 70)
        Me.GroupBox1.TabIndex = 75
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "List 1"
        '
        'btnselect1
        '
        Me.btnselect1.BackColor = System.Drawing.Color.White
        Me.btnselect1.BackgroundImage = CType(resources.GetObject("btnselect1.BackgroundImage"), System.Drawing.Image)
        Me.btnselect1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect1.FlatAppearance.BorderSize = 0
        Me.btnselect1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect1.Location = New System.Drawing.Point(304, 33)
        Me.btnselect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect1.Name = "btnselect1"
        Me.btnselect1.Size = New System.Drawing.Size(30, 22)
        Me.btnselect1.TabIndex = 42
        Me.btnselect1.UseVisualStyleBackColor = False
        '
        'lblarg1
        '
        Me.lblarg1.AutoSize = True
        Me.lblarg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg1.ForeColor = System.Drawing.Color.Black
        Me.lblarg1.Location = New System.Drawing.Point(22, 34)
        Me.lblarg1.Name = "lblarg1"
        Me.lblarg1.Size = New System.Drawing.Size(62, 20)
        Me.lblarg1.TabIndex = 43
        Me.lblarg1.Text = "Range:"
        '
        'txtRange1
        '
        Me.txtRange1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRange1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRange1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRange1.Location = New System.Drawing.Point(144, 32)
        Me.txtRange1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRange1.Name = "txtRange1"
        Me.txtRange1.Size = New System.Drawing.Size(189, 24)
        Me.txtRange1.TabIndex = 41
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.btnselect2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtRange2)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 187)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(384, 81)
        Me.GroupBox2.TabIndex = 76
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "List 2"
        '
        'btnselect2
        '
        Me.btnselect2.BackColor = System.Drawing.Color.White
        Me.btnselect2.BackgroundImage = CType(resources.GetObject("btnselect2.BackgroundImage"), System.Drawing.Image)
        Me.btnselect2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect2.FlatAppearance.BorderSize = 0
        Me.btnselect2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect2.Location = New System.Drawing.Point(304, 39)
        Me.btnselect2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect2.Name = "btnselect2"
        Me.btnselect2.Size = New System.Drawing.Size(30, 22)
        Me.btnselect2.TabIndex = 42
        Me.btnselect2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(22, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 20)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Range:"
        '
        'txtRange2
        '
        Me.txtRange2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRange2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRange2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRange2.Location = New System.Drawing.Point(144, 38)
        Me.txtRange2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRange2.Name = "txtRange2"
        Me.txtRange2.Size = New System.Drawing.Size(189, 24)
        Me.txtRange2.TabIndex = 41
        '
        'cCondition
        '
        Me.cCondition.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cCondition.FormattingEnabled = True
        Me.cCondition.Items.AddRange(New Object() {"Not In", "In"})
        Me.cCondition.Location = New System.Drawing.Point(157, 153)
        Me.cCondition.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cCondition.Name = "cCondition"
        Me.cCondition.Size = New System.Drawing.Size(124, 24)
        Me.cCondition.TabIndex = 82
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(35, 155)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 20)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "Condition:"
        '
        'txtupdatecolor
        '
        Me.txtupdatecolor.BackColor = System.Drawing.Color.LightSkyBlue
        Me.txtupdatecolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtupdatecolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtupdatecolor.Location = New System.Drawing.Point(256, 299)
        Me.txtupdatecolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtupdatecolor.Multiline = True
        Me.txtupdatecolor.Name = "txtupdatecolor"
        Me.txtupdatecolor.ReadOnly = True
        Me.txtupdatecolor.Size = New System.Drawing.Size(77, 23)
        Me.txtupdatecolor.TabIndex = 84
        Me.txtupdatecolor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(22, 300)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 20)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "Highlight Color:"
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
        Me.Label5.Size = New System.Drawing.Size(413, 59)
        Me.Label5.TabIndex = 85
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UClistscompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtupdatecolor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cCondition)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label3)
        Me.Name = "UClistscompare"
        Me.Size = New System.Drawing.Size(413, 491)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkupdatedinsamecell As System.Windows.Forms.CheckBox
    Friend WithEvents ccolumn As System.Windows.Forms.ComboBox
    Friend WithEvents chkinsertcolumn As System.Windows.Forms.CheckBox
    Friend WithEvents rbasedoncolumn As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents rpeertopeer As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnslide As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents btnOK As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents cCondition As ComboBox
    Friend WithEvents btnselect1 As Button
    Friend WithEvents lblarg1 As Label
    Friend WithEvents txtRange1 As TextBox
    Friend WithEvents btnselect2 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtRange2 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtupdatecolor As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
End Class
