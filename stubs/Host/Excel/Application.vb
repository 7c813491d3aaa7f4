' Stand-in for Excel's object model: Application (workbooks, active sheet/cell/selection, settings, events) and WorksheetFunction.
' InputBox is answered by the settable InputBoxHandler (a host program or test sets it); without one it acts as Cancel (False).
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Private ReadOnly _books As Workbooks
        Private _active As Workbook
        Private ReadOnly _customLists As New List(Of String())
        ' Copied cells are shared by all Application objects, like the system clipboard.
        Friend Shared Clipboard As Range
        Friend LastFind As FindState

        ' Answers Application.InputBox: (prompt, title, default, type) -> the answer, or Nothing / False for Cancel.
        Public Shared InputBoxHandler As Func(Of String, String, Object, Integer, Object)

        Public Event SheetSelectionChange(Sh As Object, Target As Range)
        Public Event SheetActivate(Sh As Object)
        Public Event SheetDeactivate(Sh As Object)
        Public Event SheetChange(Sh As Object, Target As Range)
        Public Event WorkbookOpen(Wb As Workbook)
        Public Event WorkbookActivate(Wb As Workbook)
        Public Event WorkbookDeactivate(Wb As Workbook)
        Public Event WorkbookBeforeClose(Wb As Workbook, ByRef Cancel As Boolean)
        Public Event WorkbookNewSheet(Wb As Workbook, Sh As Object)
        Public Event NewWorkbook(Wb As Workbook)

        Public Sub New()
            _books = New Workbooks(Me)
            Dim ci = Globalization.CultureInfo.InvariantCulture.DateTimeFormat
            _customLists.Add(ci.AbbreviatedDayNames)
            _customLists.Add(ci.DayNames)
            _customLists.Add(ci.AbbreviatedMonthNames.Take(12).ToArray())
            _customLists.Add(ci.MonthNames.Take(12).ToArray())
        End Sub

        ' ---- events (suppressed while EnableEvents is False, as in Excel) ----
        Friend Sub RaiseSheetSelectionChange(sh As Object, target As Range)
            If EnableEvents Then RaiseEvent SheetSelectionChange(sh, target)
        End Sub
        Friend Sub RaiseSheetActivate(sh As Object)
            If EnableEvents Then RaiseEvent SheetActivate(sh)
        End Sub
        Friend Sub RaiseSheetChange(sh As Object, target As Range)
            If EnableEvents Then RaiseEvent SheetChange(sh, target)
        End Sub
        Friend Sub RaiseWorkbookOpen(wb As Workbook)
            If EnableEvents Then RaiseEvent WorkbookOpen(wb)
        End Sub
        Friend Sub RaiseWorkbookActivate(wb As Workbook)
            If EnableEvents Then RaiseEvent WorkbookActivate(wb)
        End Sub
        Friend Sub RaiseWorkbookBeforeClose(wb As Workbook, ByRef cancel As Boolean)
            If EnableEvents Then RaiseEvent WorkbookBeforeClose(wb, cancel)
        End Sub
        Friend Sub RaiseWorkbookNewSheet(wb As Workbook, sh As Object)
            If EnableEvents Then RaiseEvent WorkbookNewSheet(wb, sh)
        End Sub
        Friend Sub RaiseNewWorkbook(wb As Workbook)
            If EnableEvents Then RaiseEvent NewWorkbook(wb)
        End Sub

        ' ---- activation ----
        Friend Sub SetActiveWorkbook(wb As Workbook)
            _active = wb
        End Sub

        Friend Sub ActivateWorkbook(wb As Workbook)
            If _active Is wb Then Return
            Dim old = _active
            _active = wb
            If old IsNot Nothing AndAlso EnableEvents Then RaiseEvent WorkbookDeactivate(old)
            RaiseWorkbookActivate(wb)
        End Sub

        Friend Sub ActivateSheet(ws As Worksheet)
            ActivateWorkbook(ws.Book)
            Dim old = ws.Book.Active
            If old Is ws Then Return
            ws.Book.Active = ws
            If old IsNot Nothing AndAlso EnableEvents Then RaiseEvent SheetDeactivate(old)
            RaiseSheetActivate(ws)
        End Sub

        Friend Sub RemoveWorkbook(wb As Workbook)
            _books.List.Remove(wb)
            If _active Is wb Then
                _active = Nothing
                If _books.List.Count > 0 Then ActivateWorkbook(_books.List(_books.List.Count - 1))
            End If
            If Clipboard IsNot Nothing AndAlso Clipboard.Sheet.Book Is wb Then Clipboard = Nothing
        End Sub

        ' Excel's list of recent files (item1 the newest, three kept): a workbook opened or saved with AddToMru joins it.
        Friend Sub AddToRecentFiles(file As String)
            Dim key = "HKEY_CURRENT_USER\Software\Microsoft\Office\" & Version & "\Excel\recent files"
            Dim files = {file}.Concat({1, 2, 3}.Select(Function(i) CStr(Microsoft.Win32.Registry.GetValue(key, "item" & i, "")))).
                Where(Function(f) f <> "").Distinct(StringComparer.OrdinalIgnoreCase).Take(3).ToList()
            For i = 0 To files.Count - 1
                Microsoft.Win32.Registry.SetValue(key, "item" & (i + 1), files(i))
            Next
        End Sub

        ' ---- objects ----
        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return "Microsoft Excel"
            End Get
        End Property
        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _books
            End Get
        End Property
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return _active
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(_active Is Nothing, Nothing, _active.Active)
            End Get
        End Property
        Public ReadOnly Property ActiveWindow As Window
            Get
                Return If(_active Is Nothing, Nothing, _active.Window)
            End Get
        End Property
        Public ReadOnly Property Windows As Windows
            Get
                ' Each workbook has exactly one window in this stub, so Windows lists one per open
                ' book; in Excel, New Window can give a workbook several.
                Return New Windows(Me, _books.List.Select(Function(b) b.Window))
            End Get
        End Property
        Public ReadOnly Property ActiveCell As Range
            Get
                Return If(_active Is Nothing, Nothing, _active.Window.ActiveCell)
            End Get
        End Property
        Public ReadOnly Property Selection As Object
            Get
                Return If(_active Is Nothing, Nothing, _active.Window.Selection)
            End Get
        End Property
        Public ReadOnly Property Sheets As Sheets
            Get
                Return If(_active Is Nothing, Nothing, _active.Sheets)
            End Get
        End Property
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property
        Public ReadOnly Property Names As Names
            Get
                Return If(_active Is Nothing, Nothing, _active.Names)
            End Get
        End Property
        Private ReadOnly Property ActiveWs As Worksheet
            Get
                Dim ws = TryCast(ActiveSheet, Worksheet)
                If ws Is Nothing Then Throw XlErr.Fail("There is no active sheet.")
                Return ws
            End Get
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return ActiveWs.Cells
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return ActiveWs.Rows
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return ActiveWs.Columns
            End Get
        End Property

        ' Application.Range: A1 addresses on the active sheet, or "[Book]Sheet!A1" / "Sheet!A1" anywhere.
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                If TypeOf Cell1 Is Range Then Return DirectCast(Cell1, Range).Sheet.Range(Cell1, Cell2)
                Dim text = CStr(Cell1)
                Dim first = A1.SplitList(text)(0)
                Dim book As String = Nothing, sh As String = Nothing, refPart As String = Nothing
                A1.SplitExternal(first, book, sh, refPart)
                Dim ws As Worksheet
                If sh Is Nothing Then
                    ws = ActiveWs
                Else
                    Dim wb = If(book Is Nothing, _active, _books.List.FirstOrDefault(Function(b) String.Equals(b.Name, book, StringComparison.OrdinalIgnoreCase) OrElse
                                                                                        String.Equals(IO.Path.GetFileNameWithoutExtension(b.Name), book, StringComparison.OrdinalIgnoreCase)))
                    If wb Is Nothing Then Throw XlErr.Fail("Method 'Range' of object '_Global' failed")
                    ws = wb.SheetList.FirstOrDefault(Function(s) String.Equals(s.Name, sh, StringComparison.OrdinalIgnoreCase))
                    If ws Is Nothing Then Throw XlErr.Fail("Method 'Range' of object '_Global' failed")
                End If
                Dim parts = A1.SplitList(text).Select(Function(p)
                                                          Dim b2 As String = Nothing, s2 As String = Nothing, r2 As String = Nothing
                                                          A1.SplitExternal(p, b2, s2, r2)
                                                          Return r2
                                                      End Function)
                Return ws.Range(String.Join(",", parts), Cell2)
            End Get
        End Property

        Public Function Intersect(Arg1 As Range, Arg2 As Range, Optional Arg3 As Object = Nothing, Optional Arg4 As Object = Nothing) As Range
            If Arg1 Is Nothing OrElse Arg2 Is Nothing Then Throw XlErr.Fail("Invalid procedure call or argument")
            Dim acc = Arg1
            For Each other In New Object() {Arg2, Arg3, Arg4}
                If Not Has(other) Then Continue For
                Dim r = DirectCast(other, Range)
                If r.Sheet IsNot acc.Sheet Then Throw XlErr.Fail("Method 'Intersect' of object '_Application' failed")
                Dim res As New List(Of Area)
                For Each x In acc.Ar
                    For Each y In r.Ar
                        If x.Intersects(y) Then res.Add(x.Intersect(y))
                    Next
                Next
                If res.Count = 0 Then Return Nothing
                acc = New Range(acc.Sheet, res)
            Next
            Return acc
        End Function

        Public Function Union(Arg1 As Range, Arg2 As Range, Optional Arg3 As Object = Nothing, Optional Arg4 As Object = Nothing) As Range
            Dim all As New List(Of Area)(Arg1.Ar)
            For Each other In New Object() {Arg2, Arg3, Arg4}
                If Not Has(other) Then Continue For
                Dim r = DirectCast(other, Range)
                If r.Sheet IsNot Arg1.Sheet Then Throw XlErr.Fail("Method 'Union' of object '_Application' failed")
                all.AddRange(r.Ar)
            Next
            Return New Range(Arg1.Sheet, all)
        End Function

        Public ReadOnly Property WorksheetFunction As WorksheetFunction
            Get
                Return New WorksheetFunction(Me)
            End Get
        End Property

        ' ---- settings ----
        Public Property EnableEvents As Boolean = True
        ''' <summary>
        ''' ScreenUpdating and the display settings below are only stored here and change nothing on
        ''' screen, unlike in Excel.
        ''' </summary>
        Public Property ScreenUpdating As Boolean = True
        Public Property DisplayAlerts As Boolean = True
        Public Property Calculation As XlCalculation = XlCalculation.xlCalculationAutomatic
        Public Property Cursor As XlMousePointer = XlMousePointer.xlDefault
        Public Property ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1
        Public Property Visible As Boolean = True
        Public Property StatusBar As Object = False
        Public Property DisplayFormulaBar As Boolean = True
        Public Property DisplayFullScreen As Boolean
        Public Property DisplayStatusBar As Boolean = True
        Public Property DisplayCommentIndicator As XlCommentDisplayMode = XlCommentDisplayMode.xlCommentIndicatorOnly
        Public Property WindowState As XlWindowState = XlWindowState.xlMaximized
        Private _cutCopy As XlCutCopyMode
        Public Property CutCopyMode As XlCutCopyMode
            Get
                Return _cutCopy
            End Get
            Set(value As XlCutCopyMode)
                _cutCopy = value
                If value = 0 Then Clipboard = Nothing
            End Set
        End Property
        Public Property DefaultFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Public ReadOnly Property Version As String
            Get
                ' Fixed at 16.0 in this stub, unlike Excel, which reports its running version;
                ' AddToRecentFiles builds its registry key from this value.
                Return "16.0"
            End Get
        End Property
        Public ReadOnly Property Build As Integer
            Get
                ' A fixed build number in this stub, not the build of a running Excel.
                Return 16130
            End Get
        End Property
        Public ReadOnly Property Hwnd As Integer
            Get
                ' Always 0 in this stub; Excel gives the handle of its main window.
                Return 0
            End Get
        End Property

        ' ---- custom lists (the four built-in day and month lists, then added ones) ----
        Public ReadOnly Property CustomListCount As Integer
            Get
                ' The four built-in lists hold invariant-culture day and month names here, whereas
                ' Excel's follow the system's language.
                Return _customLists.Count
            End Get
        End Property
        Public Function GetCustomListContents(ListNum As Integer) As Object
            If ListNum < 1 OrElse ListNum > _customLists.Count Then Throw XlErr.Fail("GetCustomListContents method of Application class failed")
            Dim src = _customLists(ListNum - 1)
            Dim arr = Array.CreateInstance(GetType(Object), {src.Length}, {1})
            For i = 0 To src.Length - 1
                arr.SetValue(src(i), i + 1)
            Next
            Return arr
        End Function
        Public Sub AddCustomList(ListArray As Object, Optional ByRow As Object = Nothing)
            Dim items As List(Of String)
            If TypeOf ListArray Is Range Then
                items = DirectCast(ListArray, Range).Cast(Of Range)().Select(Function(c) CStr(c.Text)).Where(Function(s) s <> "").ToList()
            Else
                items = DirectCast(ListArray, Array).Cast(Of Object)().Select(Function(o) CStr(o)).ToList()
            End If
            If Not _customLists.Any(Function(l) l.SequenceEqual(items, StringComparer.OrdinalIgnoreCase)) Then _customLists.Add(items.ToArray())
        End Sub

        ' ---- dialogs and commands ----
        Public Function InputBox(Prompt As String, Optional Title As Object = Nothing, Optional [Default] As Object = Nothing, Optional Left As Object = Nothing,
                                 Optional Top As Object = Nothing, Optional HelpFile As Object = Nothing, Optional HelpContextID As Object = Nothing,
                                 Optional Type As Object = Nothing) As Object
            Dim t = If(Has(Type), CInt(Type), 2)
            Dim h = InputBoxHandler
            If h Is Nothing Then Return False
            Dim answer = h(Prompt, If(Has(Title), CStr(Title), "Input"), If(Has([Default]), [Default], Nothing), t)
            If answer Is Nothing OrElse (TypeOf answer Is Boolean AndAlso Not CBool(answer)) Then Return False
            If (t And 8) <> 0 Then
                If TypeOf answer Is Range Then Return answer
                Return Range(CStr(answer).TrimStart("="c))
            End If
            If (t And 1) <> 0 AndAlso IsNumeric(answer) Then Return CDbl(answer)
            If (t And 4) <> 0 AndAlso TypeOf answer Is String AndAlso (CStr(answer).ToUpperInvariant() = "TRUE" OrElse CStr(answer).ToUpperInvariant() = "FALSE") Then Return CStr(answer).ToUpperInvariant() = "TRUE"
            Return answer
        End Function

        Public Function ExecuteExcel4Macro(ByVal [String] As String) As Object
            ' Runs nothing and answers True in this stub, whatever the macro text; Excel runs the
            ' Excel 4 macro, so SHOW.TOOLBAR here neither hides nor shows the ribbon.
            Return True
        End Function

        Public Function Evaluate(Name As Object) As Object
            If TypeOf ActiveSheet Is Worksheet Then Return Calc.EvaluateText(DirectCast(ActiveSheet, Worksheet), CStr(Name))
            Return Calc.EvaluateText(Nothing, CStr(Name), Me)
        End Function

        ''' <summary>
        ''' An empty body: no keystrokes are sent, unlike in Excel.
        ''' </summary>
        Public Sub SendKeys(Keys As Object, Optional Wait As Object = Nothing)
        End Sub

        Public Function Run(Optional Macro As Object = Nothing, Optional Arg1 As Object = Nothing, Optional Arg2 As Object = Nothing, Optional Arg3 As Object = Nothing) As Object
            ' Always throws the "Cannot run the macro" error in this stub, even for a macro that
            ' exists; Excel runs it.
            Throw New COMException("Cannot run the macro '" & CStr(Macro) & "'. The macro may not be available in this workbook or all macros may be disabled.", &H800A03EC)
        End Function



        Public Sub Quit()
            ' Closes each workbook without saving and leaves this object usable; Excel asks about
            ' unsaved books (unless DisplayAlerts is False) and ends the application.
            For Each wb In _books.List.ToList()
                wb.Close(False)
            Next
        End Sub
    End Class

    Public Class WorksheetFunction
        Private ReadOnly _app As Application
        Friend Sub New(app As Application)
            _app = app
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property
        Public Function CountA(ParamArray Args As Object()) As Double
            Return Calc.Flatten(Args).Count(Function(v) v IsNot Nothing)
        End Function
        Public Function CountIf(Arg1 As Range, Arg2 As Object) As Double
            Return Calc.CountIf(Arg1, Arg2)
        End Function
        Public Function Sum(ParamArray Args As Object()) As Double
            Return Calc.Flatten(Args).OfType(Of Double)().Sum()
        End Function
        Public Function Round(Arg1 As Double, Arg2 As Double) As Double
            Return Calc.RoundExcel(Arg1, CInt(Arg2), 0)
        End Function
        Public Function RoundUp(Arg1 As Double, Arg2 As Double) As Double
            Return Calc.RoundExcel(Arg1, CInt(Arg2), 1)
        End Function
        Public Function RoundDown(Arg1 As Double, Arg2 As Double) As Double
            Return Calc.RoundExcel(Arg1, CInt(Arg2), -1)
        End Function
    End Class

End Namespace
