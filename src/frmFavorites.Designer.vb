<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFavorites
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFavorites))
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.ttabs = New System.Windows.Forms.TabPage()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.rbright = New System.Windows.Forms.RadioButton()
        Me.rbleft = New System.Windows.Forms.RadioButton()
        Me.TabControl1.SuspendLayout()
        Me.ttabs.SuspendLayout()
        Me.SuspendLayout()
        '
        'btncancel
        '
        Me.btncancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btncancel.Location = New System.Drawing.Point(258, 413)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(87, 28)
        Me.btncancel.TabIndex = 2
        Me.btncancel.Text = "Cancel"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btnok.Location = New System.Drawing.Point(127, 413)
        Me.btnok.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(87, 28)
        Me.btnok.TabIndex = 1
        Me.btnok.Text = "Ok"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.ttabs)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.TabControl1.Location = New System.Drawing.Point(12, 13)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(462, 393)
        Me.TabControl1.TabIndex = 26
        '
        'ttabs
        '
        Me.ttabs.Controls.Add(Me.TreeView1)
        Me.ttabs.Location = New System.Drawing.Point(4, 29)
        Me.ttabs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ttabs.Name = "ttabs"
        Me.ttabs.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ttabs.Size = New System.Drawing.Size(454, 360)
        Me.ttabs.TabIndex = 0
        Me.ttabs.Text = "Add/Remove Dose Features From Favorites"
        Me.ttabs.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(7, 7)
        Me.TreeView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(438, 345)
        Me.TreeView1.TabIndex = 0
        '
        'rbright
        '
        Me.rbright.Checked = True
        Me.rbright.Location = New System.Drawing.Point(23, 41)
        Me.rbright.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbright.Name = "rbright"
        Me.rbright.Size = New System.Drawing.Size(159, 21)
        Me.rbright.TabIndex = 2
        Me.rbright.TabStop = True
        Me.rbright.Text = "Right"
        Me.rbright.UseVisualStyleBackColor = True
        '
        'rbleft
        '
        Me.rbleft.Location = New System.Drawing.Point(23, 69)
        Me.rbleft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rbleft.Name = "rbleft"
        Me.rbleft.Size = New System.Drawing.Size(159, 21)
        Me.rbleft.TabIndex = 3
        Me.rbleft.Text = "Left"
        Me.rbleft.UseVisualStyleBackColor = True
        '
        'frmFavorites
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(485, 453)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFavorites"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "My Favorites Dose Features"
        Me.TabControl1.ResumeLayout(False)
        Me.ttabs.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ttabs As System.Windows.Forms.TabPage
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents rbright As System.Windows.Forms.RadioButton
    Friend WithEvents rbleft As System.Windows.Forms.RadioButton
End Class
