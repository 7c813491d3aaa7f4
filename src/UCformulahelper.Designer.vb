Partial Class UCformulahelper
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCformulahelper))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btngenerate = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtsearch = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkfixed4 = New System.Windows.Forms.CheckBox()
        Me.chkfixed3 = New System.Windows.Forms.CheckBox()
        Me.chkfixed2 = New System.Windows.Forms.CheckBox()
        Me.chkfixed1 = New System.Windows.Forms.CheckBox()
        Me.btnselect4 = New System.Windows.Forms.Button()
        Me.btnselect3 = New System.Windows.Forms.Button()
        Me.btnselect2 = New System.Windows.Forms.Button()
        Me.btnselect1 = New System.Windows.Forms.Button()
        Me.lblarg4 = New System.Windows.Forms.Label()
        Me.txtarg4 = New System.Windows.Forms.TextBox()
        Me.lblarg3 = New System.Windows.Forms.Label()
        Me.txtarg3 = New System.Windows.Forms.TextBox()
        Me.lblarg2 = New System.Windows.Forms.Label()
        Me.txtarg2 = New System.Windows.Forms.TextBox()
        Me.lblarg1 = New System.Windows.Forms.Label()
        Me.txtarg1 = New System.Windows.Forms.TextBox()
        Me.lblcountformulas = New System.Windows.Forms.Label()
        Me.lblexample = New System.Windows.Forms.Label()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnselect5 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFormulaCell = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.Label3.Size = New System.Drawing.Size(523, 59)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Formula Helper"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btngenerate
        '
        Me.btngenerate.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btngenerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btngenerate.ForeColor = System.Drawing.Color.White
        Me.btngenerate.Location = New System.Drawing.Point(178, 555)
        Me.btngenerate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btngenerate.Name = "btngenerate"
        Me.btngenerate.Size = New System.Drawing.Size(152, 43)
        Me.btngenerate.TabIndex = 14
        Me.btngenerate.Text = "Apply"
        Me.btngenerate.UseVisualStyleBackColor = False
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 19
        Me.ListBox1.Items.AddRange(New Object() {"average by month", "average numbers ignore zero", "average top 3 scores", "basic INDEX MATCH approximate", "basic INDEX MATCH exact", "basic Tax Rate calculation with VLOOKUP", "calculate running total", "count cells between dates", "count cells between two numbers", "count cells equal to", "count cells equal to case sensitive", "count cells equal to either x or y", "count cells greater than", "count cells less than", "count cells not equal to", "count cells not equal to x or y", "count cells that are blank", "count cells that are not blank", "count cells that begin with", "count cells that contain certain number of characters", "count cells that contain either x or y", "count cells that contain errors", "count cells that contain negative numbers", "count cells that contain numbers", "count cells that contain odd numbers", "count cells that contain positive numbers", "count cells that contain specific text", "count cells that contain text", "count cells that do not contain", "count cells that do not contain errors", "count cells that end with", "count if two criteria match", "count matches between two columns", "count missing values", "count multiple criteria with NOT logic", "count rows with multiple OR criteria", "count total matches in two ranges", "count unique numeric values in a range", "count unique numeric values with criteria", "count unique text values in a range", "count unique text values with criteria", "count unique values in a range with COUNTIF", "count visible rows in a filtered list", "count visible rows only with criteria", "countif by weekday", "dynamic lookup table with INDIRECT", "exact match lookup with INDEX and MATCH", "exact match lookup with SUMPRODUCT", "find lowest n values", "find missing values", "first match in range with wildcard", "get first match cell contains", "get first non-blank value in a list", "get first text value in a list", "get first text value with HLOOKUP", "get last match", "get last match cell contains", "group numbers into ranges with COUNTIFS", "large with criteria", "larger of two values", "lookup and sum column", "lookup latest price", "lookup lowest value", "match first error", "match next highest value", "maximum value if", "minimum value if", "nth smallest value", "running count of occurrence in list", "small with criteria", "smaller of two values", "subtotal by criteria", "sum by month", "sum by month ignore year", "sum by week", "sum by weekday", "sum by year", "sum if begins with", "sum if between", "sum if cell contains text in another cell", "sum if cells are equal to", "sum if cells are not equal to", "sum if cells contain both x and y", "sum if cells contain either x or y", "sum if cells contain specific text", "sum if date is between", "sum if date is greater than", "sum if ends with", "sum if equal to either x or y", "sum if greater than", "sum if less than", "sum if not blank", "sum if one criteria multiple columns", "sum visible rows in a filtered list", "SUMIFS with multiple criteria and OR logic", "summary count by month with COUNTIFS", "summary count with COUNTIF", "summary count with percentage breakdown", "two-way summary count with COUNTIFS", "weighted average"})
        Me.ListBox1.Location = New System.Drawing.Point(18, 117)
        Me.ListBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(490, 175)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label19.Location = New System.Drawing.Point(18, 91)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 20)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Search"
        '
        'txtsearch
        '
        Me.txtsearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtsearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtsearch.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsearch.Location = New System.Drawing.Point(118, 86)
        Me.txtsearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtsearch.Name = "txtsearch"
        Me.txtsearch.Size = New System.Drawing.Size(390, 27)
        Me.txtsearch.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkfixed4)
        Me.GroupBox1.Controls.Add(Me.chkfixed3)
        Me.GroupBox1.Controls.Add(Me.chkfixed2)
        Me.GroupBox1.Controls.Add(Me.chkfixed1)
        Me.GroupBox1.Controls.Add(Me.btnselect4)
        Me.GroupBox1.Controls.Add(Me.btnselect3)
        Me.GroupBox1.Controls.Add(Me.btnselect2)
        Me.GroupBox1.Controls.Add(Me.btnselect1)
        Me.GroupBox1.Controls.Add(Me.lblarg4)
        Me.GroupBox1.Controls.Add(Me.txtarg4)
        Me.GroupBox1.Controls.Add(Me.lblarg3)
        Me.GroupBox1.Controls.Add(Me.txtarg3)
        Me.GroupBox1.Controls.Add(Me.lblarg2)
        Me.GroupBox1.Controls.Add(Me.txtarg2)
        Me.GroupBox1.Controls.Add(Me.lblarg1)
        Me.GroupBox1.Controls.Add(Me.txtarg1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(18, 307)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(490, 159)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Arguments Input"
        '
        'chkfixed4
        '
        Me.chkfixed4.AutoSize = True
        Me.chkfixed4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkfixed4.ForeColor = System.Drawing.Color.Black
        Me.chkfixed4.Location = New System.Drawing.Point(415, 128)
        Me.chkfixed4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkfixed4.Name = "chkfixed4"
        Me.chkfixed4.Size = New System.Drawing.Size(66, 24)
        Me.chkfixed4.TabIndex = 13
        Me.chkfixed4.Text = "fixed"
        Me.chkfixed4.UseVisualStyleBackColor = True
        '
        'chkfixed3
        '
        Me.chkfixed3.AutoSize = True
        Me.chkfixed3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkfixed3.ForeColor = System.Drawing.Color.Black
        Me.chkfixed3.Location = New System.Drawing.Point(415, 95)
        Me.chkfixed3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkfixed3.Name = "chkfixed3"
        Me.chkfixed3.Size = New System.Drawing.Size(66, 24)
        Me.chkfixed3.TabIndex = 10
        Me.chkfixed3.Text = "fixed"
        Me.chkfixed3.UseVisualStyleBackColor = True
        '
        'chkfixed2
        '
        Me.chkfixed2.AutoSize = True
        Me.chkfixed2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkfixed2.ForeColor = System.Drawing.Color.Black
        Me.chkfixed2.Location = New System.Drawing.Point(415, 62)
        Me.chkfixed2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkfixed2.Name = "chkfixed2"
        Me.chkfixed2.Size = New System.Drawing.Size(66, 24)
        Me.chkfixed2.TabIndex = 7
        Me.chkfixed2.Text = "fixed"
        Me.chkfixed2.UseVisualStyleBackColor = True
        '
        'chkfixed1
        '
        Me.chkfixed1.AutoSize = True
        Me.chkfixed1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkfixed1.ForeColor = System.Drawing.Color.Black
        Me.chkfixed1.Location = New System.Drawing.Point(415, 28)
        Me.chkfixed1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkfixed1.Name = "chkfixed1"
        Me.chkfixed1.Size = New System.Drawing.Size(66, 24)
        Me.chkfixed1.TabIndex = 4
        Me.chkfixed1.Text = "fixed"
        Me.chkfixed1.UseVisualStyleBackColor = True
        '
        'btnselect4
        '
        Me.btnselect4.BackColor = System.Drawing.Color.White
        Me.btnselect4.BackgroundImage = CType(resources.GetObject("btnselect4.BackgroundImage"), System.Drawing.Image)
        Me.btnselect4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect4.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect4.FlatAppearance.BorderSize = 0
        Me.btnselect4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect4.Location = New System.Drawing.Point(377, 127)
        Me.btnselect4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect4.Name = "btnselect4"
        Me.btnselect4.Size = New System.Drawing.Size(30, 22)
        Me.btnselect4.TabIndex = 12
        Me.btnselect4.UseVisualStyleBackColor = False
        '
        'btnselect3
        '
        Me.btnselect3.BackColor = System.Drawing.Color.White
        Me.btnselect3.BackgroundImage = CType(resources.GetObject("btnselect3.BackgroundImage"), System.Drawing.Image)
        Me.btnselect3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect3.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect3.FlatAppearance.BorderSize = 0
        Me.btnselect3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect3.Location = New System.Drawing.Point(377, 94)
        Me.btnselect3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect3.Name = "btnselect3"
        Me.btnselect3.Size = New System.Drawing.Size(30, 22)
        Me.btnselect3.TabIndex = 9
        Me.btnselect3.UseVisualStyleBackColor = False
        '
        'btnselect2
        '
        Me.btnselect2.BackColor = System.Drawing.Color.White
        Me.btnselect2.BackgroundImage = CType(resources.GetObject("btnselect2.BackgroundImage"), System.Drawing.Image)
        Me.btnselect2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect2.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect2.FlatAppearance.BorderSize = 0
        Me.btnselect2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect2.Location = New System.Drawing.Point(377, 60)
        Me.btnselect2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect2.Name = "btnselect2"
        Me.btnselect2.Size = New System.Drawing.Size(30, 22)
        Me.btnselect2.TabIndex = 6
        Me.btnselect2.UseVisualStyleBackColor = False
        '
        'btnselect1
        '
        Me.btnselect1.BackColor = System.Drawing.Color.White
        Me.btnselect1.BackgroundImage = CType(resources.GetObject("btnselect1.BackgroundImage"), System.Drawing.Image)
        Me.btnselect1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect1.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect1.FlatAppearance.BorderSize = 0
        Me.btnselect1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect1.Location = New System.Drawing.Point(377, 27)
        Me.btnselect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect1.Name = "btnselect1"
        Me.btnselect1.Size = New System.Drawing.Size(30, 22)
        Me.btnselect1.TabIndex = 3
        Me.btnselect1.UseVisualStyleBackColor = False
        '
        'lblarg4
        '
        Me.lblarg4.AutoSize = True
        Me.lblarg4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg4.ForeColor = System.Drawing.Color.Black
        Me.lblarg4.Location = New System.Drawing.Point(8, 129)
        Me.lblarg4.Name = "lblarg4"
        Me.lblarg4.Size = New System.Drawing.Size(56, 20)
        Me.lblarg4.TabIndex = 46
        Me.lblarg4.Text = "range:"
        '
        'txtarg4
        '
        Me.txtarg4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtarg4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarg4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarg4.Location = New System.Drawing.Point(197, 126)
        Me.txtarg4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtarg4.Name = "txtarg4"
        Me.txtarg4.Size = New System.Drawing.Size(209, 24)
        Me.txtarg4.TabIndex = 11
        '
        'lblarg3
        '
        Me.lblarg3.AutoSize = True
        Me.lblarg3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg3.ForeColor = System.Drawing.Color.Black
        Me.lblarg3.Location = New System.Drawing.Point(8, 96)
        Me.lblarg3.Name = "lblarg3"
        Me.lblarg3.Size = New System.Drawing.Size(56, 20)
        Me.lblarg3.TabIndex = 44
        Me.lblarg3.Text = "range:"
        '
        'txtarg3
        '
        Me.txtarg3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtarg3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarg3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarg3.Location = New System.Drawing.Point(197, 92)
        Me.txtarg3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtarg3.Name = "txtarg3"
        Me.txtarg3.Size = New System.Drawing.Size(209, 24)
        Me.txtarg3.TabIndex = 8
        '
        'lblarg2
        '
        Me.lblarg2.AutoSize = True
        Me.lblarg2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg2.ForeColor = System.Drawing.Color.Black
        Me.lblarg2.Location = New System.Drawing.Point(8, 63)
        Me.lblarg2.Name = "lblarg2"
        Me.lblarg2.Size = New System.Drawing.Size(56, 20)
        Me.lblarg2.TabIndex = 42
        Me.lblarg2.Text = "range:"
        '
        'txtarg2
        '
        Me.txtarg2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtarg2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarg2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarg2.Location = New System.Drawing.Point(197, 59)
        Me.txtarg2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtarg2.Name = "txtarg2"
        Me.txtarg2.Size = New System.Drawing.Size(209, 24)
        Me.txtarg2.TabIndex = 5
        '
        'lblarg1
        '
        Me.lblarg1.AutoSize = True
        Me.lblarg1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblarg1.ForeColor = System.Drawing.Color.Black
        Me.lblarg1.Location = New System.Drawing.Point(8, 30)
        Me.lblarg1.Name = "lblarg1"
        Me.lblarg1.Size = New System.Drawing.Size(56, 20)
        Me.lblarg1.TabIndex = 40
        Me.lblarg1.Text = "range:"
        '
        'txtarg1
        '
        Me.txtarg1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtarg1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtarg1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtarg1.Location = New System.Drawing.Point(197, 26)
        Me.txtarg1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtarg1.Name = "txtarg1"
        Me.txtarg1.Size = New System.Drawing.Size(209, 24)
        Me.txtarg1.TabIndex = 2
        '
        'lblcountformulas
        '
        Me.lblcountformulas.AutoSize = True
        Me.lblcountformulas.BackColor = System.Drawing.Color.Transparent
        Me.lblcountformulas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcountformulas.ForeColor = System.Drawing.Color.Navy
        Me.lblcountformulas.Location = New System.Drawing.Point(175, 64)
        Me.lblcountformulas.Name = "lblcountformulas"
        Me.lblcountformulas.Size = New System.Drawing.Size(68, 17)
        Me.lblcountformulas.TabIndex = 42
        Me.lblcountformulas.Text = "formulas"
        '
        'lblexample
        '
        Me.lblexample.AutoSize = True
        Me.lblexample.BackColor = System.Drawing.Color.Transparent
        Me.lblexample.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblexample.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.lblexample.ForeColor = System.Drawing.Color.Navy
        Me.lblexample.Location = New System.Drawing.Point(389, 567)
        Me.lblexample.Name = "lblexample"
        Me.lblexample.Size = New System.Drawing.Size(73, 20)
        Me.lblexample.TabIndex = 15
        Me.lblexample.Text = "Example"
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
        Me.btnslide.TabIndex = 57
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
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.btnselect5)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtFormulaCell)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.GroupBox2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox2.Location = New System.Drawing.Point(18, 482)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(490, 70)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Write the formula to"
        '
        'btnselect5
        '
        Me.btnselect5.BackColor = System.Drawing.Color.White
        Me.btnselect5.BackgroundImage = CType(resources.GetObject("btnselect5.BackgroundImage"), System.Drawing.Image)
        Me.btnselect5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnselect5.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnselect5.FlatAppearance.BorderSize = 0
        Me.btnselect5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnselect5.Location = New System.Drawing.Point(377, 27)
        Me.btnselect5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnselect5.Name = "btnselect5"
        Me.btnselect5.Size = New System.Drawing.Size(30, 22)
        Me.btnselect5.TabIndex = 3
        Me.btnselect5.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 20)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "cell:"
        '
        'txtFormulaCell
        '
        Me.txtFormulaCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtFormulaCell.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormulaCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormulaCell.Location = New System.Drawing.Point(197, 26)
        Me.txtFormulaCell.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFormulaCell.Name = "txtFormulaCell"
        Me.txtFormulaCell.Size = New System.Drawing.Size(209, 24)
        Me.txtFormulaCell.TabIndex = 2
        '
        'UCformulahelper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.lblexample)
        Me.Controls.Add(Me.lblcountformulas)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtsearch)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.btngenerate)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCformulahelper"
        Me.Size = New System.Drawing.Size(523, 641)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As Label
    Friend WithEvents btngenerate As Button
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Label19 As Label
End Class
