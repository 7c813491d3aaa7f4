<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCcellformat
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Left", 8)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Center", 7)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Right", 9)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCcellformat))
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Bottom border", 1)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Top border", 6)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Left border", 2)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Right border", 5)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("No borders", 3)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("All borders", 0)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Outside borders", 4)
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtborders = New System.Windows.Forms.TextBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColorDialog2 = New System.Windows.Forms.ColorDialog()
        Me.txtalign = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnfont = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtview = New System.Windows.Forms.TextBox()
        Me.ccellscolors = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnfillcolor = New System.Windows.Forms.Button()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.calign = New System.Windows.Forms.PictureBox()
        Me.cborders = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnadd = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.btndelete = New System.Windows.Forms.Button()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.calign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cborders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView2
        '
        Me.ListView2.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.ListView2.Location = New System.Drawing.Point(491, 171)
        Me.ListView2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.ShowItemToolTips = True
        Me.ListView2.Size = New System.Drawing.Size(123, 158)
        Me.ListView2.SmallImageList = Me.ImageList1
        Me.ListView2.TabIndex = 51
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.SmallIcon
        Me.ListView2.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "All borders PNG 22.png")
        Me.ImageList1.Images.SetKeyName(1, "Bottom border PNG 22.png")
        Me.ImageList1.Images.SetKeyName(2, "Left border PNG 22.png")
        Me.ImageList1.Images.SetKeyName(3, "No border PNG 22.png")
        Me.ImageList1.Images.SetKeyName(4, "outside borders PNG 22.png")
        Me.ImageList1.Images.SetKeyName(5, "Right border PNG 22.png")
        Me.ImageList1.Images.SetKeyName(6, "Top border PNG 22.png")
        Me.ImageList1.Images.SetKeyName(7, "text align center PNG.png")
        Me.ImageList1.Images.SetKeyName(8, "text align left PNG.png")
        Me.ImageList1.Images.SetKeyName(9, "text align right PNG.png")
        '
        'txtborders
        '
        Me.txtborders.Location = New System.Drawing.Point(342, 155)
        Me.txtborders.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtborders.Name = "txtborders"
        Me.txtborders.Size = New System.Drawing.Size(123, 24)
        Me.txtborders.TabIndex = 4
        Me.txtborders.Text = "No borders"
        '
        'ListView1
        '
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10})
        Me.ListView1.Location = New System.Drawing.Point(342, 171)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(123, 158)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 48
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.SmallIcon
        Me.ListView1.Visible = False
        '
        'txtalign
        '
        Me.txtalign.Location = New System.Drawing.Point(491, 155)
        Me.txtalign.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtalign.Name = "txtalign"
        Me.txtalign.Size = New System.Drawing.Size(123, 24)
        Me.txtalign.TabIndex = 5
        Me.txtalign.Text = "Left"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Location = New System.Drawing.Point(46, 299)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(70, 41)
        Me.TextBox1.TabIndex = 46
        Me.TextBox1.Text = "Example"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox1.Visible = False
        '
        'btnfont
        '
        Me.btnfont.Location = New System.Drawing.Point(232, 154)
        Me.btnfont.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnfont.Name = "btnfont"
        Me.btnfont.Size = New System.Drawing.Size(87, 28)
        Me.btnfont.TabIndex = 3
        Me.btnfont.Text = "Font"
        Me.btnfont.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label2.Location = New System.Drawing.Point(12, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 20)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Name:"
        '
        'txtview
        '
        Me.txtview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtview.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.txtview.Location = New System.Drawing.Point(45, 190)
        Me.txtview.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtview.Multiline = True
        Me.txtview.Name = "txtview"
        Me.txtview.Size = New System.Drawing.Size(568, 91)
        Me.txtview.TabIndex = 40
        Me.txtview.Text = "Example"
        Me.txtview.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ccellscolors
        '
        Me.ccellscolors.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ccellscolors.FormattingEnabled = True
        Me.ccellscolors.Location = New System.Drawing.Point(207, 90)
        Me.ccellscolors.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ccellscolors.Name = "ccellscolors"
        Me.ccellscolors.Size = New System.Drawing.Size(424, 24)
        Me.ccellscolors.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label19.Location = New System.Drawing.Point(10, 94)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(173, 20)
        Me.Label19.TabIndex = 38
        Me.Label19.Text = "Custom Cells Format:"
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'btnfillcolor
        '
        Me.btnfillcolor.Location = New System.Drawing.Point(122, 154)
        Me.btnfillcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnfillcolor.Name = "btnfillcolor"
        Me.btnfillcolor.Size = New System.Drawing.Size(87, 28)
        Me.btnfillcolor.TabIndex = 2
        Me.btnfillcolor.Text = "Fill Color"
        Me.btnfillcolor.UseVisualStyleBackColor = True
        '
        'txtname
        '
        Me.txtname.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtname.Location = New System.Drawing.Point(207, 126)
        Me.txtname.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(424, 24)
        Me.txtname.TabIndex = 1
        '
        'calign
        '
        Me.calign.BackColor = System.Drawing.SystemColors.Window
        Me.calign.Image = CType(resources.GetObject("calign.Image"), System.Drawing.Image)
        Me.calign.Location = New System.Drawing.Point(592, 156)
        Me.calign.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.calign.Name = "calign"
        Me.calign.Size = New System.Drawing.Size(21, 22)
        Me.calign.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.calign.TabIndex = 53
        Me.calign.TabStop = False
        '
        'cborders
        '
        Me.cborders.BackColor = System.Drawing.SystemColors.Window
        Me.cborders.Image = CType(resources.GetObject("cborders.Image"), System.Drawing.Image)
        Me.cborders.Location = New System.Drawing.Point(444, 156)
        Me.cborders.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cborders.Name = "cborders"
        Me.cborders.Size = New System.Drawing.Size(21, 22)
        Me.cborders.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cborders.TabIndex = 50
        Me.cborders.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(454, 324)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(29, 28)
        Me.PictureBox1.TabIndex = 47
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'btnadd
        '
        Me.btnadd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnadd.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnadd.ForeColor = System.Drawing.Color.White
        Me.btnadd.Location = New System.Drawing.Point(128, 298)
        Me.btnadd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnadd.Name = "btnadd"
        Me.btnadd.Size = New System.Drawing.Size(110, 43)
        Me.btnadd.TabIndex = 6
        Me.btnadd.Text = "Add"
        Me.btnadd.UseVisualStyleBackColor = False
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
        Me.Label3.Size = New System.Drawing.Size(651, 59)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Cell Format"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnsave
        '
        Me.btnsave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnsave.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnsave.ForeColor = System.Drawing.Color.White
        Me.btnsave.Location = New System.Drawing.Point(270, 298)
        Me.btnsave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(110, 43)
        Me.btnsave.TabIndex = 7
        Me.btnsave.Text = "Save"
        Me.btnsave.UseVisualStyleBackColor = False
        '
        'btndelete
        '
        Me.btndelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btndelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btndelete.ForeColor = System.Drawing.Color.White
        Me.btndelete.Location = New System.Drawing.Point(417, 298)
        Me.btndelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btndelete.Name = "btndelete"
        Me.btndelete.Size = New System.Drawing.Size(110, 43)
        Me.btndelete.TabIndex = 8
        Me.btndelete.Text = "Delete"
        Me.btndelete.UseVisualStyleBackColor = False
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
        Me.btnslide.TabIndex = 56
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
        'UCcellformat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.calign)
        Me.Controls.Add(Me.txtalign)
        Me.Controls.Add(Me.cborders)
        Me.Controls.Add(Me.txtborders)
        Me.Controls.Add(Me.btndelete)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btnadd)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnfont)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtview)
        Me.Controls.Add(Me.ccellscolors)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.btnfillcolor)
        Me.Controls.Add(Me.txtname)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCcellformat"
        Me.Size = New System.Drawing.Size(651, 359)
        CType(Me.calign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cborders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents calign As PictureBox
    Friend WithEvents ListView2 As ListView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents cborders As PictureBox
    Friend WithEvents txtborders As TextBox
    Friend WithEvents ListView1 As ListView
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ColorDialog2 As ColorDialog
    Friend WithEvents txtalign As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents btnfont As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtview As TextBox
    Friend WithEvents ccellscolors As ComboBox
    Friend WithEvents Label19 As Label
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents btnfillcolor As Button
    Friend WithEvents txtname As TextBox
    Friend WithEvents btnadd As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents btnsave As Button
    Friend WithEvents btndelete As Button
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
End Class
