<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCcomments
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCcomments))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbcomments = New System.Windows.Forms.TabControl()
        Me.txshoworhide = New System.Windows.Forms.TabPage()
        Me.chkhideallindicators = New System.Windows.Forms.RadioButton()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.btnok = New System.Windows.Forms.Button()
        Me.chkselectedhidecomments = New System.Windows.Forms.RadioButton()
        Me.chksheetshowcomments = New System.Windows.Forms.RadioButton()
        Me.chkshowselectedindicators = New System.Windows.Forms.RadioButton()
        Me.chkshowselectedcomments = New System.Windows.Forms.RadioButton()
        Me.tbconvert = New System.Windows.Forms.TabPage()
        Me.btnselect2 = New System.Windows.Forms.Button()
        Me.txtRange2 = New System.Windows.Forms.TextBox()
        Me.btnselect1 = New System.Windows.Forms.Button()
        Me.txtRange1 = New System.Windows.Forms.TextBox()
        Me.chkbackupsheet1 = New System.Windows.Forms.CheckBox()
        Me.btnok1 = New System.Windows.Forms.Button()
        Me.chkresizeandpositioncomments = New System.Windows.Forms.RadioButton()
        Me.chkallsheetslistcomments = New System.Windows.Forms.RadioButton()
        Me.chkdeleteselectedcomments = New System.Windows.Forms.RadioButton()
        Me.chkconvertselectedcommentstocells = New System.Windows.Forms.RadioButton()
        Me.chkconvertcelltocomments = New System.Windows.Forms.RadioButton()
        Me.tbsearchreplace = New System.Windows.Forms.TabPage()
        Me.chkbackupsheet2 = New System.Windows.Forms.CheckBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.txtnewvalue = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtoldvalue = New System.Windows.Forms.TextBox()
        Me.btnok2 = New System.Windows.Forms.Button()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbcomments.SuspendLayout()
        Me.txshoworhide.SuspendLayout()
        Me.tbconvert.SuspendLayout()
        Me.tbsearchreplace.SuspendLayout()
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
        Me.Label3.Location = New System.Drawing.Point(0, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(492, 59)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Comments Assistant"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbcomments
        '
        Me.tbcomments.Controls.Add(Me.txshoworhide)
        Me.tbcomments.Controls.Add(Me.tbconvert)
        Me.tbcomments.Controls.Add(Me.tbsearchreplace)
        Me.tbcomments.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.tbcomments.Location = New System.Drawing.Point(9, 65)
        Me.tbcomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbcomments.Name = "tbcomments"
        Me.tbcomments.SelectedIndex = 0
        Me.tbcomments.Size = New System.Drawing.Size(467, 500)
        Me.tbcomments.TabIndex = 37
        '
        'txshoworhide
        '
        Me.txshoworhide.BackColor = System.Drawing.Color.White
        Me.txshoworhide.Controls.Add(Me.chkhideallindicators)
        Me.txshoworhide.Controls.Add(Me.chkbackupsheet)
        Me.txshoworhide.Controls.Add(Me.btnok)
        Me.txshoworhide.Controls.Add(Me.chkselectedhidecomments)
        Me.txshoworhide.Controls.Add(Me.chksheetshowcomments)
        Me.txshoworhide.Controls.Add(Me.chkshowselectedindicators)
        Me.txshoworhide.Controls.Add(Me.chkshowselectedcomments)
        Me.txshoworhide.Location = New System.Drawing.Point(4, 29)
        Me.txshoworhide.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txshoworhide.Name = "txshoworhide"
        Me.txshoworhide.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txshoworhide.Size = New System.Drawing.Size(459, 467)
        Me.txshoworhide.TabIndex = 0
        Me.txshoworhide.Text = "Show/Hide Comments"
        '
        'chkhideallindicators
        '
        Me.chkhideallindicators.Location = New System.Drawing.Point(25, 230)
        Me.chkhideallindicators.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkhideallindicators.Name = "chkhideallindicators"
        Me.chkhideallindicators.Size = New System.Drawing.Size(409, 46)
        Me.chkhideallindicators.TabIndex = 6
        Me.chkhideallindicators.Text = "Hide all comments and indicators"
        Me.chkhideallindicators.UseVisualStyleBackColor = True
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.Location = New System.Drawing.Point(152, 364)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 4
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok.ForeColor = System.Drawing.Color.White
        Me.btnok.Location = New System.Drawing.Point(147, 314)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(152, 43)
        Me.btnok.TabIndex = 5
        Me.btnok.Text = "Apply"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'chkselectedhidecomments
        '
        Me.chkselectedhidecomments.Location = New System.Drawing.Point(24, 177)
        Me.chkselectedhidecomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkselectedhidecomments.Name = "chkselectedhidecomments"
        Me.chkselectedhidecomments.Size = New System.Drawing.Size(409, 46)
        Me.chkselectedhidecomments.TabIndex = 3
        Me.chkselectedhidecomments.Text = "Hide comments"
        Me.chkselectedhidecomments.UseVisualStyleBackColor = True
        '
        'chksheetshowcomments
        '
        Me.chksheetshowcomments.Location = New System.Drawing.Point(24, 127)
        Me.chksheetshowcomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chksheetshowcomments.Name = "chksheetshowcomments"
        Me.chksheetshowcomments.Size = New System.Drawing.Size(409, 46)
        Me.chksheetshowcomments.TabIndex = 2
        Me.chksheetshowcomments.Text = "Show all comments"
        Me.chksheetshowcomments.UseVisualStyleBackColor = True
        '
        'chkshowselectedindicators
        '
        Me.chkshowselectedindicators.Location = New System.Drawing.Point(24, 75)
        Me.chkshowselectedindicators.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkshowselectedindicators.Name = "chkshowselectedindicators"
        Me.chkshowselectedindicators.Size = New System.Drawing.Size(409, 46)
        Me.chkshowselectedindicators.TabIndex = 1
        Me.chkshowselectedindicators.Text = "Show all comments indicators"
        Me.chkshowselectedindicators.UseVisualStyleBackColor = True
        '
        'chkshowselectedcomments
        '
        Me.chkshowselectedcomments.Checked = True
        Me.chkshowselectedcomments.Location = New System.Drawing.Point(24, 25)
        Me.chkshowselectedcomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkshowselectedcomments.Name = "chkshowselectedcomments"
        Me.chkshowselectedcomments.Size = New System.Drawing.Size(409, 46)
        Me.chkshowselectedcomments.TabIndex = 0
        Me.chkshowselectedcomments.TabStop = True
        Me.chkshowselectedcomments.Text = "Show only the comments of the selected cells and keep them visible"
        Me.chkshowselectedcomments.UseVisualStyleBackColor = True
        '
        'tbconvert
        '
        Me.tbconvert.BackColor = System.Drawing.Color.White
        Me.tbconvert.Controls.Add(Me.btnselect2)
        Me.tbconvert.Controls.Add(Me.txtRange2)
        Me.tbconvert.Controls.Add(Me.btnselect1)
        Me.tbconvert.Controls.Add(Me.txtRange1)
        Me.tbconvert.Controls.Add(Me.chkbackupsheet1)
        Me.tbconvert.Controls.Add(Me.btnok1)
        Me.tbconvert.Controls.Add(Me.chkresizeandpositioncomments)
        Me.tbconvert.Controls.Add(Me.chkallsheetslistcomments)
        Me.tbconvert.Controls.Add(Me.chkdeleteselectedcomments)
        Me.tbconvert.Controls.Add(Me.chkconvertselectedcommentstocells)
        Me.tbconvert.Controls.Add(Me.chkconvertcelltocomments)
        Me.tbconvert.Location = New System.Drawing.Point(4, 29)
        Me.tbconvert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbconvert.Name = "tbconvert"
        Me.tbconvert.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbconvert.Size = New System.Drawing.Size(459, 467)
        Me.tbconvert.TabIndex = 1
        Me.tbconvert.Text = "Convert/Modify"
        '
        'btnselect2
        '
        Me.btnselect2.BackColor = System.Drawing.Color.White
        Me.btnselect2.BackgroundImage = CType(resources.GetObject("btnselect2.BackgroundImage"), System.Drawing.Image)
        Me.btnselect2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect2.FlatAppearance.BorderSize = 0
        Me.btnselect2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect2.Location = New System.Drawing.Point(206, 152)
        Me.btnselect2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect2.Name = "btnselect2"
        Me.btnselect2.Size = New System.Drawing.Size(30, 22)
        Me.btnselect2.TabIndex = 11
        Me.btnselect2.UseVisualStyleBackColor = False
        '
        'txtRange2
        '
        Me.txtRange2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRange2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRange2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRange2.Location = New System.Drawing.Point(46, 151)
        Me.txtRange2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRange2.Name = "txtRange2"
        Me.txtRange2.Size = New System.Drawing.Size(189, 24)
        Me.txtRange2.TabIndex = 10
        '
        'btnselect1
        '
        Me.btnselect1.BackColor = System.Drawing.Color.White
        Me.btnselect1.BackgroundImage = CType(resources.GetObject("btnselect1.BackgroundImage"), System.Drawing.Image)
        Me.btnselect1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect1.FlatAppearance.BorderSize = 0
        Me.btnselect1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect1.Location = New System.Drawing.Point(206, 66)
        Me.btnselect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect1.Name = "btnselect1"
        Me.btnselect1.Size = New System.Drawing.Size(30, 22)
        Me.btnselect1.TabIndex = 8
        Me.btnselect1.UseVisualStyleBackColor = False
        '
        'txtRange1
        '
        Me.txtRange1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRange1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRange1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRange1.Location = New System.Drawing.Point(46, 65)
        Me.txtRange1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRange1.Name = "txtRange1"
        Me.txtRange1.Size = New System.Drawing.Size(189, 24)
        Me.txtRange1.TabIndex = 7
        '
        'chkbackupsheet1
        '
        Me.chkbackupsheet1.AutoSize = True
        Me.chkbackupsheet1.Location = New System.Drawing.Point(152, 364)
        Me.chkbackupsheet1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet1.Name = "chkbackupsheet1"
        Me.chkbackupsheet1.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet1.TabIndex = 15
        Me.chkbackupsheet1.Text = "Backup sheet"
        Me.chkbackupsheet1.UseVisualStyleBackColor = True
        '
        'btnok1
        '
        Me.btnok1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok1.ForeColor = System.Drawing.Color.White
        Me.btnok1.Location = New System.Drawing.Point(147, 314)
        Me.btnok1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok1.Name = "btnok1"
        Me.btnok1.Size = New System.Drawing.Size(152, 43)
        Me.btnok1.TabIndex = 16
        Me.btnok1.Text = "Apply"
        Me.btnok1.UseVisualStyleBackColor = False
        '
        'chkresizeandpositioncomments
        '
        Me.chkresizeandpositioncomments.Location = New System.Drawing.Point(24, 251)
        Me.chkresizeandpositioncomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkresizeandpositioncomments.Name = "chkresizeandpositioncomments"
        Me.chkresizeandpositioncomments.Size = New System.Drawing.Size(425, 37)
        Me.chkresizeandpositioncomments.TabIndex = 14
        Me.chkresizeandpositioncomments.Text = "Resize and position all comments"
        Me.chkresizeandpositioncomments.UseVisualStyleBackColor = True
        '
        'chkallsheetslistcomments
        '
        Me.chkallsheetslistcomments.Location = New System.Drawing.Point(24, 218)
        Me.chkallsheetslistcomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkallsheetslistcomments.Name = "chkallsheetslistcomments"
        Me.chkallsheetslistcomments.Size = New System.Drawing.Size(425, 37)
        Me.chkallsheetslistcomments.TabIndex = 13
        Me.chkallsheetslistcomments.Text = "List comments on all sheets in one sheet"
        Me.chkallsheetslistcomments.UseVisualStyleBackColor = True
        '
        'chkdeleteselectedcomments
        '
        Me.chkdeleteselectedcomments.Location = New System.Drawing.Point(24, 182)
        Me.chkdeleteselectedcomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkdeleteselectedcomments.Name = "chkdeleteselectedcomments"
        Me.chkdeleteselectedcomments.Size = New System.Drawing.Size(425, 37)
        Me.chkdeleteselectedcomments.TabIndex = 12
        Me.chkdeleteselectedcomments.Text = "Delete selected comments"
        Me.chkdeleteselectedcomments.UseVisualStyleBackColor = True
        '
        'chkconvertselectedcommentstocells
        '
        Me.chkconvertselectedcommentstocells.Location = New System.Drawing.Point(24, 95)
        Me.chkconvertselectedcommentstocells.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkconvertselectedcommentstocells.Name = "chkconvertselectedcommentstocells"
        Me.chkconvertselectedcommentstocells.Size = New System.Drawing.Size(425, 54)
        Me.chkconvertselectedcommentstocells.TabIndex = 9
        Me.chkconvertselectedcommentstocells.Text = "Convert selected comments into cells entries, insert into:"
        Me.chkconvertselectedcommentstocells.UseVisualStyleBackColor = True
        '
        'chkconvertcelltocomments
        '
        Me.chkconvertcelltocomments.Checked = True
        Me.chkconvertcelltocomments.Location = New System.Drawing.Point(24, 16)
        Me.chkconvertcelltocomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkconvertcelltocomments.Name = "chkconvertcelltocomments"
        Me.chkconvertcelltocomments.Size = New System.Drawing.Size(425, 46)
        Me.chkconvertcelltocomments.TabIndex = 6
        Me.chkconvertcelltocomments.TabStop = True
        Me.chkconvertcelltocomments.Text = "Convert selected cells entries into comments, insert into:"
        Me.chkconvertcelltocomments.UseVisualStyleBackColor = True
        '
        'tbsearchreplace
        '
        Me.tbsearchreplace.Controls.Add(Me.chkbackupsheet2)
        Me.tbsearchreplace.Controls.Add(Me.Label99)
        Me.tbsearchreplace.Controls.Add(Me.txtnewvalue)
        Me.tbsearchreplace.Controls.Add(Me.Label2)
        Me.tbsearchreplace.Controls.Add(Me.txtoldvalue)
        Me.tbsearchreplace.Controls.Add(Me.btnok2)
        Me.tbsearchreplace.Location = New System.Drawing.Point(4, 29)
        Me.tbsearchreplace.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbsearchreplace.Name = "tbsearchreplace"
        Me.tbsearchreplace.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbsearchreplace.Size = New System.Drawing.Size(459, 467)
        Me.tbsearchreplace.TabIndex = 2
        Me.tbsearchreplace.Text = "Replace"
        Me.tbsearchreplace.UseVisualStyleBackColor = True
        '
        'chkbackupsheet2
        '
        Me.chkbackupsheet2.AutoSize = True
        Me.chkbackupsheet2.Location = New System.Drawing.Point(152, 364)
        Me.chkbackupsheet2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet2.Name = "chkbackupsheet2"
        Me.chkbackupsheet2.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet2.TabIndex = 19
        Me.chkbackupsheet2.Text = "Backup sheet"
        Me.chkbackupsheet2.UseVisualStyleBackColor = True
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(7, 87)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(94, 20)
        Me.Label99.TabIndex = 42
        Me.Label99.Text = "New Value:"
        '
        'txtnewvalue
        '
        Me.txtnewvalue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtnewvalue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnewvalue.Location = New System.Drawing.Point(139, 84)
        Me.txtnewvalue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtnewvalue.Name = "txtnewvalue"
        Me.txtnewvalue.Size = New System.Drawing.Size(298, 27)
        Me.txtnewvalue.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 20)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Old Value:"
        '
        'txtoldvalue
        '
        Me.txtoldvalue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtoldvalue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtoldvalue.Location = New System.Drawing.Point(139, 38)
        Me.txtoldvalue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtoldvalue.Name = "txtoldvalue"
        Me.txtoldvalue.Size = New System.Drawing.Size(298, 27)
        Me.txtoldvalue.TabIndex = 17
        '
        'btnok2
        '
        Me.btnok2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok2.ForeColor = System.Drawing.Color.White
        Me.btnok2.Location = New System.Drawing.Point(147, 314)
        Me.btnok2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok2.Name = "btnok2"
        Me.btnok2.Size = New System.Drawing.Size(152, 43)
        Me.btnok2.TabIndex = 20
        Me.btnok2.Text = "Apply"
        Me.btnok2.UseVisualStyleBackColor = False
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
        Me.btnslide.TabIndex = 55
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
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Olive
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(492, 59)
        Me.Label5.TabIndex = 61
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Visible = False
        '
        'UCcomments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.tbcomments)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCcomments"
        Me.Size = New System.Drawing.Size(492, 600)
        Me.tbcomments.ResumeLayout(False)
        Me.txshoworhide.ResumeLayout(False)
        Me.txshoworhide.PerformLayout()
        Me.tbconvert.ResumeLayout(False)
        Me.tbconvert.PerformLayout()
        Me.tbsearchreplace.ResumeLayout(False)
        Me.tbsearchreplace.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label3 As Label
    Friend WithEvents tbcomments As TabControl
    Friend WithEvents txshoworhide As TabPage
    Friend WithEvents chkselectedhidecomments As RadioButton
    Friend WithEvents chksheetshowcomments As RadioButton
    Friend WithEvents chkshowselectedindicators As RadioButton
    Friend WithEvents chkshowselectedcomments As RadioButton
    Friend WithEvents tbconvert As TabPage
    Friend WithEvents chkresizeandpositioncomments As RadioButton
    Friend WithEvents chkallsheetslistcomments As RadioButton
    Friend WithEvents chkdeleteselectedcomments As RadioButton
    Friend WithEvents chkconvertselectedcommentstocells As RadioButton
    Friend WithEvents chkconvertcelltocomments As RadioButton
    Friend WithEvents btnok As Button
    Friend WithEvents btnok1 As Button
    Friend WithEvents tbsearchreplace As TabPage
    Friend WithEvents btnok2 As Button
    Friend WithEvents Label99 As Label
    Friend WithEvents txtnewvalue As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtoldvalue As TextBox
    Friend WithEvents chkbackupsheet As CheckBox
    Friend WithEvents chkbackupsheet1 As CheckBox
    Friend WithEvents chkbackupsheet2 As CheckBox
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents btnselect1 As Button
    Friend WithEvents txtRange1 As TextBox
    Friend WithEvents btnselect2 As Button
    Friend WithEvents txtRange2 As TextBox
    Friend WithEvents chkhideallindicators As RadioButton
End Class
