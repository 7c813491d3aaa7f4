<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCchangecase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCchangecase))
        Me.btnok = New System.Windows.Forms.Button()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.chkcapitalizeeachcell = New System.Windows.Forms.RadioButton()
        Me.chktoprpercase = New System.Windows.Forms.RadioButton()
        Me.chktolowercase = New System.Windows.Forms.RadioButton()
        Me.chktouppercase = New System.Windows.Forms.RadioButton()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok.ForeColor = System.Drawing.Color.White
        Me.btnok.Location = New System.Drawing.Point(128, 386)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(152, 43)
        Me.btnok.TabIndex = 7
        Me.btnok.Text = "Apply"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(137, 436)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 6
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = False
        '
        'chkcapitalizeeachcell
        '
        Me.chkcapitalizeeachcell.BackColor = System.Drawing.Color.Transparent
        Me.chkcapitalizeeachcell.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkcapitalizeeachcell.Location = New System.Drawing.Point(18, 274)
        Me.chkcapitalizeeachcell.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkcapitalizeeachcell.Name = "chkcapitalizeeachcell"
        Me.chkcapitalizeeachcell.Size = New System.Drawing.Size(383, 52)
        Me.chkcapitalizeeachcell.TabIndex = 5
        Me.chkcapitalizeeachcell.Text = "Sentence case"
        Me.chkcapitalizeeachcell.UseVisualStyleBackColor = False
        '
        'chktoprpercase
        '
        Me.chktoprpercase.BackColor = System.Drawing.Color.Transparent
        Me.chktoprpercase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chktoprpercase.Location = New System.Drawing.Point(18, 209)
        Me.chktoprpercase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chktoprpercase.Name = "chktoprpercase"
        Me.chktoprpercase.Size = New System.Drawing.Size(383, 58)
        Me.chktoprpercase.TabIndex = 4
        Me.chktoprpercase.Text = "To Proper Case"
        Me.chktoprpercase.UseVisualStyleBackColor = False
        '
        'chktolowercase
        '
        Me.chktolowercase.BackColor = System.Drawing.Color.Transparent
        Me.chktolowercase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chktolowercase.Location = New System.Drawing.Point(18, 144)
        Me.chktolowercase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chktolowercase.Name = "chktolowercase"
        Me.chktolowercase.Size = New System.Drawing.Size(383, 58)
        Me.chktolowercase.TabIndex = 3
        Me.chktolowercase.Text = "To lower case"
        Me.chktolowercase.UseVisualStyleBackColor = False
        '
        'chktouppercase
        '
        Me.chktouppercase.BackColor = System.Drawing.Color.Transparent
        Me.chktouppercase.Checked = True
        Me.chktouppercase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chktouppercase.Location = New System.Drawing.Point(18, 79)
        Me.chktouppercase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chktouppercase.Name = "chktouppercase"
        Me.chktouppercase.Size = New System.Drawing.Size(383, 58)
        Me.chktouppercase.TabIndex = 2
        Me.chktouppercase.TabStop = True
        Me.chktouppercase.Text = "To UPPER case"
        Me.chktouppercase.UseVisualStyleBackColor = False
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
        Me.btnslide.TabIndex = 53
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
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Change Case"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Label5.TabIndex = 60
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCchangecase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkcapitalizeeachcell)
        Me.Controls.Add(Me.chktoprpercase)
        Me.Controls.Add(Me.chktolowercase)
        Me.Controls.Add(Me.chktouppercase)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCchangecase"
        Me.Size = New System.Drawing.Size(417, 566)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnok As Windows.Forms.Button
    Friend WithEvents chkbackupsheet As Windows.Forms.CheckBox
    Friend WithEvents chkcapitalizeeachcell As Windows.Forms.RadioButton
    Friend WithEvents chktoprpercase As Windows.Forms.RadioButton
    Friend WithEvents chktolowercase As Windows.Forms.RadioButton
    Friend WithEvents chktouppercase As Windows.Forms.RadioButton
    Friend WithEvents btnslide As Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As Windows.Forms.ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
End Class
