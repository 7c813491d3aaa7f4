<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCrandomgenerator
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCrandomgenerator))
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnok2 = New System.Windows.Forms.Button()
        Me.tbdate = New System.Windows.Forms.TabPage()
        Me.chkbackupsheet2 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkunique1 = New System.Windows.Forms.CheckBox()
        Me.dpto = New System.Windows.Forms.DateTimePicker()
        Me.dpfrom = New System.Windows.Forms.DateTimePicker()
        Me.btnok1 = New System.Windows.Forms.Button()
        Me.tbstring = New System.Windows.Forms.TabPage()
        Me.chkbackupsheet1 = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.UDstringlength = New System.Windows.Forms.NumericUpDown()
        Me.chkspace = New System.Windows.Forms.CheckBox()
        Me.chksymbols = New System.Windows.Forms.CheckBox()
        Me.chkazlower = New System.Windows.Forms.CheckBox()
        Me.chk09 = New System.Windows.Forms.CheckBox()
        Me.chkAZupper = New System.Windows.Forms.CheckBox()
        Me.rbreal = New System.Windows.Forms.RadioButton()
        Me.btnok = New System.Windows.Forms.Button()
        Me.tbnumbers = New System.Windows.Forms.TabPage()
        Me.chkbackupsheet = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkunique = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UDrealto = New System.Windows.Forms.NumericUpDown()
        Me.UDrealfrom = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UDintegerto = New System.Windows.Forms.NumericUpDown()
        Me.UDintegerfrom = New System.Windows.Forms.NumericUpDown()
        Me.rbinteger = New System.Windows.Forms.RadioButton()
        Me.tbcomments = New System.Windows.Forms.TabControl()
        Me.tbboolean = New System.Windows.Forms.TabPage()
        Me.chkbackupsheet3 = New System.Windows.Forms.CheckBox()
        Me.cboolean = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnok3 = New System.Windows.Forms.Button()
        Me.tbcustomlist = New System.Windows.Forms.TabPage()
        Me.chkbackupsheet4 = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkunique2 = New System.Windows.Forms.CheckBox()
        Me.btndeletelist = New System.Windows.Forms.Button()
        Me.btninsertlist = New System.Windows.Forms.Button()
        Me.btnok4 = New System.Windows.Forms.Button()
        Me.lcustom = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnslide = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RememberMySettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbdate.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tbstring.SuspendLayout()
        CType(Me.UDstringlength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbnumbers.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UDrealto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UDrealfrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UDintegerto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UDintegerfrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbcomments.SuspendLayout()
        Me.tbboolean.SuspendLayout()
        Me.tbcustomlist.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(22, 81)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(33, 20)
        Me.Label19.TabIndex = 42
        Me.Label19.Text = "To:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 20)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "From:"
        '
        'btnok2
        '
        Me.btnok2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok2.ForeColor = System.Drawing.Color.White
        Me.btnok2.Location = New System.Drawing.Point(131, 260)
        Me.btnok2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok2.Name = "btnok2"
        Me.btnok2.Size = New System.Drawing.Size(152, 43)
        Me.btnok2.TabIndex = 3
        Me.btnok2.Text = "Generate"
        Me.btnok2.UseVisualStyleBackColor = False
        '
        'tbdate
        '
        Me.tbdate.Controls.Add(Me.chkbackupsheet2)
        Me.tbdate.Controls.Add(Me.GroupBox2)
        Me.tbdate.Controls.Add(Me.dpto)
        Me.tbdate.Controls.Add(Me.dpfrom)
        Me.tbdate.Controls.Add(Me.Label19)
        Me.tbdate.Controls.Add(Me.Label2)
        Me.tbdate.Controls.Add(Me.btnok2)
        Me.tbdate.Location = New System.Drawing.Point(4, 29)
        Me.tbdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbdate.Name = "tbdate"
        Me.tbdate.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbdate.Size = New System.Drawing.Size(427, 350)
        Me.tbdate.TabIndex = 2
        Me.tbdate.Text = "Date"
        Me.tbdate.UseVisualStyleBackColor = True
        '
        'chkbackupsheet2
        '
        Me.chkbackupsheet2.AutoSize = True
        Me.chkbackupsheet2.Location = New System.Drawing.Point(137, 310)
        Me.chkbackupsheet2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet2.Name = "chkbackupsheet2"
        Me.chkbackupsheet2.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet2.TabIndex = 4
        Me.chkbackupsheet2.Text = "Backup sheet"
        Me.chkbackupsheet2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkunique1)
        Me.GroupBox2.Location = New System.Drawing.Point(38, 137)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(321, 53)
        Me.GroupBox2.TabIndex = 45
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Options"
        '
        'chkunique1
        '
        Me.chkunique1.AutoSize = True
        Me.chkunique1.Location = New System.Drawing.Point(17, 25)
        Me.chkunique1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkunique1.Name = "chkunique1"
        Me.chkunique1.Size = New System.Drawing.Size(136, 24)
        Me.chkunique1.TabIndex = 2
        Me.chkunique1.Text = "Unique values"
        Me.chkunique1.UseVisualStyleBackColor = True
        '
        'dpto
        '
        Me.dpto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpto.Location = New System.Drawing.Point(104, 76)
        Me.dpto.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dpto.Name = "dpto"
        Me.dpto.Size = New System.Drawing.Size(156, 27)
        Me.dpto.TabIndex = 1
        '
        'dpfrom
        '
        Me.dpfrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpfrom.Location = New System.Drawing.Point(104, 31)
        Me.dpfrom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dpfrom.Name = "dpfrom"
        Me.dpfrom.Size = New System.Drawing.Size(156, 27)
        Me.dpfrom.TabIndex = 0
        '
        'btnok1
        '
        Me.btnok1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok1.ForeColor = System.Drawing.Color.White
        Me.btnok1.Location = New System.Drawing.Point(131, 260)
        Me.btnok1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok1.Name = "btnok1"
        Me.btnok1.Size = New System.Drawing.Size(152, 43)
        Me.btnok1.TabIndex = 6
        Me.btnok1.Text = "Generate"
        Me.btnok1.UseVisualStyleBackColor = False
        '
        'tbstring
        '
        Me.tbstring.BackColor = System.Drawing.Color.White
        Me.tbstring.Controls.Add(Me.chkbackupsheet1)
        Me.tbstring.Controls.Add(Me.Label8)
        Me.tbstring.Controls.Add(Me.UDstringlength)
        Me.tbstring.Controls.Add(Me.chkspace)
        Me.tbstring.Controls.Add(Me.chksymbols)
        Me.tbstring.Controls.Add(Me.chkazlower)
        Me.tbstring.Controls.Add(Me.chk09)
        Me.tbstring.Controls.Add(Me.chkAZupper)
        Me.tbstring.Controls.Add(Me.btnok1)
        Me.tbstring.Location = New System.Drawing.Point(4, 29)
        Me.tbstring.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbstring.Name = "tbstring"
        Me.tbstring.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbstring.Size = New System.Drawing.Size(427, 350)
        Me.tbstring.TabIndex = 1
        Me.tbstring.Text = "String"
        '
        'chkbackupsheet1
        '
        Me.chkbackupsheet1.AutoSize = True
        Me.chkbackupsheet1.Location = New System.Drawing.Point(137, 310)
        Me.chkbackupsheet1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet1.Name = "chkbackupsheet1"
        Me.chkbackupsheet1.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet1.TabIndex = 7
        Me.chkbackupsheet1.Text = "Backup sheet"
        Me.chkbackupsheet1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 20)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "String length"
        '
        'UDstringlength
        '
        Me.UDstringlength.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDstringlength.Location = New System.Drawing.Point(186, 126)
        Me.UDstringlength.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDstringlength.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.UDstringlength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UDstringlength.Name = "UDstringlength"
        Me.UDstringlength.Size = New System.Drawing.Size(136, 27)
        Me.UDstringlength.TabIndex = 4
        Me.UDstringlength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UDstringlength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkspace
        '
        Me.chkspace.AutoSize = True
        Me.chkspace.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkspace.Location = New System.Drawing.Point(142, 65)
        Me.chkspace.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkspace.Name = "chkspace"
        Me.chkspace.Size = New System.Drawing.Size(78, 24)
        Me.chkspace.TabIndex = 3
        Me.chkspace.Text = "Space"
        Me.chkspace.UseVisualStyleBackColor = True
        '
        'chksymbols
        '
        Me.chksymbols.AutoSize = True
        Me.chksymbols.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chksymbols.Location = New System.Drawing.Point(225, 207)
        Me.chksymbols.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chksymbols.Name = "chksymbols"
        Me.chksymbols.Size = New System.Drawing.Size(124, 22)
        Me.chksymbols.TabIndex = 5
        Me.chksymbols.Text = "!@#$%^&*_..."
        Me.chksymbols.UseVisualStyleBackColor = True
        Me.chksymbols.Visible = False
        '
        'chkazlower
        '
        Me.chkazlower.AutoSize = True
        Me.chkazlower.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkazlower.Location = New System.Drawing.Point(17, 65)
        Me.chkazlower.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkazlower.Name = "chkazlower"
        Me.chkazlower.Size = New System.Drawing.Size(65, 24)
        Me.chkazlower.TabIndex = 2
        Me.chkazlower.Text = "a - z"
        Me.chkazlower.UseVisualStyleBackColor = True
        '
        'chk09
        '
        Me.chk09.AutoSize = True
        Me.chk09.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chk09.Location = New System.Drawing.Point(142, 23)
        Me.chk09.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chk09.Name = "chk09"
        Me.chk09.Size = New System.Drawing.Size(65, 24)
        Me.chk09.TabIndex = 1
        Me.chk09.Text = "0 - 9"
        Me.chk09.UseVisualStyleBackColor = True
        '
        'chkAZupper
        '
        Me.chkAZupper.AutoSize = True
        Me.chkAZupper.Checked = True
        Me.chkAZupper.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAZupper.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkAZupper.Location = New System.Drawing.Point(17, 23)
        Me.chkAZupper.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAZupper.Name = "chkAZupper"
        Me.chkAZupper.Size = New System.Drawing.Size(67, 24)
        Me.chkAZupper.TabIndex = 0
        Me.chkAZupper.Text = "A - Z"
        Me.chkAZupper.UseVisualStyleBackColor = True
        '
        'rbreal
        '
        Me.rbreal.Location = New System.Drawing.Point(18, 108)
        Me.rbreal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbreal.Name = "rbreal"
        Me.rbreal.Size = New System.Drawing.Size(185, 39)
        Me.rbreal.TabIndex = 3
        Me.rbreal.Text = "Real"
        Me.rbreal.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok.ForeColor = System.Drawing.Color.White
        Me.btnok.Location = New System.Drawing.Point(131, 262)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(152, 43)
        Me.btnok.TabIndex = 7
        Me.btnok.Text = "Generate"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'tbnumbers
        '
        Me.tbnumbers.BackColor = System.Drawing.Color.White
        Me.tbnumbers.Controls.Add(Me.chkbackupsheet)
        Me.tbnumbers.Controls.Add(Me.GroupBox1)
        Me.tbnumbers.Controls.Add(Me.Label6)
        Me.tbnumbers.Controls.Add(Me.Label7)
        Me.tbnumbers.Controls.Add(Me.UDrealto)
        Me.tbnumbers.Controls.Add(Me.UDrealfrom)
        Me.tbnumbers.Controls.Add(Me.Label5)
        Me.tbnumbers.Controls.Add(Me.Label4)
        Me.tbnumbers.Controls.Add(Me.UDintegerto)
        Me.tbnumbers.Controls.Add(Me.UDintegerfrom)
        Me.tbnumbers.Controls.Add(Me.btnok)
        Me.tbnumbers.Controls.Add(Me.rbreal)
        Me.tbnumbers.Controls.Add(Me.rbinteger)
        Me.tbnumbers.Location = New System.Drawing.Point(4, 29)
        Me.tbnumbers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbnumbers.Name = "tbnumbers"
        Me.tbnumbers.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbnumbers.Size = New System.Drawing.Size(427, 350)
        Me.tbnumbers.TabIndex = 0
        Me.tbnumbers.Text = "Numbers"
        '
        'chkbackupsheet
        '
        Me.chkbackupsheet.AutoSize = True
        Me.chkbackupsheet.Location = New System.Drawing.Point(137, 312)
        Me.chkbackupsheet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet.Name = "chkbackupsheet"
        Me.chkbackupsheet.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet.TabIndex = 8
        Me.chkbackupsheet.Text = "Backup sheet"
        Me.chkbackupsheet.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkunique)
        Me.GroupBox1.Location = New System.Drawing.Point(35, 199)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(321, 53)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'chkunique
        '
        Me.chkunique.AutoSize = True
        Me.chkunique.Location = New System.Drawing.Point(17, 22)
        Me.chkunique.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkunique.Name = "chkunique"
        Me.chkunique.Size = New System.Drawing.Size(136, 24)
        Me.chkunique.TabIndex = 6
        Me.chkunique.Text = "Unique values"
        Me.chkunique.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(238, 154)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 20)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "To"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 154)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 20)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "From"
        '
        'UDrealto
        '
        Me.UDrealto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDrealto.DecimalPlaces = 2
        Me.UDrealto.Enabled = False
        Me.UDrealto.Location = New System.Drawing.Point(285, 152)
        Me.UDrealto.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDrealto.Maximum = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.UDrealto.Name = "UDrealto"
        Me.UDrealto.Size = New System.Drawing.Size(110, 27)
        Me.UDrealto.TabIndex = 5
        Me.UDrealto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UDrealfrom
        '
        Me.UDrealfrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDrealfrom.DecimalPlaces = 2
        Me.UDrealfrom.Enabled = False
        Me.UDrealfrom.Location = New System.Drawing.Point(117, 152)
        Me.UDrealfrom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDrealfrom.Name = "UDrealfrom"
        Me.UDrealfrom.Size = New System.Drawing.Size(109, 27)
        Me.UDrealfrom.TabIndex = 4
        Me.UDrealfrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(238, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "To"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "From"
        '
        'UDintegerto
        '
        Me.UDintegerto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDintegerto.Location = New System.Drawing.Point(285, 68)
        Me.UDintegerto.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDintegerto.Maximum = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.UDintegerto.Name = "UDintegerto"
        Me.UDintegerto.Size = New System.Drawing.Size(110, 27)
        Me.UDintegerto.TabIndex = 2
        Me.UDintegerto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UDintegerto.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UDintegerfrom
        '
        Me.UDintegerfrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.UDintegerfrom.Location = New System.Drawing.Point(117, 68)
        Me.UDintegerfrom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UDintegerfrom.Maximum = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.UDintegerfrom.Minimum = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.UDintegerfrom.Name = "UDintegerfrom"
        Me.UDintegerfrom.Size = New System.Drawing.Size(110, 27)
        Me.UDintegerfrom.TabIndex = 1
        Me.UDintegerfrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rbinteger
        '
        Me.rbinteger.Checked = True
        Me.rbinteger.Location = New System.Drawing.Point(16, 22)
        Me.rbinteger.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbinteger.Name = "rbinteger"
        Me.rbinteger.Size = New System.Drawing.Size(187, 38)
        Me.rbinteger.TabIndex = 0
        Me.rbinteger.TabStop = True
        Me.rbinteger.Text = "Integer"
        Me.rbinteger.UseVisualStyleBackColor = True
        '
        'tbcomments
        '
        Me.tbcomments.Controls.Add(Me.tbnumbers)
        Me.tbcomments.Controls.Add(Me.tbstring)
        Me.tbcomments.Controls.Add(Me.tbdate)
        Me.tbcomments.Controls.Add(Me.tbboolean)
        Me.tbcomments.Controls.Add(Me.tbcustomlist)
        Me.tbcomments.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.tbcomments.Location = New System.Drawing.Point(6, 63)
        Me.tbcomments.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbcomments.Name = "tbcomments"
        Me.tbcomments.SelectedIndex = 0
        Me.tbcomments.Size = New System.Drawing.Size(435, 383)
        Me.tbcomments.TabIndex = 39
        '
        'tbboolean
        '
        Me.tbboolean.Controls.Add(Me.chkbackupsheet3)
        Me.tbboolean.Controls.Add(Me.cboolean)
        Me.tbboolean.Controls.Add(Me.Label9)
        Me.tbboolean.Controls.Add(Me.btnok3)
        Me.tbboolean.Location = New System.Drawing.Point(4, 29)
        Me.tbboolean.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbboolean.Name = "tbboolean"
        Me.tbboolean.Size = New System.Drawing.Size(427, 350)
        Me.tbboolean.TabIndex = 3
        Me.tbboolean.Text = "Boolean"
        Me.tbboolean.UseVisualStyleBackColor = True
        '
        'chkbackupsheet3
        '
        Me.chkbackupsheet3.AutoSize = True
        Me.chkbackupsheet3.Location = New System.Drawing.Point(137, 310)
        Me.chkbackupsheet3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet3.Name = "chkbackupsheet3"
        Me.chkbackupsheet3.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet3.TabIndex = 2
        Me.chkbackupsheet3.Text = "Backup sheet"
        Me.chkbackupsheet3.UseVisualStyleBackColor = True
        '
        'cboolean
        '
        Me.cboolean.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboolean.FormattingEnabled = True
        Me.cboolean.Items.AddRange(New Object() {"TRUE / FALSE", "YES / NO"})
        Me.cboolean.Location = New System.Drawing.Point(99, 31)
        Me.cboolean.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboolean.Name = "cboolean"
        Me.cboolean.Size = New System.Drawing.Size(271, 28)
        Me.cboolean.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(22, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 20)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Value:"
        '
        'btnok3
        '
        Me.btnok3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok3.ForeColor = System.Drawing.Color.White
        Me.btnok3.Location = New System.Drawing.Point(131, 260)
        Me.btnok3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok3.Name = "btnok3"
        Me.btnok3.Size = New System.Drawing.Size(152, 43)
        Me.btnok3.TabIndex = 1
        Me.btnok3.Text = "Generate"
        Me.btnok3.UseVisualStyleBackColor = False
        '
        'tbcustomlist
        '
        Me.tbcustomlist.Controls.Add(Me.chkbackupsheet4)
        Me.tbcustomlist.Controls.Add(Me.GroupBox3)
        Me.tbcustomlist.Controls.Add(Me.btndeletelist)
        Me.tbcustomlist.Controls.Add(Me.btninsertlist)
        Me.tbcustomlist.Controls.Add(Me.btnok4)
        Me.tbcustomlist.Controls.Add(Me.lcustom)
        Me.tbcustomlist.Location = New System.Drawing.Point(4, 29)
        Me.tbcustomlist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbcustomlist.Name = "tbcustomlist"
        Me.tbcustomlist.Size = New System.Drawing.Size(427, 350)
        Me.tbcustomlist.TabIndex = 4
        Me.tbcustomlist.Text = "Custom List"
        Me.tbcustomlist.UseVisualStyleBackColor = True
        '
        'chkbackupsheet4
        '
        Me.chkbackupsheet4.AutoSize = True
        Me.chkbackupsheet4.Location = New System.Drawing.Point(137, 310)
        Me.chkbackupsheet4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkbackupsheet4.Name = "chkbackupsheet4"
        Me.chkbackupsheet4.Size = New System.Drawing.Size(133, 24)
        Me.chkbackupsheet4.TabIndex = 5
        Me.chkbackupsheet4.Text = "Backup sheet"
        Me.chkbackupsheet4.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkunique2)
        Me.GroupBox3.Location = New System.Drawing.Point(38, 197)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(321, 53)
        Me.GroupBox3.TabIndex = 43
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Options"
        '
        'chkunique2
        '
        Me.chkunique2.AutoSize = True
        Me.chkunique2.Location = New System.Drawing.Point(17, 25)
        Me.chkunique2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkunique2.Name = "chkunique2"
        Me.chkunique2.Size = New System.Drawing.Size(136, 24)
        Me.chkunique2.TabIndex = 3
        Me.chkunique2.Text = "Unique values"
        Me.chkunique2.UseVisualStyleBackColor = True
        '
        'btndeletelist
        '
        Me.btndeletelist.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btndeletelist.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btndeletelist.ForeColor = System.Drawing.Color.White
        Me.btndeletelist.Location = New System.Drawing.Point(169, 12)
        Me.btndeletelist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btndeletelist.Name = "btndeletelist"
        Me.btndeletelist.Size = New System.Drawing.Size(146, 37)
        Me.btndeletelist.TabIndex = 1
        Me.btndeletelist.Text = "Delete"
        Me.btndeletelist.UseVisualStyleBackColor = False
        '
        'btninsertlist
        '
        Me.btninsertlist.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btninsertlist.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btninsertlist.ForeColor = System.Drawing.Color.White
        Me.btninsertlist.Location = New System.Drawing.Point(16, 12)
        Me.btninsertlist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btninsertlist.Name = "btninsertlist"
        Me.btninsertlist.Size = New System.Drawing.Size(146, 37)
        Me.btninsertlist.TabIndex = 0
        Me.btninsertlist.Text = "Insert List"
        Me.btninsertlist.UseVisualStyleBackColor = False
        '
        'btnok4
        '
        Me.btnok4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!)
        Me.btnok4.ForeColor = System.Drawing.Color.White
        Me.btnok4.Location = New System.Drawing.Point(131, 260)
        Me.btnok4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok4.Name = "btnok4"
        Me.btnok4.Size = New System.Drawing.Size(152, 43)
        Me.btnok4.TabIndex = 4
        Me.btnok4.Text = "Generate"
        Me.btnok4.UseVisualStyleBackColor = False
        '
        'lcustom
        '
        Me.lcustom.FormattingEnabled = True
        Me.lcustom.ItemHeight = 20
        Me.lcustom.Location = New System.Drawing.Point(16, 57)
        Me.lcustom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcustom.Name = "lcustom"
        Me.lcustom.Size = New System.Drawing.Size(362, 124)
        Me.lcustom.TabIndex = 2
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
        Me.Label3.Size = New System.Drawing.Size(459, 59)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Random Generator"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Olive
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(459, 59)
        Me.Label1.TabIndex = 62
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'UCrandomgenerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnslide)
        Me.Controls.Add(Me.tbcomments)
        Me.Controls.Add(Me.Label3)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "UCrandomgenerator"
        Me.Size = New System.Drawing.Size(459, 478)
        Me.tbdate.ResumeLayout(False)
        Me.tbdate.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tbstring.ResumeLayout(False)
        Me.tbstring.PerformLayout()
        CType(Me.UDstringlength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbnumbers.ResumeLayout(False)
        Me.tbnumbers.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.UDrealto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UDrealfrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UDintegerto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UDintegerfrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbcomments.ResumeLayout(False)
        Me.tbboolean.ResumeLayout(False)
        Me.tbboolean.PerformLayout()
        Me.tbcustomlist.ResumeLayout(False)
        Me.tbcustomlist.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnok2 As System.Windows.Forms.Button
    Friend WithEvents tbdate As System.Windows.Forms.TabPage
    Friend WithEvents btnok1 As System.Windows.Forms.Button
    Friend WithEvents tbstring As System.Windows.Forms.TabPage
    Friend WithEvents rbreal As System.Windows.Forms.RadioButton
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents tbnumbers As System.Windows.Forms.TabPage
    Friend WithEvents rbinteger As System.Windows.Forms.RadioButton
    Friend WithEvents tbcomments As System.Windows.Forms.TabControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UDrealto As System.Windows.Forms.NumericUpDown
    Friend WithEvents UDrealfrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UDintegerto As System.Windows.Forms.NumericUpDown
    Friend WithEvents UDintegerfrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkunique As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UDstringlength As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkspace As System.Windows.Forms.CheckBox
    Friend WithEvents chksymbols As System.Windows.Forms.CheckBox
    Friend WithEvents chkazlower As System.Windows.Forms.CheckBox
    Friend WithEvents chk09 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAZupper As System.Windows.Forms.CheckBox
    Friend WithEvents dpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents dpfrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkunique1 As System.Windows.Forms.CheckBox
    Friend WithEvents tbboolean As System.Windows.Forms.TabPage
    Friend WithEvents btnok3 As System.Windows.Forms.Button
    Friend WithEvents cboolean As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbcustomlist As System.Windows.Forms.TabPage
    Friend WithEvents btnok4 As System.Windows.Forms.Button
    Friend WithEvents lcustom As System.Windows.Forms.ListBox
    Friend WithEvents btndeletelist As System.Windows.Forms.Button
    Friend WithEvents btninsertlist As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkunique2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkbackupsheet As System.Windows.Forms.CheckBox
    Friend WithEvents chkbackupsheet1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkbackupsheet2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkbackupsheet3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkbackupsheet4 As System.Windows.Forms.CheckBox
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label1 As Label
End Class
