' Stand-in for Excel's object model: Workbooks, Workbook, Sheets, Window, Windows. A workbook opens from and saves to a plain CSV
' (or tab-separated) file of one sheet; ExportAsFixedFormat writes a small plain stand-in file.
Imports System.Collections
Imports System.IO
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly _app As Application
        Friend ReadOnly List As New List(Of Workbook)
        Private _counter As Integer
        Friend Sub New(app As Application)
            _app = app
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return _app
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                If TypeOf Index Is String Then
                    Dim s = CStr(Index)
                    Dim wb = List.FirstOrDefault(Function(w) String.Equals(w.Name, s, StringComparison.OrdinalIgnoreCase) OrElse
                                                          String.Equals(Path.GetFileNameWithoutExtension(w.Name), s, StringComparison.OrdinalIgnoreCase))
                    If wb Is Nothing Then Throw New IndexOutOfRangeException("Subscript out of range")
                    Return wb
                End If
                Dim i = CInt(Index)
                If i < 1 OrElse i > List.Count Then Throw New IndexOutOfRangeException("Subscript out of range")
                Return List(i - 1)
            End Get
        End Property

        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim wb As Workbook
            ' A Template that is not an existing file silently gives a blank workbook in this
            ' stub, whereas Excel raises an error for a template it cannot open.
            If TypeOf Template Is String AndAlso File.Exists(NativePath(CStr(Template))) Then
                wb = Workbook.FromFile(_app, NativePath(CStr(Template)))
                _counter += 1
                wb.Rename(Path.GetFileNameWithoutExtension(CStr(Template)) & _counter, "")
            Else
                _counter += 1
                wb = New Workbook(_app, "Book" & _counter)
                wb.AddSheetAt(0, Nothing)
                wb.Saved = True
            End If
            List.Add(wb)
            _app.ActivateWorkbook(wb)
            _app.RaiseNewWorkbook(wb)
            Return wb
        End Function

        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Format As Object = Nothing,
                             Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing, Optional IgnoreReadOnlyRecommended As Object = Nothing,
                             Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing, Optional Editable As Object = Nothing, Optional Notify As Object = Nothing,
                             Optional Converter As Object = Nothing, Optional AddToMru As Object = Nothing, Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            Dim full = Path.GetFullPath(NativePath(Filename))
            Dim already = List.FirstOrDefault(Function(w) String.Equals(w.FullName, full, StringComparison.OrdinalIgnoreCase))
            If already IsNot Nothing Then
                _app.ActivateWorkbook(already)
                Return already
            End If
            If Not File.Exists(full) Then Throw XlErr.Fail("'" & Filename & "' could not be found.")
            Dim wb = Workbook.FromFile(_app, full)
            wb.ReadOnly = Has([ReadOnly]) AndAlso CBool([ReadOnly])
            If Has(AddToMru) AndAlso CBool(AddToMru) Then _app.AddToRecentFiles(full)
            List.Add(wb)
            _app.SetActiveWorkbook(wb)
            _app.RaiseWorkbookOpen(wb)
            _app.RaiseWorkbookActivate(wb)
            Return wb
        End Function

        Public Sub Close()
            For Each wb In List.ToList()
                wb.Close()
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _app As Application
        Private _name As String, _path As String = ""
        Friend ReadOnly SheetList As New List(Of Worksheet)
        Friend ReadOnly NameList As New List(Of Name)
        Friend Active As Worksheet
        Private _sheetCounter As Integer
        Private ReadOnly _window As Window
        Private ReadOnly _vb As Global.Microsoft.Vbe.Interop.VBProject

        Friend Sub New(app As Application, name As String)
            _app = app
            _name = name
            _window = New Window(Me)
            _vb = New Global.Microsoft.Vbe.Interop.VBProject(Me)
        End Sub

        Friend Sub Rename(name As String, folder As String)
            _name = name
            _path = folder
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return _app
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property
        Public ReadOnly Property FullName As String
            Get
                Return If(_path = "", _name, System.IO.Path.Combine(_path, _name))
            End Get
        End Property
        Public Property Saved As Boolean = True
        Public Property [ReadOnly] As Boolean
        ''' <summary>
        ''' Opening a file never sets this, so a workbook read from a .csv still reports
        ''' xlOpenXMLWorkbook in this stub; Excel reports the format the file was read in, such as
        ''' xlCSV.
        ''' </summary>
        Public Property FileFormat As XlFileFormat = XlFileFormat.xlOpenXMLWorkbook

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Active
            End Get
        End Property
        Public ReadOnly Property Windows As Windows
            Get
                Return New Windows(_app, {_window})
            End Get
        End Property
        Friend ReadOnly Property Window As Window
            Get
                Return _window
            End Get
        End Property
        Public ReadOnly Property Names As Names
            Get
                Return New Names(Me)
            End Get
        End Property
        ' Excel refuses the project while "Trust access to the VBA project object model" (Security\AccessVBOM) is 0;
        ' here an unset value counts as trusted.
        Public ReadOnly Property VBProject As Global.Microsoft.Vbe.Interop.VBProject
            Get
                Dim trust = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" & _app.Version & "\Excel\Security", "AccessVBOM", Nothing)
                If trust IsNot Nothing AndAlso CInt(trust) = 0 Then Throw XlErr.Fail("Programmatic access to Visual Basic Project is not trusted")
                Return _vb
            End Get
        End Property
        Public ReadOnly Property PublishObjects As PublishObjects
            Get
                Return New PublishObjects(Me)
            End Get
        End Property

        Public Sub Activate()
            _app.ActivateWorkbook(Me)
        End Sub

        ' ---- sheets ----
        Friend Function NextSheetName() As String
            For Each s In SheetList
                Dim n As Integer
                If s.Name.StartsWith("Sheet") AndAlso Integer.TryParse(s.Name.Substring(5), n) Then _sheetCounter = Math.Max(_sheetCounter, n)
            Next
            _sheetCounter += 1
            Return "Sheet" & _sheetCounter
        End Function

        Friend Function AddSheetAt(index As Integer, name As String) As Worksheet
            Dim ws As New Worksheet(Me, If(name, NextSheetName()))
            SheetList.Insert(Math.Max(0, Math.Min(index, SheetList.Count)), ws)
            If Active Is Nothing Then Active = ws
            Saved = False
            Return ws
        End Function

        Friend Function PlaceIndex(Before As Object, After As Object, ByRef target As Workbook) As Integer
            Dim b = TryCast(Before, Worksheet), a = TryCast(After, Worksheet)
            If b IsNot Nothing Then target = b.Book : Return b.Book.SheetList.IndexOf(b)
            If a IsNot Nothing Then target = a.Book : Return a.Book.SheetList.IndexOf(a) + 1
            target = Me
            Return If(Active Is Nothing, 0, SheetList.IndexOf(Active))
        End Function

        Friend Function UniqueCopyName(baseName As String) As String
            Dim root = baseName, n = 2
            Dim m = System.Text.RegularExpressions.Regex.Match(baseName, "^(.*) \((\d+)\)$")
            If m.Success Then root = m.Groups(1).Value : n = CInt(m.Groups(2).Value) + 1
            Do
                Dim cand = root & " (" & n & ")"
                If cand.Length > 31 Then cand = root.Substring(0, Math.Max(1, 31 - (" (" & n & ")").Length)) & " (" & n & ")"
                If Not SheetList.Any(Function(s) String.Equals(s.Name, cand, StringComparison.OrdinalIgnoreCase)) Then Return cand
                n += 1
            Loop
        End Function

        Friend Sub CopySheet(ws As Worksheet, Before As Object, After As Object)
            If Not Has(Before) AndAlso Not Has(After) Then
                Dim nb = _app.Workbooks.Add()
                Dim copy = ws.Clone(nb, ws.Name)
                nb.SheetList.Clear()
                nb.SheetList.Add(copy)
                nb.Active = copy
                Return
            End If
            Dim target As Workbook = Nothing
            Dim idx = PlaceIndex(Before, After, target)
            Dim nameOk = Not target.SheetList.Any(Function(s) String.Equals(s.Name, ws.Name, StringComparison.OrdinalIgnoreCase))
            Dim c = ws.Clone(target, If(nameOk, ws.Name, target.UniqueCopyName(ws.Name)))
            target.SheetList.Insert(idx, c)
            target.Saved = False
            _app.ActivateSheet(c)
        End Sub

        Friend Sub MoveSheet(ws As Worksheet, Before As Object, After As Object)
            If Not Has(Before) AndAlso Not Has(After) Then
                CopySheet(ws, Nothing, Nothing)
                DeleteSheet(ws)
                Return
            End If
            Dim target As Workbook = Nothing
            Dim anchor = If(TryCast(Before, Worksheet), TryCast(After, Worksheet))
            If anchor Is ws Then Return
            If anchor.Book Is Me Then
                SheetList.Remove(ws)
                Dim idx = PlaceIndex(Before, After, target)
                SheetList.Insert(idx, ws)
                Saved = False
            Else
                CopySheet(ws, Before, After)
                DeleteSheet(ws)
            End If
        End Sub

        Friend Sub DeleteSheet(ws As Worksheet)
            If Not SheetList.Any(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible AndAlso s IsNot ws) Then
                Throw XlErr.Fail("Delete method of Worksheet class failed")
            End If
            Dim i = SheetList.IndexOf(ws)
            SheetList.Remove(ws)
            Saved = False
            If Active Is ws Then
                Dim nxt = SheetList.Skip(i).Concat(SheetList.Take(i).Reverse()).First(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible)
                Active = nxt
                If _app.ActiveWorkbook Is Me Then _app.RaiseSheetActivate(nxt)
            End If
        End Sub

        ' ---- files ----
        Friend Shared Function FromFile(app As Application, file As String) As Workbook
            ' Every file is read as delimited text into a single sheet named after the file,
            ' whatever its extension; Excel reads .xlsx, .xls and .xlsb files by their own
            ' structure and keeps all of their sheets.
            Dim wb As New Workbook(app, System.IO.Path.GetFileName(file))
            wb.Rename(System.IO.Path.GetFileName(file), System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(file)))
            Dim ws = wb.AddSheetAt(0, Left(System.IO.Path.GetFileNameWithoutExtension(file), 31))
            Dim text = System.IO.File.ReadAllText(file)
            Dim ext = System.IO.Path.GetExtension(file).ToLowerInvariant()
            Dim sep = If(ext = ".txt" OrElse ext = ".tsv" OrElse ext = ".prn" OrElse (Not text.Contains(",") AndAlso text.Contains(vbTab)), ControlChars.Tab, ","c)
            Dim r = 1
            For Each row In ParseDelimited(text, sep)
                For c = 0 To row.Count - 1
                    If row(c) <> "" Then ws.Enter(r, c + 1, row(c))
                Next
                r += 1
            Next
            wb.Saved = True
            Return wb
        End Function

        Private Shared Function ParseDelimited(text As String, sep As Char) As List(Of List(Of String))
            Dim rows As New List(Of List(Of String)), row As New List(Of String), cur As New StringBuilder
            Dim q = False, i = 0
            Do While i < text.Length
                Dim ch = text(i)
                If q Then
                    If ch = """"c Then
                        If i + 1 < text.Length AndAlso text(i + 1) = """"c Then cur.Append(""""c) : i += 1 Else q = False
                    Else
                        cur.Append(ch)
                    End If
                ElseIf ch = """"c Then
                    q = True
                ElseIf ch = sep Then
                    row.Add(cur.ToString()) : cur.Clear()
                ElseIf ch = ControlChars.Cr OrElse ch = ControlChars.Lf Then
                    If ch = ControlChars.Cr AndAlso i + 1 < text.Length AndAlso text(i + 1) = ControlChars.Lf Then i += 1
                    row.Add(cur.ToString()) : cur.Clear()
                    rows.Add(row) : row = New List(Of String)
                Else
                    cur.Append(ch)
                End If
                i += 1
            Loop
            If cur.Length > 0 OrElse row.Count > 0 Then row.Add(cur.ToString()) : rows.Add(row)
            Return rows
        End Function

        Private Function SheetText(ws As Worksheet, sep As String) As String
            Dim sb As New StringBuilder
            Dim u = ws.UsedArea()
            If Not u.HasValue Then Return ""
            For r = 1 To u.Value.R2
                Dim cells As New List(Of String)
                For c = 1 To u.Value.C2
                    Dim t = ws.ShownText(r, c)
                    If t.Contains(sep) OrElse t.Contains("""") OrElse t.Contains(vbLf) OrElse t.Contains(vbCr) Then t = """" & t.Replace("""", """""") & """"
                    cells.Add(t)
                Next
                sb.Append(String.Join(sep, cells)).Append(vbCrLf)
            Next
            Return sb.ToString()
        End Function

        Private Function HtmlText(ws As Worksheet) As String
            Dim sb As New StringBuilder("<html><body><table>" & vbCrLf)
            Dim u = ws.UsedArea()
            If u.HasValue Then
                For r = 1 To u.Value.R2
                    sb.Append("<tr>")
                    For c = 1 To u.Value.C2
                        sb.Append("<td>").Append(System.Net.WebUtility.HtmlEncode(ws.ShownText(r, c))).Append("</td>")
                    Next
                    sb.Append("</tr>" & vbCrLf)
                Next
            End If
            Return sb.Append("</table></body></html>").ToString()
        End Function

        Friend Sub WriteFile(file As String, fmt As XlFileFormat)
            ' Only the active sheet, or the first sheet when none is active, is written in every
            ' format. Excel also writes just the active sheet for text and CSV, but it writes
            ' every sheet into a real workbook file for formats such as xlOpenXMLWorkbook, which
            ' here still get comma-separated text.
            Dim ws = If(Active, SheetList(0))
            Select Case fmt
                Case XlFileFormat.xlUnicodeText : System.IO.File.WriteAllText(file, SheetText(ws, vbTab), Encoding.Unicode)
                Case XlFileFormat.xlCurrentPlatformText, XlFileFormat.xlTextPrinter, XlFileFormat.xlTextWindows : System.IO.File.WriteAllText(file, SheetText(ws, vbTab))
                Case XlFileFormat.xlHtml, XlFileFormat.xlWebArchive : System.IO.File.WriteAllText(file, HtmlText(ws))
                Case Else : System.IO.File.WriteAllText(file, SheetText(ws, ","))
            End Select
        End Sub

        Public Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing, Optional CreateBackup As Object = Nothing,
                          Optional AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange, Optional ConflictResolution As Object = Nothing,
                          Optional AddToMru As Object = Nothing, Optional TextCodepage As Object = Nothing, Optional TextVisualLayout As Object = Nothing, Optional Local As Object = Nothing)
            Dim file = System.IO.Path.GetFullPath(NativePath(If(Has(Filename), CStr(Filename), FullName)))
            ' Without FileFormat the format comes from the extension, so "out.txt" gives
            ' xlCurrentPlatformText; Excel instead keeps the workbook's current format, or its
            ' default format for a new file, whatever the extension.
            Dim fmt = If(Has(FileFormat), CType(CInt(FileFormat), XlFileFormat), FormatFromExtension(file))
            WriteFile(file, fmt)
            Me.FileFormat = fmt
            Rename(System.IO.Path.GetFileName(file), System.IO.Path.GetDirectoryName(file))
            If Has(AddToMru) AndAlso CBool(AddToMru) Then _app.AddToRecentFiles(file)
            Saved = True
        End Sub

        Private Shared Function FormatFromExtension(file As String) As XlFileFormat
            Select Case System.IO.Path.GetExtension(file).ToLowerInvariant()
                Case ".csv" : Return XlFileFormat.xlCSV
                Case ".txt" : Return XlFileFormat.xlCurrentPlatformText
                Case ".htm", ".html" : Return XlFileFormat.xlHtml
                Case ".xlsm" : Return XlFileFormat.xlOpenXMLWorkbookMacroEnabled
                Case ".xls" : Return XlFileFormat.xlExcel8
                Case ".xlsb" : Return XlFileFormat.xlExcel12
                Case Else : Return XlFileFormat.xlOpenXMLWorkbook
            End Select
        End Function

        Public Sub Save()
            If _path = "" Then
                SaveAs(System.IO.Path.Combine(_app.DefaultFilePath, _name & ".csv"), XlFileFormat.xlCSV)
            Else
                ' This writes the file even when ReadOnly is True; Excel does not save a read-only
                ' workbook under its own name.
                WriteFile(FullName, FileFormat)
                Saved = True
            End If
        End Sub


        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            Dim cancel = False
            _app.RaiseWorkbookBeforeClose(Me, cancel)
            If cancel Then Return
            ' When SaveChanges is omitted, unsaved changes are dropped without any prompt, whereas
            ' Excel asks the user whether to save when alerts are shown.
            If Has(SaveChanges) AndAlso CBool(SaveChanges) Then
                If Has(Filename) Then SaveAs(Filename) Else Save()
            End If
            _app.RemoveWorkbook(Me)
        End Sub

        Public Sub ExportAsFixedFormat(Type As XlFixedFormatType, Optional Filename As Object = Nothing, Optional Quality As Object = Nothing,
                                       Optional IncludeDocProperties As Object = Nothing, Optional IgnorePrintAreas As Object = Nothing,
                                       Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional OpenAfterPublish As Object = Nothing,
                                       Optional FixedFormatExtClassPtr As Object = Nothing)
            Dim file = NativePath(If(Has(Filename), CStr(Filename), System.IO.Path.ChangeExtension(FullName, If(Type = XlFixedFormatType.xlTypePDF, ".pdf", ".xps"))))
            Dim sb As New StringBuilder
            sb.Append(If(Type = XlFixedFormatType.xlTypePDF, "%PDF-1.4", "XPS")).Append(" stand-in export of ").Append(_name).Append(vbCrLf)
            For Each ws In SheetList.Where(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible)
                sb.Append("== ").Append(ws.Name).Append(vbCrLf).Append(SheetText(ws, vbTab))
            Next
            System.IO.File.WriteAllText(file, sb.ToString())
        End Sub

    End Class

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
        xlShared = 2
        xlExclusive = 3
    End Enum

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly _wb As Workbook
        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return _wb.Application
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return _wb
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _wb.SheetList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    Dim ws = _wb.SheetList.FirstOrDefault(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If ws Is Nothing Then Throw New IndexOutOfRangeException("Subscript out of range")
                    Return ws
                End If
                Dim i = CInt(Index)
                If i < 1 OrElse i > _wb.SheetList.Count Then Throw New IndexOutOfRangeException("Subscript out of range")
                Return _wb.SheetList(i - 1)
            End Get
        End Property

        ''' <summary>
        ''' Type is ignored, so only worksheets are added; Excel adds a chart sheet when Type is
        ''' xlChart.
        ''' </summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            Dim target As Workbook = Nothing
            Dim idx = _wb.PlaceIndex(Before, After, target)
            Dim n = If(Has(Count), CInt(Count), 1)
            Dim ws As Worksheet = Nothing
            For k = 1 To n
                ws = target.AddSheetAt(idx, Nothing)
                target.Application.RaiseWorkbookNewSheet(target, ws)
            Next
            target.Application.ActivateSheet(ws)
            Return ws
        End Function

        Public Sub Copy(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            For Each ws In _wb.SheetList.ToList()
                ws.Copy(Before, After)
            Next
        End Sub

        ''' <summary>
        ''' Only the first sheet is selected, whereas Excel's Sheets.Select selects every sheet in
        ''' the collection as a group.
        ''' </summary>
        Public Sub [Select](Optional Replace As Object = Nothing)
            If _wb.SheetList.Count > 0 Then _wb.SheetList(0).Select()
        End Sub

        Public Property Visible As Object
            Get
                Return _wb.SheetList.All(Function(s) s.Visible = XlSheetVisibility.xlSheetVisible)
            End Get
            Set(value As Object)
                For Each s In _wb.SheetList
                    ' Every sheet is hidden with no check in this stub; Excel raises an error
                    ' rather than hide a workbook's last visible sheet.
                    s.Visible = If(CBool(value), XlSheetVisibility.xlSheetVisible, XlSheetVisibility.xlSheetHidden)
                Next
            End Set
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _wb.SheetList.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Window
        Private ReadOnly _wb As Workbook
        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return _wb.Application
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return _wb
            End Get
        End Property
        Public ReadOnly Property Caption As Object
            Get
                Return _wb.Name
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Object
            Get
                Return _wb.Active
            End Get
        End Property
        Public ReadOnly Property Selection As Object
            Get
                Return If(_wb.Active Is Nothing, Nothing, _wb.Active.SelectionObj)
            End Get
        End Property
        Public ReadOnly Property RangeSelection As Range
            Get
                If _wb.Active Is Nothing Then Return Nothing
                Dim r = TryCast(_wb.Active.SelectionObj, Range)
                Return If(r, New Range(_wb.Active, New Area(_wb.Active.ActiveCellPos(0), _wb.Active.ActiveCellPos(1), _wb.Active.ActiveCellPos(0), _wb.Active.ActiveCellPos(1))))
            End Get
        End Property
        Public ReadOnly Property ActiveCell As Range
            Get
                If _wb.Active Is Nothing Then Return Nothing
                Dim p = _wb.Active.ActiveCellPos
                Return New Range(_wb.Active, New Area(p(0), p(1), p(0), p(1)))
            End Get
        End Property
        Public Property DisplayFormulas As Boolean
        Public Property DisplayGridlines As Boolean = True
        Public Property DisplayHeadings As Boolean = True
        Public Property DisplayWorkbookTabs As Boolean = True
        Public Property WindowState As XlWindowState = XlWindowState.xlMaximized
        Public Property Visible As Boolean = True
        Public Function Activate() As Object
            _wb.Activate()
            Return True
        End Function
        Public Function Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing) As Boolean
            _wb.Close(SaveChanges, Filename)
            Return True
        End Function
    End Class

    Public Class Windows
        Implements IEnumerable
        Private ReadOnly _app As Application
        Private ReadOnly _list As List(Of Window)
        Friend Sub New(app As Application, list As IEnumerable(Of Window))
            _app = app
            _list = list.ToList()
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Window
            Get
                If TypeOf Index Is String Then Return _list.First(Function(w) String.Equals(CStr(w.Caption), CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _list(CInt(Index) - 1)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

End Namespace
