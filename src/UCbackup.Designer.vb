<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCbackup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCbackup))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.roff = New System.Windows.Forms.RadioButton()
        Me.rbackuponce = New System.Windows.Forms.RadioButton()
        Me.ralwaysbackup = New System.Windows.Forms.RadioButton()
        Me.btnok = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnbrowse = New System.Windows.Forms.Button()
        Me.txtBKdestination = New System.Windows.Forms.TextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.roff)
        Me.GroupBox1.Controls.Add(Me.rbackuponce)
        Me.GroupBox1.Controls.Add(Me.ralwaysbackup)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 74)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(411, 119)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Backup Workbook"
        '
        'roff
        '
        Me.roff.AutoSize = True
        Me.roff.Checked = True
        Me.roff.Location = New System.Drawing.Point(19, 80)
        Me.roff.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.roff.Name = "roff"
        Me.roff.Size = New System.Drawing.Size(53, 24)
        Me.roff.TabIndex = 2
        Me.roff.TabStop = True
        Me.roff.Text = "Off"
        Me.roff.UseVisualStyleBackColor = True
        '
        'rbackuponce
        '
        Me.rbackuponce.AutoSize = True
        Me.rbackuponce.Location = New System.Drawing.Point(19, 52)
        Me.rbackuponce.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbackuponce.Name = "rbackuponce"
        Me.rbackuponce.Size = New System.Drawing.Size(353, 24)
        Me.rbackuponce.TabIndex = 1
        Me.rbackuponce.Text = "Backup only this excel file now for one time"
        Me.rbackuponce.UseVisualStyleBackColor = True
        '
        'ralwaysbackup
        '
        Me.ralwaysbackup.AutoSize = True
        Me.ralwaysbackup.Location = New System.Drawing.Point(19, 23)
        Me.ralwaysbackup.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ralwaysbackup.Name = "ralwaysbackup"
        Me.ralwaysbackup.Size = New System.Drawing.Size(324, 24)
        Me.ralwaysbackup.TabIndex = 0
        Me.ralwaysbackup.Text = "Always backup excel files when opened"
        Me.ralwaysbackup.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok.ForeColor = System.Drawing.Color.White
        Me.btnok.Location = New System.Drawing.Point(138, 301)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(133, 43)
        Me.btnok.TabIndex = 5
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
        Me.Label3.Size = New System.Drawing.Size(417, 59)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Backup"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.btnbrowse)
        Me.GroupBox2.Controls.Add(Me.txtBKdestination)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 201)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(411, 66)
        Me.GroupBox2.TabIndex = 36
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Backup destination"
        '
        'btnbrowse
        '
        Me.btnbrowse.Location = New System.Drawing.Point(368, 22)
        Me.btnbrowse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.Size = New System.Drawing.Size(37, 29)
        Me.btnbrowse.TabIndex = 4
        Me.btnbrowse.Text = "..."
        Me.btnbrowse.UseVisualStyleBackColor = True
        '
        'txtBKdestination
        '
        Me.txtBKdestination.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBKdestination.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBKdestination.Location = New System.Drawing.Point(7, 23)
        Me.txtBKdestination.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBKdestination.Name = "txtBKdestination"
        Me.txtBKdestination.Size = New System.Drawing.Size(355, 27)
        Me.txtBKdestination.TabIndex = 3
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
        Me.btnslide.Location = New System.Drawing.Point(27, 20)
        Me.btnslide.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnslide.Name = "btnslide"
        Me.btnslide.Size = New System.Drawing.Size(22, 22)
        Me.btnslide.TabIndex = 37
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(111, 28)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(110, 24)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'UCbackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCbackup"
        Me.Size = New System.Drawing.Size(417, 488)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents roff As System.Windows.Forms.RadioButton
    Friend WithEvents rbackuponce As System.Windows.Forms.RadioButton
    Friend WithEvents ralwaysbackup As System.Windows.Forms.RadioButton
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtBKdestination As System.Windows.Forms.TextBox
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents btnslide As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
End Class
