Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Mail
Imports System.ComponentModel

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Dim cld As New UCcalendar
    Dim wnd As New frmprograsbar

    ''' <summary>
    ''' A VB bound of 10 gives 11 elements, indexes 0 to 10.
    ''' </summary>
    Dim split_buffer1(10) As String
    Dim VersionNo = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version

    Dim wClient As New WebClient()

    Dim pbLastPct As Integer = 0

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New runs the parameterless constructor first, so InitializeComponent has run
        ' before the container gets this instance.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, managed components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally runs the base Dispose even when disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
