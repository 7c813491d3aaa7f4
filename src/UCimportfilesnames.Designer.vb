<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCimportfilesnames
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCimportfilesnames))
        Me.btnimport = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkdeleteoption = New System.Windows.Forms.CheckBox()
        Me.chkfolderpath = New System.Windows.Forms.CheckBox()
        Me.chkfilestypes = New System.Windows.Forms.CheckBox()
        Me.chkfilespath = New System.Windows.Forms.CheckBox()
        Me.btnbrowse = New System.Windows.Forms.Button()
        Me.txtfolderpath = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtfiletype = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnimport
        '
        Me.btnimport.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnimport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnimport.ForeColor = System.Drawing.Color.White
        Me.btnimport.Location = New System.Drawing.Point(243, 439)
        Me.btnimport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnimport.Name = "btnimport"
        Me.btnimport.Size = New System.Drawing.Size(152, 43)
        Me.btnimport.TabIndex = 7
        Me.btnimport.Text = "Import"
        Me.btnimport.UseVisualStyleBackColor = False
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
        Me.Label3.Size = New System.Drawing.Size(626, 59)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Import Files Names"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkdeleteoption)
        Me.GroupBox1.Controls.Add(Me.chkfolderpath)
        Me.GroupBox1.Controls.Add(Me.chkfilestypes)
        Me.GroupBox1.Controls.Add(Me.chkfilespath)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(66, 183)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(506, 102)
        Me.GroupBox1.TabIndex = 45
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Show"
        '
        'chkdeleteoption
        '
        Me.chkdeleteoption.AutoSize = True
        Me.chkdeleteoption.Location = New System.Drawing.Point(283, 55)
        Me.chkdeleteoption.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkdeleteoption.Name = "chkdeleteoption"
        Me.chkdeleteoption.Size = New System.Drawing.Size(134, 24)
        Me.chkdeleteoption.TabIndex = 6
        Me.chkdeleteoption.Text = "Delete Option"
        Me.chkdeleteoption.UseVisualStyleBackColor = True
        Me.chkdeleteoption.Visible = False
        '
        'chkfolderpath
        '
        Me.chkfolderpath.AutoSize = True
        Me.chkfolderpath.Location = New System.Drawing.Point(283, 23)
        Me.chkfolderpath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkfolderpath.Name = "chkfolderpath"
        Me.chkfolderpath.Size = New System.Drawing.Size(117, 24)
        Me.chkfolderpath.TabIndex = 4
        Me.chkfolderpath.Text = "Folder Path"
        Me.chkfolderpath.UseVisualStyleBackColor = True
        '
        'chkfilestypes
        '
        Me.chkfilestypes.AutoSize = True
        Me.chkfilestypes.Location = New System.Drawing.Point(15, 23)
        Me.chkfilestypes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkfilestypes.Name = "chkfilestypes"
        Me.chkfilestypes.Size = New System.Drawing.Size(108, 24)
        Me.chkfilestypes.TabIndex = 3
        Me.chkfilestypes.Text = "File Types"
        Me.chkfilestypes.UseVisualStyleBackColor = True
        '
        'chkfilespath
        '
        Me.chkfilespath.AutoSize = True
        Me.chkfilespath.Location = New System.Drawing.Point(15, 55)
        Me.chkfilespath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkfilespath.Name = "chkfilespath"
        Me.chkfilespath.Size = New System.Drawing.Size(97, 24)
        Me.chkfilespath.TabIndex = 5
        Me.chkfilespath.Text = "File Path"
        Me.chkfilespath.UseVisualStyleBackColor = True
        '
        'btnbrowse
        '
        Me.btnbrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btnbrowse.Location = New System.Drawing.Point(504, 79)
        Me.btnbrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.Size = New System.Drawing.Size(99, 28)
        Me.btnbrowse.TabIndex = 1
        Me.btnbrowse.Text = "Browse..."
        Me.btnbrowse.UseVisualStyleBackColor = True
        '
        'txtfolderpath
        '
        Me.txtfolderpath.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtfolderpath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfolderpath.Location = New System.Drawing.Point(157, 83)
        Me.txtfolderpath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtfolderpath.Name = "txtfolderpath"
        Me.txtfolderpath.Size = New System.Drawing.Size(338, 22)
        Me.txtfolderpath.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label19.Location = New System.Drawing.Point(8, 85)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 20)
        Me.Label19.TabIndex = 44
        Me.Label19.Text = "Folder Path"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(259, 118)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(344, 61)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Keep blank to import all files types or specify a file type (ex: txt)"
        '
        'txtfiletype
        '
        Me.txtfiletype.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtfiletype.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfiletype.Location = New System.Drawing.Point(157, 121)
        Me.txtfiletype.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtfiletype.Name = "txtfiletype"
        Me.txtfiletype.Size = New System.Drawing.Size(95, 22)
        Me.txtfiletype.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label4.Location = New System.Drawing.Point(8, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 20)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Files Type"
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.BackColor = System.Drawing.Color.Transparent
        Me.chkbackupsheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkbackupsheet.Location = New System.Drawing.Point(248, 490)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 8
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
        'UCimportfilesnames
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.chkbackupsheet)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnbrowse)
        Me.Controls.Add(Me.txtfolderpath)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtfiletype)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnimport)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCimportfilesnames"
        Me.Size = New System.Drawing.Size(626, 567)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkdeleteoption As System.Windows.Forms.CheckBox
    Friend WithEvents chkfolderpath As System.Windows.Forms.CheckBox
    Friend WithEvents chkfilestypes As System.Windows.Forms.CheckBox
    Friend WithEvents chkfilespath As System.Windows.Forms.CheckBox
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents txtfolderpath As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnimport As System.Windows.Forms.Button
    Friend WithEvents txtfiletype As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkbackupsheet As System.Windows.Forms.CheckBox
    Friend WithEvents btnslide As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
