<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCconverthyperlinks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCconverthyperlinks))
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.btngenerate = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rHyperlinkstoCellContents = New System.Windows.Forms.RadioButton()
        Me.rCellContentstoHyperlinks = New System.Windows.Forms.RadioButton()
        Me.btnselect2 = New System.Windows.Forms.Button()
        Me.txtResultRange = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkHyperlinksLinkedPlaces = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkUseFormula = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.HelpToolStripMenuItem.Text = "Help"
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
        Me.btnslide.TabIndex = 67
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'btngenerate
        '
        Me.btngenerate.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btngenerate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btngenerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btngenerate.ForeColor = System.Drawing.Color.White
        Me.btngenerate.Location = New System.Drawing.Point(178, 358)
        Me.btngenerate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btngenerate.Name = "btngenerate"
        Me.btngenerate.Size = New System.Drawing.Size(152, 43)
        Me.btngenerate.TabIndex = 5
        Me.btngenerate.Text = "Apply"
        Me.btngenerate.UseVisualStyleBackColor = False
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
        Me.Label3.Size = New System.Drawing.Size(550, 59)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Convert Hyperlinks"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.rHyperlinkstoCellContents)
        Me.GroupBox2.Controls.Add(Me.rCellContentstoHyperlinks)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 94)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(517, 90)
        Me.GroupBox2.TabIndex = 68
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Convert type"
        '
        'rHyperlinkstoCellContents
        '
        Me.rHyperlinkstoCellContents.AutoSize = True
        Me.rHyperlinkstoCellContents.Location = New System.Drawing.Point(22, 52)
        Me.rHyperlinkstoCellContents.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rHyperlinkstoCellContents.Name = "rHyperlinkstoCellContents"
        Me.rHyperlinkstoCellContents.Size = New System.Drawing.Size(311, 24)
        Me.rHyperlinkstoCellContents.TabIndex = 1
        Me.rHyperlinkstoCellContents.Text = "Hyperlinks addresses to cell contents"
        Me.rHyperlinkstoCellContents.UseVisualStyleBackColor = True
        '
        'rCellContentstoHyperlinks
        '
        Me.rCellContentstoHyperlinks.AutoSize = True
        Me.rCellContentstoHyperlinks.Checked = True
        Me.rCellContentstoHyperlinks.Location = New System.Drawing.Point(22, 23)
        Me.rCellContentstoHyperlinks.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rCellContentstoHyperlinks.Name = "rCellContentstoHyperlinks"
        Me.rCellContentstoHyperlinks.Size = New System.Drawing.Size(310, 24)
        Me.rCellContentstoHyperlinks.TabIndex = 0
        Me.rCellContentstoHyperlinks.TabStop = True
        Me.rCellContentstoHyperlinks.Text = "Cell contents to hyperlinks addresses"
        Me.rCellContentstoHyperlinks.UseVisualStyleBackColor = True
        '
        'btnselect2
        '
        Me.btnselect2.BackColor = System.Drawing.Color.White
        Me.btnselect2.BackgroundImage = CType(resources.GetObject("btnselect2.BackgroundImage"), System.Drawing.Image)
        Me.btnselect2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect2.FlatAppearance.BorderSize = 0
        Me.btnselect2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect2.Location = New System.Drawing.Point(192, 231)
        Me.btnselect2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect2.Name = "btnselect2"
        Me.btnselect2.Size = New System.Drawing.Size(30, 22)
        Me.btnselect2.TabIndex = 3
        Me.btnselect2.UseVisualStyleBackColor = False
        '
        'txtResultRange
        '
        Me.txtResultRange.BackColor = System.Drawing.SystemColors.Window
        Me.txtResultRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResultRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResultRange.Location = New System.Drawing.Point(32, 230)
        Me.txtResultRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtResultRange.Name = "txtResultRange"
        Me.txtResultRange.Size = New System.Drawing.Size(189, 24)
        Me.txtResultRange.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(30, 201)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 20)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "Result range (single cell):"
        '
        'chkHyperlinksLinkedPlaces
        '
        Me.chkHyperlinksLinkedPlaces.AutoSize = True
        Me.chkHyperlinksLinkedPlaces.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkHyperlinksLinkedPlaces.Location = New System.Drawing.Point(30, 280)
        Me.chkHyperlinksLinkedPlaces.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHyperlinksLinkedPlaces.Name = "chkHyperlinksLinkedPlaces"
        Me.chkHyperlinksLinkedPlaces.Size = New System.Drawing.Size(388, 24)
        Me.chkHyperlinksLinkedPlaces.TabIndex = 4
        Me.chkHyperlinksLinkedPlaces.Text = "Hyperlinks are linked to places in this document"
        Me.chkHyperlinksLinkedPlaces.UseVisualStyleBackColor = True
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
        Me.Label5.Size = New System.Drawing.Size(550, 59)
        Me.Label5.TabIndex = 74
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'chkUseFormula
        '
        Me.chkUseFormula.AutoSize = True
        Me.chkUseFormula.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkUseFormula.Location = New System.Drawing.Point(30, 312)
        Me.chkUseFormula.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkUseFormula.Name = "chkUseFormula"
        Me.chkUseFormula.Size = New System.Drawing.Size(243, 24)
        Me.chkUseFormula.TabIndex = 75
        Me.chkUseFormula.Text = "Use =HYPERLINK() formula"
        Me.chkUseFormula.UseVisualStyleBackColor = True
        '
        'UCconverthyperlinks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.chkUseFormula)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnselect2)
        Me.Controls.Add(Me.chkHyperlinksLinkedPlaces)
        Me.Controls.Add(Me.txtResultRange)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.btngenerate)
        Me.Controls.Add(Me.Label3)
        Me.Name = "UCconverthyperlinks"
        Me.Size = New System.Drawing.Size(550, 556)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnslide As Button
    Friend WithEvents btngenerate As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rHyperlinkstoCellContents As RadioButton
    Friend WithEvents rCellContentstoHyperlinks As RadioButton
    Friend WithEvents btnselect2 As Button
    Friend WithEvents txtResultRange As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkHyperlinksLinkedPlaces As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents chkUseFormula As CheckBox
End Class
