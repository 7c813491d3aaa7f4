<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCexportsheets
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCexportsheets))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnexport = New System.Windows.Forms.Button()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.chkopenfolder = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnnone = New System.Windows.Forms.Button()
        Me.btnall = New System.Windows.Forms.Button()
        Me.cklsheets = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cfileformat = New System.Windows.Forms.ComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnrefresh = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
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
        Me.Label3.Size = New System.Drawing.Size(514, 59)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Export worksheets"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnexport
        '
        Me.btnexport.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnexport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnexport.ForeColor = System.Drawing.Color.White
        Me.btnexport.Location = New System.Drawing.Point(195, 512)
        Me.btnexport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnexport.Name = "btnexport"
        Me.btnexport.Size = New System.Drawing.Size(152, 43)
        Me.btnexport.TabIndex = 5
        Me.btnexport.Text = "Export"
        Me.btnexport.UseVisualStyleBackColor = False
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
        Me.btnslide.TabIndex = 131
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'chkopenfolder
        '
        Me.chkopenfolder.AutoSize = True
        Me.chkopenfolder.Checked = True
        Me.chkopenfolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkopenfolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkopenfolder.Location = New System.Drawing.Point(157, 481)
        Me.chkopenfolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkopenfolder.Name = "chkopenfolder"
        Me.chkopenfolder.Size = New System.Drawing.Size(208, 24)
        Me.chkopenfolder.TabIndex = 4
        Me.chkopenfolder.Text = "Open folder after export"
        Me.chkopenfolder.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnrefresh)
        Me.GroupBox2.Controls.Add(Me.btnnone)
        Me.GroupBox2.Controls.Add(Me.btnall)
        Me.GroupBox2.Controls.Add(Me.cklsheets)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(72, 129)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(395, 342)
        Me.GroupBox2.TabIndex = 134
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Worksheets to export:"
        '
        'btnnone
        '
        Me.btnnone.AutoSize = True
        Me.btnnone.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnnone.ForeColor = System.Drawing.Color.White
        Me.btnnone.Location = New System.Drawing.Point(86, 27)
        Me.btnnone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnnone.Name = "btnnone"
        Me.btnnone.Size = New System.Drawing.Size(66, 30)
        Me.btnnone.TabIndex = 2
        Me.btnnone.Text = "None"
        Me.btnnone.UseVisualStyleBackColor = False
        '
        'btnall
        '
        Me.btnall.AutoSize = True
        Me.btnall.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnall.ForeColor = System.Drawing.Color.White
        Me.btnall.Location = New System.Drawing.Point(17, 27)
        Me.btnall.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnall.Name = "btnall"
        Me.btnall.Size = New System.Drawing.Size(62, 30)
        Me.btnall.TabIndex = 1
        Me.btnall.Text = "All"
        Me.btnall.UseVisualStyleBackColor = False
        '
        'cklsheets
        '
        Me.cklsheets.FormattingEnabled = True
        Me.cklsheets.Location = New System.Drawing.Point(15, 63)
        Me.cklsheets.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cklsheets.Name = "cklsheets"
        Me.cklsheets.ScrollAlwaysVisible = True
        Me.cklsheets.Size = New System.Drawing.Size(357, 246)
        Me.cklsheets.TabIndex = 3
        Me.cklsheets.Tag = "Activity-Dependencies"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cfileformat)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(72, 63)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(395, 62)
        Me.GroupBox1.TabIndex = 136
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "File Format:"
        '
        'cfileformat
        '
        Me.cfileformat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cfileformat.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cfileformat.FormattingEnabled = True
        Me.cfileformat.Items.AddRange(New Object() {"Excel Workbook (*.xlsx)", "Excel Macro-Enabled Workbook (*.xlsm)", "Excel Binary Workbook (*.xlsb)", "Excel 97-2003 Workbook (*.xls)", "CSV (Comma delimited) (*.csv)", "Text (Delimited by semicolon ';') (*.txt)", "Text unicode (Delimited by semicolon ';') (*.txt)", "Formatted Text (Space delimited) (*.prn)", "Web Page (*.htm, *.html)", "Single File Web Page (*.mht, *.mhtml)", "PDF (*.pdf)"})
        Me.cfileformat.Location = New System.Drawing.Point(8, 22)
        Me.cfileformat.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cfileformat.Name = "cfileformat"
        Me.cfileformat.Size = New System.Drawing.Size(379, 24)
        Me.cfileformat.TabIndex = 0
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
        'btnrefresh
        '
        Me.btnrefresh.AutoSize = True
        Me.btnrefresh.BackColor = System.Drawing.Color.Transparent
        Me.btnrefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnrefresh.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnrefresh.FlatAppearance.BorderSize = 0
        Me.btnrefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnrefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnrefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnrefresh.Image = My.Resources.Resources.refresh_arrow
        Me.btnrefresh.Location = New System.Drawing.Point(158, 23)
        Me.btnrefresh.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnrefresh.Name = "btnrefresh"
        Me.btnrefresh.Size = New System.Drawing.Size(38, 38)
        Me.btnrefresh.TabIndex = 4
        Me.btnrefresh.UseVisualStyleBackColor = False
        '
        'UCexportsheets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnexport)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chkopenfolder)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCexportsheets"
        Me.Size = New System.Drawing.Size(514, 615)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnexport As System.Windows.Forms.Button
    Friend WithEvents btnslide As System.Windows.Forms.Button
    Friend WithEvents chkopenfolder As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnnone As System.Windows.Forms.Button
    Friend WithEvents btnall As System.Windows.Forms.Button
    Friend WithEvents cklsheets As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cfileformat As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnrefresh As System.Windows.Forms.Button
End Class
