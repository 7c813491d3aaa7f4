' Stores the running add-in assembly's version in a private field of the Ribbon1 partial class.
Imports Microsoft.Office.Tools.Ribbon
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Net
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Partial Public Class Ribbon1
#Region "Variables"
    ''' <summary>
    ''' Read from the executing assembly's metadata when each Ribbon1 instance is constructed,
    ''' holding Major.Minor.Build.Revision.
    ''' </summary>
    Dim VersionNo As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
#End Region

End Class
