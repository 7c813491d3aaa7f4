<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmregister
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmregister))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtregisterynote = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSN = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnpurchase = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.btnregister = New System.Windows.Forms.Button()
        Me.lnkRecover = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtregisterynote)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtSN)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lnkRecover)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(712, 331)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtregisterynote
        '
        Me.txtregisterynote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtregisterynote.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtregisterynote.Location = New System.Drawing.Point(9, 201)
        Me.txtregisterynote.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtregisterynote.Multiline = True
        Me.txtregisterynote.Name = "txtregisterynote"
        Me.txtregisterynote.Size = New System.Drawing.Size(688, 61)
        Me.txtregisterynote.TabIndex = 19
        Me.txtregisterynote.Text = resources.GetString("txtregisterynote.Text")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(314, 295)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(271, 20)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "https://symetra.com/contact/"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label13.Location = New System.Drawing.Point(134, 295)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(149, 20)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Technical Support:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(314, 266)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(216, 20)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "https://symetra.com/"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label11.Location = New System.Drawing.Point(134, 266)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 20)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Website:"
        '
        'txtSN
        '
        Me.txtSN.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSN.Location = New System.Drawing.Point(184, 91)
        Me.txtSN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSN.Multiline = True
        Me.txtSN.Name = "txtSN"
        Me.txtSN.Size = New System.Drawing.Size(511, 26)
        Me.txtSN.TabIndex = 0
        '
        'lnkRecover
        '
        Me.lnkRecover.AutoSize = True
        Me.lnkRecover.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lnkRecover.LinkColor = System.Drawing.Color.Navy
        Me.lnkRecover.Location = New System.Drawing.Point(184, 125)
        Me.lnkRecover.Name = "lnkRecover"
        Me.lnkRecover.Size = New System.Drawing.Size(346, 19)
        Me.lnkRecover.TabIndex = 20
        Me.lnkRecover.TabStop = True
        Me.lnkRecover.Text = "Lost your activation? Recover it on a previous PC"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label3.Location = New System.Drawing.Point(6, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Serial Number:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(691, 63)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Thank you very much for your trial. If you need to purchase the software, just cl" &
    "ick the ""Purchase"" button; and you can go to our website for more information."
        '
        'btnpurchase
        '
        Me.btnpurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btnpurchase.Location = New System.Drawing.Point(618, 342)
        Me.btnpurchase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnpurchase.Name = "btnpurchase"
        Me.btnpurchase.Size = New System.Drawing.Size(110, 39)
        Me.btnpurchase.TabIndex = 5
        Me.btnpurchase.Text = "Purchase"
        Me.btnpurchase.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btncancel.Location = New System.Drawing.Point(455, 342)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(110, 39)
        Me.btncancel.TabIndex = 4
        Me.btncancel.Text = "Cancel"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnregister
        '
        Me.btnregister.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnregister.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btnregister.Location = New System.Drawing.Point(315, 342)
        Me.btnregister.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnregister.Name = "btnregister"
        Me.btnregister.Size = New System.Drawing.Size(134, 39)
        Me.btnregister.TabIndex = 3
        Me.btnregister.Text = "Register"
        Me.btnregister.UseVisualStyleBackColor = True
        '
        'frmregister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(738, 388)
        Me.Controls.Add(Me.btnregister)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnpurchase)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmregister"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Register Dose for Excel"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSN As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnpurchase As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnregister As System.Windows.Forms.Button
    Friend WithEvents txtregisterynote As System.Windows.Forms.TextBox
    Friend WithEvents lnkRecover As System.Windows.Forms.LinkLabel
End Class
