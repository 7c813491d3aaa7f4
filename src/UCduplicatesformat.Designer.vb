<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCduplicatesformat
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(UCduplicatesformat))
        HelpToolStripMenuItem = New ToolStripMenuItem()
        ResetToolStripMenuItem = New ToolStripMenuItem()
        RememberMySettingsToolStripMenuItem = New ToolStripMenuItem()
        ContextMenuStrip1 = New ContextMenuStrip(components)
        btnslide = New Button()
        btnok = New Button()
        Label3 = New Label()
        rmatchedformulas = New RadioButton()
        rmatchedvalues = New RadioButton()
        Label5 = New Label()
        chkbackupsheet = New CheckBox()
        GroupBox1 = New GroupBox()
        PaletteDropDown = New ComboBox()
        ContextMenuStrip1.SuspendLayout()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' HelpToolStripMenuItem
        ' 
        HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), Drawing.Image)
        HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        HelpToolStripMenuItem.Size = New Drawing.Size(234, 26)
        HelpToolStripMenuItem.Text = "Help"
        ' 
        ' ResetToolStripMenuItem
        ' 
        ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        ResetToolStripMenuItem.Size = New Drawing.Size(234, 26)
        ResetToolStripMenuItem.Text = "Reset"
        ' 
        ' RememberMySettingsToolStripMenuItem
        ' 
        RememberMySettingsToolStripMenuItem.Name = "RememberMySettingsToolStripMenuItem"
        RememberMySettingsToolStripMenuItem.Size = New Drawing.Size(234, 26)
        RememberMySettingsToolStripMenuItem.Text = "Remember my settings"
        ' 
        ' ContextMenuStrip1
        ' 
        ContextMenuStrip1.ImageScalingSize = New Drawing.Size(20, 20)
        ContextMenuStrip1.Items.AddRange(New ToolStripItem() {RememberMySettingsToolStripMenuItem, ResetToolStripMenuItem, HelpToolStripMenuItem})
        ContextMenuStrip1.Name = "ContextMenuStrip1"
        ContextMenuStrip1.Size = New Drawing.Size(235, 82)
        ' 
        ' btnslide
        ' 
        btnslide.BackColor = Drawing.Color.FromArgb(CByte(0), CByte(64), CByte(0))
        btnslide.BackgroundImage = CType(resources.GetObject("btnslide.BackgroundImage"), Drawing.Image)
        btnslide.BackgroundImageLayout = ImageLayout.Stretch
        btnslide.Cursor = Cursors.Hand
        btnslide.FlatAppearance.BorderColor = Drawing.Color.FromArgb(CByte(0), CByte(64), CByte(0))
        btnslide.FlatAppearance.BorderSize = 0
        btnslide.FlatStyle = FlatStyle.Popup
        btnslide.Location = New Drawing.Point(31, 20)
        btnslide.Margin = New Padding(3, 4, 3, 4)
        btnslide.Name = "btnslide"
        btnslide.Size = New Drawing.Size(25, 22)
        btnslide.TabIndex = 65
        btnslide.UseVisualStyleBackColor = False
        ' 
        ' btnok
        ' 
        btnok.BackColor = Drawing.Color.FromArgb(CByte(0), CByte(64), CByte(0))
        btnok.Font = New Drawing.Font("Microsoft Sans Serif", 10.8F)
        btnok.ForeColor = Drawing.Color.White
        btnok.Location = New Drawing.Point(100, 331)
        btnok.Margin = New Padding(3, 4, 3, 4)
        btnok.Name = "btnok"
        btnok.Size = New Drawing.Size(152, 43)
        btnok.TabIndex = 61
        btnok.Text = "Apply"
        btnok.UseVisualStyleBackColor = False
        ' 
        ' Label3
        ' 
        Label3.BackColor = Drawing.Color.FromArgb(CByte(0), CByte(64), CByte(0))
        Label3.BorderStyle = BorderStyle.FixedSingle
        Label3.Cursor = Cursors.Default
        Label3.Font = New Drawing.Font("Trebuchet MS", 14.25F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        Label3.ForeColor = Drawing.Color.White
        Label3.Location = New Drawing.Point(0, 0)
        Label3.Name = "Label3"
        Label3.Size = New Drawing.Size(353, 59)
        Label3.TabIndex = 62
        Label3.Text = "Color Duplicates"
        Label3.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' rmatchedformulas
        ' 
        rmatchedformulas.AutoSize = True
        rmatchedformulas.BackColor = Drawing.Color.Transparent
        rmatchedformulas.Font = New Drawing.Font("Microsoft Sans Serif", 10.2F)
        rmatchedformulas.Location = New Drawing.Point(23, 150)
        rmatchedformulas.Margin = New Padding(3, 4, 3, 4)
        rmatchedformulas.Name = "rmatchedformulas"
        rmatchedformulas.Size = New Drawing.Size(169, 24)
        rmatchedformulas.TabIndex = 60
        rmatchedformulas.Text = "Matched Formulas"
        rmatchedformulas.UseVisualStyleBackColor = False
        ' 
        ' rmatchedvalues
        ' 
        rmatchedvalues.AutoSize = True
        rmatchedvalues.BackColor = Drawing.Color.Transparent
        rmatchedvalues.Checked = True
        rmatchedvalues.Font = New Drawing.Font("Microsoft Sans Serif", 10.2F)
        rmatchedvalues.Location = New Drawing.Point(23, 78)
        rmatchedvalues.Margin = New Padding(3, 4, 3, 4)
        rmatchedvalues.Name = "rmatchedvalues"
        rmatchedvalues.Size = New Drawing.Size(150, 24)
        rmatchedvalues.TabIndex = 59
        rmatchedvalues.TabStop = True
        rmatchedvalues.Text = "Matched Values"
        rmatchedvalues.UseVisualStyleBackColor = False
        ' 
        ' Label5
        ' 
        Label5.BackColor = Drawing.Color.Olive
        Label5.BorderStyle = BorderStyle.FixedSingle
        Label5.Cursor = Cursors.Default
        Label5.Font = New Drawing.Font("Trebuchet MS", 12F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        Label5.ForeColor = Drawing.Color.White
        Label5.Location = New Drawing.Point(0, 0)
        Label5.Name = "Label5"
        Label5.Size = New Drawing.Size(353, 59)
        Label5.TabIndex = 67
        Label5.TextAlign = ContentAlignment.MiddleCenter
        Label5.Visible = False
        ' 
        ' chkbackupsheet
        ' 
        chkbackupsheet.AutoSize = True
        chkbackupsheet.BackColor = Drawing.Color.Transparent
        chkbackupsheet.Font = New Drawing.Font("Microsoft Sans Serif", 10.2F)
        chkbackupsheet.Location = New Drawing.Point(110, 382)
        chkbackupsheet.Margin = New Padding(3, 4, 3, 4)
        chkbackupsheet.Name = "chkbackupsheet"
        chkbackupsheet.Size = New Drawing.Size(133, 24)
        chkbackupsheet.TabIndex = 68
        chkbackupsheet.Text = "Backup sheet"
        chkbackupsheet.UseVisualStyleBackColor = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(PaletteDropDown)
        GroupBox1.Font = New Drawing.Font("Microsoft Sans Serif", 7.8F, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Drawing.Point(23, 212)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Drawing.Size(311, 87)
        GroupBox1.TabIndex = 72
        GroupBox1.TabStop = False
        GroupBox1.Text = "Color Palettes"
        ' 
        ' PaletteDropDown
        ' 
        PaletteDropDown.DropDownStyle = ComboBoxStyle.DropDownList
        PaletteDropDown.FormattingEnabled = True
        PaletteDropDown.Items.AddRange(New Object() {"Soft Colors", "Bright Colors", "Pastel Colors"})
        PaletteDropDown.Location = New Drawing.Point(14, 34)
        PaletteDropDown.Name = "PaletteDropDown"
        PaletteDropDown.Size = New Drawing.Size(284, 24)
        PaletteDropDown.TabIndex = 0
        ' 
        ' UCduplicatesformat
        ' 
        AutoScaleDimensions = New Drawing.SizeF(8F, 16F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(GroupBox1)
        Controls.Add(chkbackupsheet)
        Controls.Add(Label5)
        Controls.Add(btnslide)
        Controls.Add(btnok)
        Controls.Add(Label3)
        Controls.Add(rmatchedformulas)
        Controls.Add(rmatchedvalues)
        Name = "UCduplicatesformat"
        Size = New Drawing.Size(353, 495)
        ContextMenuStrip1.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents btnslide As Button
    Friend WithEvents btnok As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents rmatchedformulas As RadioButton
    Friend WithEvents rmatchedvalues As RadioButton
    Friend WithEvents Label5 As Label
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents PaletteDropDown As ComboBox
End Class
