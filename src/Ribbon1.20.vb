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

    Friend WithEvents Group11 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents TDE As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Menu2 As Microsoft.Office.Tools.Ribbon.RibbonMenu

    Public Shared f As Ribbon1
    Dim cld As UCcalendar = New UCcalendar()
    Dim wnd As frmprograsbar = New frmprograsbar()

    Dim rng As Microsoft.Office.Interop.Excel.Range
    Public reg_count_finished As Integer
    Public reg_completed As Integer

    Dim mysqlconnection As MySqlConnection

    Public sql As String
    Public dbcomm As MySqlCommand
    Public dbread As MySqlDataReader

    Dim myRibbon As IRibbonUI

    Dim readValue2 As String
    Dim readValue6 As String

    Dim check_reg_load As Integer

    Dim E_collect As String
    Dim readValue As String
    Dim readValue_d1, readValue_d2 As String

    Dim version As String
    Dim VersionNo As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version

    Dim create_new_user As Boolean

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        Me.New()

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
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
