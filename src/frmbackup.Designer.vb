<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmbackup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmbackup))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ttabs = New System.Windows.Forms.TabPage()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.tpaneposition = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbleft = New System.Windows.Forms.RadioButton()
        Me.rbright = New System.Windows.Forms.RadioButton()
        Me.tFavorites = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkHomeTab = New System.Windows.Forms.CheckBox()
        Me.chkDoseTab = New System.Windows.Forms.CheckBox()
        Me.tReadingLayout = New System.Windows.Forms.TabPage()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.cHighlightCrossFontcolor = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHighlightCrossFontcolor = New System.Windows.Forms.TextBox()
        Me.cHighlightCrossBackcolor = New System.Windows.Forms.ComboBox()
        Me.cHighlightCellFontcolor = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtHighlightCellFontcolor = New System.Windows.Forms.TextBox()
        Me.cHighlightCellBackcolor = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHighlightCellBackcolor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHighlightCrossBackcolor = New System.Windows.Forms.TextBox()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.ttabs.SuspendLayout()
        Me.tpaneposition.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tFavorites.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tReadingLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.ttabs)
        Me.TabControl1.Controls.Add(Me.tpaneposition)
        Me.TabControl1.Controls.Add(Me.tFavorites)
        Me.TabControl1.Controls.Add(Me.tReadingLayout)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(16, 15)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(662, 393)
        Me.TabControl1.TabIndex = 22
        '
        'ttabs
        '
        Me.ttabs.Controls.Add(Me.TreeView1)
        Me.ttabs.Location = New System.Drawing.Point(4, 28)
        Me.ttabs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ttabs.Name = "ttabs"
        Me.ttabs.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ttabs.Size = New System.Drawing.Size(654, 361)
        Me.ttabs.TabIndex = 0
        Me.ttabs.Text = "Show/Hide Tabs"
        Me.ttabs.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(8, 7)
        Me.TreeView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(637, 345)
        Me.TreeView1.TabIndex = 0
        '
        'tpaneposition
        '
        Me.tpaneposition.Controls.Add(Me.GroupBox1)
        Me.tpaneposition.Location = New System.Drawing.Point(4, 28)
        Me.tpaneposition.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tpaneposition.Name = "tpaneposition"
        Me.tpaneposition.Size = New System.Drawing.Size(654, 361)
        Me.tpaneposition.TabIndex = 2
        Me.tpaneposition.Text = "Pane Position"
        Me.tpaneposition.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbleft)
        Me.GroupBox1.Controls.Add(Me.rbright)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(615, 132)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Custom Pane Position"
        '
        'rbleft
        '
        Me.rbleft.Location = New System.Drawing.Point(26, 84)
        Me.rbleft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbleft.Name = "rbleft"
        Me.rbleft.Size = New System.Drawing.Size(182, 35)
        Me.rbleft.TabIndex = 2
        Me.rbleft.Text = "Left"
        Me.rbleft.UseVisualStyleBackColor = True
        '
        'rbright
        '
        Me.rbright.Checked = True
        Me.rbright.Location = New System.Drawing.Point(26, 41)
        Me.rbright.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbright.Name = "rbright"
        Me.rbright.Size = New System.Drawing.Size(182, 35)
        Me.rbright.TabIndex = 1
        Me.rbright.TabStop = True
        Me.rbright.Text = "Right"
        Me.rbright.UseVisualStyleBackColor = True
        '
        'tFavorites
        '
        Me.tFavorites.Controls.Add(Me.GroupBox2)
        Me.tFavorites.Location = New System.Drawing.Point(4, 28)
        Me.tFavorites.Name = "tFavorites"
        Me.tFavorites.Padding = New System.Windows.Forms.Padding(3)
        Me.tFavorites.Size = New System.Drawing.Size(654, 361)
        Me.tFavorites.TabIndex = 3
        Me.tFavorites.Text = "Favorites Button"
        Me.tFavorites.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkHomeTab)
        Me.GroupBox2.Controls.Add(Me.chkDoseTab)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(613, 108)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Show / Hide Favorites Button"
        '
        'chkHomeTab
        '
        Me.chkHomeTab.AutoSize = True
        Me.chkHomeTab.Location = New System.Drawing.Point(26, 69)
        Me.chkHomeTab.Name = "chkHomeTab"
        Me.chkHomeTab.Size = New System.Drawing.Size(172, 23)
        Me.chkHomeTab.TabIndex = 4
        Me.chkHomeTab.Text = "Show in 'Home' Tab"
        Me.chkHomeTab.UseVisualStyleBackColor = True
        '
        'chkDoseTab
        '
        Me.chkDoseTab.AutoSize = True
        Me.chkDoseTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkDoseTab.Location = New System.Drawing.Point(26, 41)
        Me.chkDoseTab.Name = "chkDoseTab"
        Me.chkDoseTab.Size = New System.Drawing.Size(184, 24)
        Me.chkDoseTab.TabIndex = 3
        Me.chkDoseTab.Text = "Show in 'DOSE' Tab"
        Me.chkDoseTab.UseVisualStyleBackColor = True
        '
        'tReadingLayout
        '
        Me.tReadingLayout.Controls.Add(Me.btnReset)
        Me.tReadingLayout.Controls.Add(Me.cHighlightCrossFontcolor)
        Me.tReadingLayout.Controls.Add(Me.Label5)
        Me.tReadingLayout.Controls.Add(Me.txtHighlightCrossFontcolor)
        Me.tReadingLayout.Controls.Add(Me.cHighlightCrossBackcolor)
        Me.tReadingLayout.Controls.Add(Me.cHighlightCellFontcolor)
        Me.tReadingLayout.Controls.Add(Me.Label3)
        Me.tReadingLayout.Controls.Add(Me.txtHighlightCellFontcolor)
        Me.tReadingLayout.Controls.Add(Me.cHighlightCellBackcolor)
        Me.tReadingLayout.Controls.Add(Me.Label2)
        Me.tReadingLayout.Controls.Add(Me.txtHighlightCellBackcolor)
        Me.tReadingLayout.Controls.Add(Me.Label1)
        Me.tReadingLayout.Controls.Add(Me.txtHighlightCrossBackcolor)
        Me.tReadingLayout.Location = New System.Drawing.Point(4, 28)
        Me.tReadingLayout.Name = "tReadingLayout"
        Me.tReadingLayout.Padding = New System.Windows.Forms.Padding(3)
        Me.tReadingLayout.Size = New System.Drawing.Size(654, 361)
        Me.tReadingLayout.TabIndex = 4
        Me.tReadingLayout.Text = "Reading Layout"
        Me.tReadingLayout.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(277, 290)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(99, 28)
        Me.btnReset.TabIndex = 13
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'cHighlightCrossFontcolor
        '
        Me.cHighlightCrossFontcolor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cHighlightCrossFontcolor.FormattingEnabled = True
        Me.cHighlightCrossFontcolor.Items.AddRange(New Object() {"None", "Color"})
        Me.cHighlightCrossFontcolor.Location = New System.Drawing.Point(313, 73)
        Me.cHighlightCrossFontcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cHighlightCrossFontcolor.Name = "cHighlightCrossFontcolor"
        Me.cHighlightCrossFontcolor.Size = New System.Drawing.Size(191, 27)
        Me.cHighlightCrossFontcolor.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(38, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 19)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Highlight Cross Font Color"
        '
        'txtHighlightCrossFontcolor
        '
        Me.txtHighlightCrossFontcolor.BackColor = System.Drawing.Color.Black
        Me.txtHighlightCrossFontcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHighlightCrossFontcolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtHighlightCrossFontcolor.Location = New System.Drawing.Point(512, 74)
        Me.txtHighlightCrossFontcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHighlightCrossFontcolor.Multiline = True
        Me.txtHighlightCrossFontcolor.Name = "txtHighlightCrossFontcolor"
        Me.txtHighlightCrossFontcolor.ReadOnly = True
        Me.txtHighlightCrossFontcolor.Size = New System.Drawing.Size(103, 23)
        Me.txtHighlightCrossFontcolor.TabIndex = 8
        Me.txtHighlightCrossFontcolor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cHighlightCrossBackcolor
        '
        Me.cHighlightCrossBackcolor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cHighlightCrossBackcolor.FormattingEnabled = True
        Me.cHighlightCrossBackcolor.Items.AddRange(New Object() {"None", "Color"})
        Me.cHighlightCrossBackcolor.Location = New System.Drawing.Point(313, 34)
        Me.cHighlightCrossBackcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cHighlightCrossBackcolor.Name = "cHighlightCrossBackcolor"
        Me.cHighlightCrossBackcolor.Size = New System.Drawing.Size(191, 27)
        Me.cHighlightCrossBackcolor.TabIndex = 5
        '
        'cHighlightCellFontcolor
        '
        Me.cHighlightCellFontcolor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cHighlightCellFontcolor.FormattingEnabled = True
        Me.cHighlightCellFontcolor.Items.AddRange(New Object() {"None", "Color"})
        Me.cHighlightCellFontcolor.Location = New System.Drawing.Point(313, 153)
        Me.cHighlightCellFontcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cHighlightCellFontcolor.Name = "cHighlightCellFontcolor"
        Me.cHighlightCellFontcolor.Size = New System.Drawing.Size(191, 27)
        Me.cHighlightCellFontcolor.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(38, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(202, 19)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Highlighted Cell Font Color"
        '
        'txtHighlightCellFontcolor
        '
        Me.txtHighlightCellFontcolor.BackColor = System.Drawing.Color.Red
        Me.txtHighlightCellFontcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHighlightCellFontcolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtHighlightCellFontcolor.Location = New System.Drawing.Point(512, 154)
        Me.txtHighlightCellFontcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHighlightCellFontcolor.Multiline = True
        Me.txtHighlightCellFontcolor.Name = "txtHighlightCellFontcolor"
        Me.txtHighlightCellFontcolor.ReadOnly = True
        Me.txtHighlightCellFontcolor.Size = New System.Drawing.Size(103, 23)
        Me.txtHighlightCellFontcolor.TabIndex = 12
        Me.txtHighlightCellFontcolor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cHighlightCellBackcolor
        '
        Me.cHighlightCellBackcolor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cHighlightCellBackcolor.FormattingEnabled = True
        Me.cHighlightCellBackcolor.Items.AddRange(New Object() {"None", "Color"})
        Me.cHighlightCellBackcolor.Location = New System.Drawing.Point(313, 111)
        Me.cHighlightCellBackcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cHighlightCellBackcolor.Name = "cHighlightCellBackcolor"
        Me.cHighlightCellBackcolor.Size = New System.Drawing.Size(191, 27)
        Me.cHighlightCellBackcolor.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 19)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Highlighted Cell BackColor"
        '
        'txtHighlightCellBackcolor
        '
        Me.txtHighlightCellBackcolor.BackColor = System.Drawing.Color.LightSkyBlue
        Me.txtHighlightCellBackcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHighlightCellBackcolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtHighlightCellBackcolor.Location = New System.Drawing.Point(512, 112)
        Me.txtHighlightCellBackcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHighlightCellBackcolor.Multiline = True
        Me.txtHighlightCellBackcolor.Name = "txtHighlightCellBackcolor"
        Me.txtHighlightCellBackcolor.ReadOnly = True
        Me.txtHighlightCellBackcolor.Size = New System.Drawing.Size(103, 23)
        Me.txtHighlightCellBackcolor.TabIndex = 10
        Me.txtHighlightCellBackcolor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(38, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 19)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Highlight Cross BackColor"
        '
        'txtHighlightCrossBackcolor
        '
        Me.txtHighlightCrossBackcolor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.txtHighlightCrossBackcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHighlightCrossBackcolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtHighlightCrossBackcolor.Location = New System.Drawing.Point(512, 35)
        Me.txtHighlightCrossBackcolor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHighlightCrossBackcolor.Multiline = True
        Me.txtHighlightCrossBackcolor.Name = "txtHighlightCrossBackcolor"
        Me.txtHighlightCrossBackcolor.ReadOnly = True
        Me.txtHighlightCrossBackcolor.Size = New System.Drawing.Size(103, 23)
        Me.txtHighlightCrossBackcolor.TabIndex = 6
        Me.txtHighlightCrossBackcolor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btncancel
        '
        Me.btncancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btncancel.Location = New System.Drawing.Point(361, 415)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(99, 28)
        Me.btncancel.TabIndex = 15
        Me.btncancel.Text = "Cancel"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btnok.Location = New System.Drawing.Point(211, 415)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(99, 28)
        Me.btnok.TabIndex = 14
        Me.btnok.Text = "Ok"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmbackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(691, 453)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmbackup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.ttabs.ResumeLayout(False)
        Me.tpaneposition.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tFavorites.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tReadingLayout.ResumeLayout(False)
        Me.tReadingLayout.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents ttabs As TabPage
    Friend WithEvents tpaneposition As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbleft As RadioButton
    Friend WithEvents rbright As RadioButton
    Friend WithEvents btncancel As Button
    Friend WithEvents btnok As Button
    Friend WithEvents TreeView1 As TreeView
    Friend WithEvents tFavorites As TabPage
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkHomeTab As CheckBox
    Friend WithEvents chkDoseTab As CheckBox
    Friend WithEvents tReadingLayout As TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents txtHighlightCrossBackcolor As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtHighlightCellBackcolor As TextBox
    Friend WithEvents cHighlightCellBackcolor As ComboBox
    Friend WithEvents cHighlightCellFontcolor As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtHighlightCellFontcolor As TextBox
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents cHighlightCrossFontcolor As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtHighlightCrossFontcolor As TextBox
    Friend WithEvents cHighlightCrossBackcolor As ComboBox
    Friend WithEvents btnReset As Button
End Class
