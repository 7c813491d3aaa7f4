' Ribbon setup: the parameterless constructor builds the base ribbon from the add-in's ribbon
' factory and then initializes the designer components, while the container overload runs that
' first and then registers the ribbon with the container.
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
    ''' Holds the running assembly's version, read once for each ribbon instance.
    ''' </summary>
    Dim VersionNo = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version



    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Chains to the parameterless constructor so the ribbon and its components exist before it
        ' joins the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base ribbon needs the factory from Globals.
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub


End Class
