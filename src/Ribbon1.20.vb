Imports System
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Excel
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Management
Imports Microsoft.Win32

Partial Public Class Ribbon1
    Inherits RibbonBase



    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Chains to the parameterless constructor so the ribbon is built and initialized before it
        ' is registered with a container.
        Me.New()

        ' The container is optional; when given, it later disposes this ribbon along with its
        ' other components.
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit dispose, and only if any were
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so base cleanup happens even if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
