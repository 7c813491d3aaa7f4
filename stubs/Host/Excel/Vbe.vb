' Stand-in for the VBA editor's object model (Microsoft.Vbe.Interop: VBProject, VBComponents, CodeModule) of an in-memory workbook,
' and for Scripting.FileSystemObject (found by CreateObject through its ProgId).
Imports System.Collections
Imports System.Runtime.InteropServices

Namespace Microsoft.Vbe.Interop

    Public Enum vbext_ComponentType
        vbext_ct_StdModule = 1
        vbext_ct_ClassModule = 2
        vbext_ct_MSForm = 3
        vbext_ct_ActiveXDesigner = 11
        vbext_ct_Document = 100
    End Enum

    Public Class VBProject
        Private ReadOnly _wb As Global.Microsoft.Office.Interop.Excel.Workbook
        Friend ReadOnly Modules As New List(Of VBComponent)
        Friend ReadOnly DocModules As New Dictionary(Of String, VBComponent)(StringComparer.OrdinalIgnoreCase)
        Friend Sub New(wb As Global.Microsoft.Office.Interop.Excel.Workbook)
            _wb = wb
        End Sub
        Public Property Name As String = "VBAProject"
        Public ReadOnly Property VBComponents As VBComponents
            Get
                Return New VBComponents(Me)
            End Get
        End Property
        ' ThisWorkbook and one document module per sheet, then the added modules.
        Friend Function All() As List(Of VBComponent)
            Dim names = {"ThisWorkbook"}.Concat(_wb.SheetList.Select(Function(s) "Sheet" & (_wb.SheetList.IndexOf(s) + 1)))
            Dim docs As New List(Of VBComponent)
            For Each n In names
                If Not DocModules.ContainsKey(n) Then DocModules(n) = New VBComponent(n, vbext_ComponentType.vbext_ct_Document)
                docs.Add(DocModules(n))
            Next
            Return docs.Concat(Modules).ToList()
        End Function
    End Class

    Public Class VBComponents
        Implements IEnumerable
        Private ReadOnly _p As VBProject
        Friend Sub New(p As VBProject)
            _p = p
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _p.All().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As VBComponent
            Get
                If TypeOf Index Is String Then Return _p.All().First(Function(c) String.Equals(c.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _p.All()(CInt(Index) - 1)
            End Get
        End Property
        Public Function Add(ComponentType As vbext_ComponentType) As VBComponent
            Dim prefix = If(ComponentType = vbext_ComponentType.vbext_ct_ClassModule, "Class", If(ComponentType = vbext_ComponentType.vbext_ct_MSForm, "UserForm", "Module"))
            Dim n = 1
            Do While _p.All().Any(Function(c) c.Name = prefix & n)
                n += 1
            Loop
            Dim comp As New VBComponent(prefix & n, ComponentType)
            _p.Modules.Add(comp)
            Return comp
        End Function
        ' Document modules (workbook and sheets) cannot be removed, as in the VBA editor.
        Public Sub Remove(VBComponent As VBComponent)
            If VBComponent.Type = vbext_ComponentType.vbext_ct_Document OrElse Not _p.Modules.Remove(VBComponent) Then
                Throw New COMException("Can't remove this component", &H800A9C68)
            End If
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _p.All().GetEnumerator()
        End Function
    End Class

    Public Class VBComponent
        Friend Sub New(name As String, type As vbext_ComponentType)
            Me.Name = name : Me.Type = type
            CodeModule = New CodeModule()
        End Sub
        Public Property Name As String
        Public ReadOnly Property Type As vbext_ComponentType
        Public ReadOnly Property CodeModule As CodeModule
    End Class

    Public Class CodeModule
        Private ReadOnly _lines As New List(Of String)
        Public ReadOnly Property CountOfLines As Integer
            Get
                Return _lines.Count
            End Get
        End Property
        Public Sub DeleteLines(StartLine As Integer, Optional Count As Integer = 1)
            If StartLine < 1 OrElse StartLine - 1 + Count > _lines.Count Then
                If Count = 0 OrElse _lines.Count = 0 Then Return
                Throw New COMException("Invalid procedure call or argument", &H800A0005)
            End If
            _lines.RemoveRange(StartLine - 1, Count)
        End Sub
        Public Sub AddFromString([String] As String)
            ' Every line is appended at the end in this stub, whereas the VBA editor's
            ' AddFromString inserts the text before the module's first procedure and appends only
            ' when the module has no procedures.
            _lines.AddRange([String].Replace(vbCrLf, vbLf).Split(ControlChars.Lf))
        End Sub
    End Class

End Namespace

Namespace Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Public Function GetBaseName(Path As String) As String
            Dim name = Path.TrimEnd("\"c, "/"c)
            name = name.Substring(name.LastIndexOfAny({"\"c, "/"c}) + 1)
            Dim dot = name.LastIndexOf("."c)
            Return If(dot > 0, name.Substring(0, dot), name)
        End Function
        Public Function GetFile(FilePath As String) As File
            Dim p = FilePath.Replace("\"c, IO.Path.DirectorySeparatorChar)
            If Not IO.File.Exists(p) Then Throw New COMException("File not found", &H800A0035)
            Return New File(p)
        End Function
    End Class

    Public Class File
        Private ReadOnly _path As String
        Friend Sub New(path As String)
            _path = path
        End Sub
        Public ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(_path)
            End Get
        End Property
        Public Function OpenAsTextStream(Optional IOMode As Integer = 1, Optional Format As Integer = 0) As TextStream
            Return New TextStream(_path, IOMode, Format)
        End Function
    End Class

    ' A file opened for reading; Format -1 is Unicode, 0 ASCII, -2 the system default.
    Public Class TextStream
        Private ReadOnly _reader As IO.StreamReader
        Friend Sub New(path As String, mode As Integer, format As Integer)
            ' The mode argument is ignored, so the file is always opened for reading; the
            ' Scripting library's OpenAsTextStream opens it for writing with 2 (ForWriting) and
            ' for appending with 8 (ForAppending).
            _reader = New IO.StreamReader(path, If(format = -1, Text.Encoding.Unicode, Text.Encoding.Default), True)
        End Sub
        Public Function ReadAll() As String
            Return _reader.ReadToEnd()
        End Function
        Public Sub Close()
            _reader.Dispose()
        End Sub
    End Class

End Namespace
