<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCnavigation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCnavigation))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lworkbooks = New System.Windows.Forms.ListBox()
        Me.lworksheets = New System.Windows.Forms.ListBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnsortasc = New System.Windows.Forms.Button()
        Me.btnsortdesc = New System.Windows.Forms.Button()
        Me.btnrefresh = New System.Windows.Forms.Button()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.btncharts = New System.Windows.Forms.Button()
        Me.btnpivottable = New System.Windows.Forms.Button()
        Me.btnpics = New System.Windows.Forms.Button()
        Me.lblsheetscount = New System.Windows.Forms.Label()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.Label3.Size = New System.Drawing.Size(417, 59)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Navigation"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lworkbooks
        '
        Me.lworkbooks.FormattingEnabled = True
        Me.lworkbooks.ItemHeight = 16
        Me.lworkbooks.Location = New System.Drawing.Point(3, 94)
        Me.lworkbooks.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lworkbooks.Name = "lworkbooks"
        Me.lworkbooks.Size = New System.Drawing.Size(407, 164)
        Me.lworkbooks.TabIndex = 7
        '
        'lworksheets
        '
        Me.lworksheets.FormattingEnabled = True
        Me.lworksheets.ItemHeight = 16
        Me.lworksheets.Location = New System.Drawing.Point(3, 263)
        Me.lworksheets.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lworksheets.Name = "lworksheets"
        Me.lworksheets.Size = New System.Drawing.Size(407, 276)
        Me.lworksheets.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.lworksheets, "Double click to navigate to worksheets")
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'btnsortasc
        '
        Me.btnsortasc.BackColor = System.Drawing.Color.Transparent
        Me.btnsortasc.BackgroundImage = CType(resources.GetObject("btnsortasc.BackgroundImage"), System.Drawing.Image)
        Me.btnsortasc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnsortasc.FlatAppearance.BorderSize = 0
        Me.btnsortasc.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnsortasc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnsortasc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsortasc.Location = New System.Drawing.Point(6, 63)
        Me.btnsortasc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnsortasc.Name = "btnsortasc"
        Me.btnsortasc.Size = New System.Drawing.Size(26, 23)
        Me.btnsortasc.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnsortasc, "Sort Ascending")
        Me.btnsortasc.UseVisualStyleBackColor = False
        '
        'btnsortdesc
        '
        Me.btnsortdesc.BackColor = System.Drawing.Color.Transparent
        Me.btnsortdesc.BackgroundImage = CType(resources.GetObject("btnsortdesc.BackgroundImage"), System.Drawing.Image)
        Me.btnsortdesc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnsortdesc.FlatAppearance.BorderSize = 0
        Me.btnsortdesc.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnsortdesc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnsortdesc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsortdesc.Location = New System.Drawing.Point(40, 63)
        Me.btnsortdesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnsortdesc.Name = "btnsortdesc"
        Me.btnsortdesc.Size = New System.Drawing.Size(26, 23)
        Me.btnsortdesc.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnsortdesc, "Sort Descending")
        Me.btnsortdesc.UseVisualStyleBackColor = False
        '
        'btnrefresh
        '
        Me.btnrefresh.BackColor = System.Drawing.Color.Transparent
        Me.btnrefresh.BackgroundImage = CType(resources.GetObject("btnrefresh.BackgroundImage"), System.Drawing.Image)
        Me.btnrefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnrefresh.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnrefresh.FlatAppearance.BorderSize = 0
        Me.btnrefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnrefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnrefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnrefresh.Location = New System.Drawing.Point(74, 63)
        Me.btnrefresh.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnrefresh.Name = "btnrefresh"
        Me.btnrefresh.Size = New System.Drawing.Size(26, 23)
        Me.btnrefresh.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnrefresh, "ALL Workbooks")
        Me.btnrefresh.UseVisualStyleBackColor = False
        '
        'btnclose
        '
        Me.btnclose.BackColor = System.Drawing.Color.Transparent
        Me.btnclose.BackgroundImage = CType(resources.GetObject("btnclose.BackgroundImage"), System.Drawing.Image)
        Me.btnclose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnclose.FlatAppearance.BorderSize = 0
        Me.btnclose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnclose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnclose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnclose.Location = New System.Drawing.Point(219, 63)
        Me.btnclose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(26, 23)
        Me.btnclose.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnclose, "Close WorkBook")
        Me.btnclose.UseVisualStyleBackColor = False
        '
        'btncharts
        '
        Me.btncharts.BackColor = System.Drawing.Color.Transparent
        Me.btncharts.BackgroundImage = CType(resources.GetObject("btncharts.BackgroundImage"), System.Drawing.Image)
        Me.btncharts.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btncharts.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btncharts.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btncharts.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btncharts.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btncharts.Location = New System.Drawing.Point(111, 63)
        Me.btncharts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btncharts.Name = "btncharts"
        Me.btncharts.Size = New System.Drawing.Size(26, 23)
        Me.btncharts.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btncharts, "Workbooks include charts")
        Me.btncharts.UseVisualStyleBackColor = False
        '
        'btnpivottable
        '
        Me.btnpivottable.BackColor = System.Drawing.Color.Transparent
        Me.btnpivottable.BackgroundImage = CType(resources.GetObject("btnpivottable.BackgroundImage"), System.Drawing.Image)
        Me.btnpivottable.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnpivottable.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnpivottable.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnpivottable.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnpivottable.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnpivottable.Location = New System.Drawing.Point(146, 63)
        Me.btnpivottable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnpivottable.Name = "btnpivottable"
        Me.btnpivottable.Size = New System.Drawing.Size(26, 23)
        Me.btnpivottable.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnpivottable, "Workbooks include PivotTables")
        Me.btnpivottable.UseVisualStyleBackColor = False
        '
        'btnpics
        '
        Me.btnpics.BackColor = System.Drawing.Color.Transparent
        Me.btnpics.BackgroundImage = CType(resources.GetObject("btnpics.BackgroundImage"), System.Drawing.Image)
        Me.btnpics.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnpics.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnpics.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnpics.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnpics.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnpics.Location = New System.Drawing.Point(184, 63)
        Me.btnpics.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnpics.Name = "btnpics"
        Me.btnpics.Size = New System.Drawing.Size(26, 23)
        Me.btnpics.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnpics, "Workbooks include pictures")
        Me.btnpics.UseVisualStyleBackColor = False
        '
        'lblsheetscount
        '
        Me.lblsheetscount.BackColor = System.Drawing.Color.Transparent
        Me.lblsheetscount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblsheetscount.Location = New System.Drawing.Point(3, 542)
        Me.lblsheetscount.Name = "lblsheetscount"
        Me.lblsheetscount.Size = New System.Drawing.Size(409, 28)
        Me.lblsheetscount.TabIndex = 56
        Me.lblsheetscount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.btnslide.TabIndex = 58
        Me.btnslide.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(115, 30)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(114, 26)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'UCnavigation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.btnpics)
        Me.Controls.Add(Me.btnpivottable)
        Me.Controls.Add(Me.btncharts)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.lblsheetscount)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.btnrefresh)
        Me.Controls.Add(Me.btnsortdesc)
        Me.Controls.Add(Me.btnsortasc)
        Me.Controls.Add(Me.lworksheets)
        Me.Controls.Add(Me.lworkbooks)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCnavigation"
        Me.Size = New System.Drawing.Size(417, 580)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lworkbooks As System.Windows.Forms.ListBox
    Friend WithEvents lworksheets As System.Windows.Forms.ListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnsortasc As System.Windows.Forms.Button
    Friend WithEvents btnsortdesc As System.Windows.Forms.Button
    Friend WithEvents btnrefresh As System.Windows.Forms.Button
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents lblsheetscount As System.Windows.Forms.Label
    Friend WithEvents btnslide As System.Windows.Forms.Button
    Friend WithEvents btncharts As System.Windows.Forms.Button
    Friend WithEvents btnpivottable As System.Windows.Forms.Button
    Friend WithEvents btnpics As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
End Class
