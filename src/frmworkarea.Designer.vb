<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmworkarea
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
        Me.chkfullscreen = New System.Windows.Forms.CheckBox()
        Me.chkribbon = New System.Windows.Forms.CheckBox()
        Me.chkformulabar = New System.Windows.Forms.CheckBox()
        Me.chkstatusbar = New System.Windows.Forms.CheckBox()
        Me.btnoriginal = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkfullscreen
        '
        Me.chkfullscreen.AutoSize = True
        Me.chkfullscreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkfullscreen.Location = New System.Drawing.Point(16, 14)
        Me.chkfullscreen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkfullscreen.Name = "chkfullscreen"
        Me.chkfullscreen.Size = New System.Drawing.Size(105, 24)
        Me.chkfullscreen.TabIndex = 0
        Me.chkfullscreen.Text = "Full screen"
        Me.chkfullscreen.UseVisualStyleBackColor = True
        '
        'chkribbon
        '
        Me.chkribbon.AutoSize = True
        Me.chkribbon.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkribbon.Location = New System.Drawing.Point(16, 46)
        Me.chkribbon.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkribbon.Name = "chkribbon"
        Me.chkribbon.Size = New System.Drawing.Size(77, 24)
        Me.chkribbon.TabIndex = 1
        Me.chkribbon.Text = "Ribbon"
        Me.chkribbon.UseVisualStyleBackColor = True
        '
        'chkformulabar
        '
        Me.chkformulabar.AutoSize = True
        Me.chkformulabar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkformulabar.Location = New System.Drawing.Point(16, 78)
        Me.chkformulabar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkformulabar.Name = "chkformulabar"
        Me.chkformulabar.Size = New System.Drawing.Size(111, 24)
        Me.chkformulabar.TabIndex = 2
        Me.chkformulabar.Text = "Formula bar"
        Me.chkformulabar.UseVisualStyleBackColor = True
        '
        'chkstatusbar
        '
        Me.chkstatusbar.AutoSize = True
        Me.chkstatusbar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.chkstatusbar.Location = New System.Drawing.Point(16, 110)
        Me.chkstatusbar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkstatusbar.Name = "chkstatusbar"
        Me.chkstatusbar.Size = New System.Drawing.Size(101, 24)
        Me.chkstatusbar.TabIndex = 3
        Me.chkstatusbar.Text = "Status bar"
        Me.chkstatusbar.UseVisualStyleBackColor = True
        '
        'btnoriginal
        '
        Me.btnoriginal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnoriginal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!)
        Me.btnoriginal.ForeColor = System.Drawing.Color.White
        Me.btnoriginal.Location = New System.Drawing.Point(16, 148)
        Me.btnoriginal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnoriginal.Name = "btnoriginal"
        Me.btnoriginal.Size = New System.Drawing.Size(214, 39)
        Me.btnoriginal.TabIndex = 4
        Me.btnoriginal.Text = "Return to original view"
        Me.btnoriginal.UseVisualStyleBackColor = False
        '
        'frmworkarea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(246, 202)
        Me.Controls.Add(Me.btnoriginal)
        Me.Controls.Add(Me.chkstatusbar)
        Me.Controls.Add(Me.chkformulabar)
        Me.Controls.Add(Me.chkribbon)
        Me.Controls.Add(Me.chkfullscreen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmworkarea"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Work Area"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkfullscreen As CheckBox
    Friend WithEvents chkribbon As CheckBox
    Friend WithEvents chkformulabar As CheckBox
    Friend WithEvents chkstatusbar As CheckBox
    Friend WithEvents btnoriginal As Button
End Class
