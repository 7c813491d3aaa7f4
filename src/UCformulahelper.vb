' Declares the controls and per-instance state of a Windows Forms user control, and releases its
' component container when the control is disposed. The controls are Friend WithEvents fields, so
' Handles clauses elsewhere in the partial class can attach to their events. The constructor calls
' InitializeComponent before anything else runs.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UCformulahelper
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtsearch As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblarg1 As Label
    Friend WithEvents txtarg1 As TextBox
    Friend WithEvents lblarg3 As Label
    Friend WithEvents txtarg3 As TextBox
    Friend WithEvents lblarg2 As Label
    Friend WithEvents txtarg2 As TextBox
    Friend WithEvents lblarg4 As Label
    Friend WithEvents txtarg4 As TextBox
    Friend WithEvents btnselect1 As Button
    Friend WithEvents btnselect4 As Button
    Friend WithEvents btnselect3 As Button
    Friend WithEvents btnselect2 As Button
    Friend WithEvents lblcountformulas As Label
    Friend WithEvents chkfixed1 As CheckBox
    Friend WithEvents chkfixed4 As CheckBox
    Friend WithEvents chkfixed3 As CheckBox
    Friend WithEvents chkfixed2 As CheckBox
    Friend WithEvents lblexample As Label
    Friend WithEvents btnslide As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RememberMySettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnselect5 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents txtFormulaCell As TextBox

    '-------1st page (Selection of the formula)---------------
    Dim items() As String
    Dim press1 As Integer
    Dim press2 As Integer
    Dim press3 As Integer
    Dim press4 As Integer
    Dim msg As String
    '----fixed rows------------------
    Dim buf_row_fixed1 As Boolean
    Dim buf_row_fixed2 As Boolean
    Dim buf_row_fixed3 As Boolean
    Dim buf_row_fixed4 As Boolean

    ''' <summary>
    ''' Shared, so one value is seen by every instance of the control; an assignment from any
    ''' instance replaces what another stored.
    ''' </summary>
    Public Shared f As UCformulahelper
    Public Ws1 As String
    Public Ws2 As String
    Public Wb1 As String
    Public Wb2 As String
    Public WbCurrentName As String
    Public WsCurrentName As String

    Public Ws3 As String
    Public Wb3 As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' The container is disposed only on explicit disposal (disposing is True) and only
            ' when it exists; on the finalizer path (disposing is False) these managed objects are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Always called last, with the same flag, so the base UserControl releases its own
            ' handle and resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
