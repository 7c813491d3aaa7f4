' Stand-in for Excel's object model: Range (a set of rectangular areas on one in-memory sheet) and Areas.
Imports System.Collections
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Class Range
        Implements IEnumerable

        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Ar As List(Of Area)
        Friend ReadOnly Kind As Integer ' 0 cells, 1 rows, 2 columns

        Friend Sub New(sheet As Worksheet, areas As IEnumerable(Of Area), Optional kind As Integer = 0)
            Me.Sheet = sheet
            Ar = New List(Of Area)(areas)
            Me.Kind = kind
            If Ar.Count = 0 Then Throw XlErr.Fail("Empty range")
        End Sub

        Friend Sub New(sheet As Worksheet, a As Area, Optional kind As Integer = 0)
            Me.New(sheet, {a}, kind)
        End Sub

        Friend ReadOnly Property A As Area
            Get
                Return Ar(0)
            End Get
        End Property

        Friend Function CellRange(r As Integer, c As Integer) As Range
            If r < 1 OrElse c < 1 OrElse r > A1.MaxRows OrElse c > A1.MaxCols Then Throw XlErr.Fail("Application-defined or object-defined error")
            Return New Range(Sheet, New Area(r, c, r, c))
        End Function

        ' All cell positions, area by area, row-major.
        Friend Iterator Function Positions() As IEnumerable(Of Integer())
            For Each x In Ar
                For r = x.R1 To x.R2
                    For c = x.C1 To x.C2
                        Yield {r, c}
                    Next
                Next
            Next
        End Function

        ' Positions to write formats to; whole rows/columns are limited to the used part of the sheet.
        Friend Iterator Function WritePositions() As IEnumerable(Of Integer())
            For Each a0 In Ar
                Dim x = a0
                ' Areas of more than 200000 cells, such as whole rows or columns, are cut down to
                ' the sheet's used area, so in this stub cells outside that area get no format.
                ' Excel instead formats the entire rows or columns, so values entered there later
                ' show the format.
                If x.Size > 200000 Then
                    Dim u = Sheet.UsedArea()
                    If Not u.HasValue OrElse Not u.Value.Intersects(x) Then Continue For
                    x = x.Intersect(u.Value)
                End If
                For r = x.R1 To x.R2
                    For c = x.C1 To x.C2
                        Yield {r, c}
                    Next
                Next
            Next
        End Function

        Friend ReadOnly Property CellCount As Long
            Get
                Return Ar.Sum(Function(x) x.Size)
            End Get
        End Property

        ' The common value of a cell property over the range, or DBNull when it differs (Excel's Null).
        Friend Function Uniform(getter As Func(Of CellData, Object)) As Object
            Dim first As Object = Nothing, seen = False, stored As Long = 0
            For Each kv In Sheet.StoredIn(Ar)
                stored += 1
                Dim v = getter(kv.Value)
                If Not seen Then
                    first = v : seen = True
                ElseIf Not Object.Equals(first, v) Then
                    Return DBNull.Value
                End If
            Next
            If stored < CellCount Then
                Dim v = getter(New CellData)
                If seen AndAlso Not Object.Equals(first, v) Then Return DBNull.Value
                first = v
            End If
            Return first
        End Function

        Friend Sub WriteEach(action As Action(Of CellData))
            For Each p In WritePositions()
                action(Sheet.Ensure(p(0), p(1)))
            Next
            Sheet.Touch()
        End Sub

        ' ---- identity ----
        Public ReadOnly Property Application As Application
            Get
                Return Sheet.Application
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return Sheet
            End Get
        End Property
        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property Address(Optional RowAbsolute As Object = Nothing, Optional ColumnAbsolute As Object = Nothing,
                                         Optional ReferenceStyle As Object = Nothing, Optional External As Object = Nothing,
                                         Optional RelativeTo As Object = Nothing) As String
            Get
                Dim ra = Not Has(RowAbsolute) OrElse CBool(RowAbsolute)
                Dim ca = Not Has(ColumnAbsolute) OrElse CBool(ColumnAbsolute)
                Dim r1c1 = Has(ReferenceStyle) AndAlso CInt(ReferenceStyle) = XlReferenceStyle.xlR1C1
                Dim rr = 1, rc = 1
                If TypeOf RelativeTo Is Range Then rr = DirectCast(RelativeTo, Range).Row : rc = DirectCast(RelativeTo, Range).Column
                Dim s = String.Join(",", Ar.Select(Function(x) A1.FormatArea(x, ra, ca, r1c1, rr, rc)))
                If Has(External) AndAlso CBool(External) Then s = A1.ExternalPrefix(Sheet.Book.Name, Sheet.Name) & s
                Return s
            End Get
        End Property


        Public ReadOnly Property Row As Integer
            Get
                Return A.R1
            End Get
        End Property
        Public ReadOnly Property Column As Integer
            Get
                Return A.C1
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Select Case Kind
                    Case 1 : Return A.Rows
                    Case 2 : Return A.Cols
                End Select
                Return CInt(CellCount)
            End Get
        End Property
        Public ReadOnly Property CountLarge As Object
            Get
                Return CellCount
            End Get
        End Property

        ' ---- sub-ranges ----
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, Ar, 0)
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, Ar, 1)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, Ar, 2)
            End Get
        End Property
        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Sheet, Ar.Select(Function(x) New Area(x.R1, 1, x.R2, A1.MaxCols)), 1)
            End Get
        End Property
        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, Ar.Select(Function(x) New Area(1, x.C1, A1.MaxRows, x.C2)), 2)
            End Get
        End Property
        Public ReadOnly Property Areas As Areas
            Get
                Return New Areas(Me)
            End Get
        End Property

        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Return ItemRange(RowIndex, ColumnIndex)
            End Get
            Set(value As Object)
                ItemRange(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        Friend Function ItemRange(RowIndex As Object, ColumnIndex As Object) As Range
            If TypeOf RowIndex Is String AndAlso Not IsNumeric(RowIndex) AndAlso Not Has(ColumnIndex) Then
                Dim s = CStr(RowIndex).Trim()
                If Kind = 2 AndAlso s.Replace("$", "").All(Function(ch) Char.IsLetter(ch) OrElse ch = ":"c) Then
                    Dim ab = s.Replace("$", "").Split(":"c)
                    Return New Range(Sheet, New Area(A.R1, A.C1 + A1.ColIndex(ab(0)) - 1, A.R2, A.C1 + A1.ColIndex(ab(ab.Length - 1)) - 1), 2)
                End If
                If Kind = 1 AndAlso s.Replace("$", "").All(Function(ch) Char.IsDigit(ch) OrElse ch = ":"c) Then
                    Dim ab = s.Replace("$", "").Split(":"c)
                    Return New Range(Sheet, New Area(A.R1 + CInt(ab(0)) - 1, A.C1, A.R1 + CInt(ab(ab.Length - 1)) - 1, A.C2), 1)
                End If
                Dim rel = Sheet.Range(s)
                Return rel.Offset(A.R1 - 1, A.C1 - 1)
            End If
            Dim i = CInt(RowIndex)
            If Has(ColumnIndex) Then
                Dim c = If(TypeOf ColumnIndex Is String AndAlso Not IsNumeric(ColumnIndex), A1.ColIndex(CStr(ColumnIndex).Replace("$", "")), CInt(ColumnIndex))
                Return CellRange(A.R1 + i - 1, A.C1 + c - 1)
            End If
            Select Case Kind
                Case 1
                    Return New Range(Sheet, New Area(A.R1 + i - 1, A.C1, A.R1 + i - 1, A.C2), 1)
                Case 2
                    Return New Range(Sheet, New Area(A.R1, A.C1 + i - 1, A.R2, A.C1 + i - 1), 2)
            End Select
            Dim w = A.Cols
            Return CellRange(A.R1 + (i - 1) \ w, A.C1 + (i - 1) Mod w)
        End Function

        Public ReadOnly Property Offset(Optional RowOffset As Object = Nothing, Optional ColumnOffset As Object = Nothing) As Range
            Get
                Dim dr = If(Has(RowOffset), CInt(RowOffset), 0), dc = If(Has(ColumnOffset), CInt(ColumnOffset), 0)
                For Each x In Ar
                    If x.R1 + dr < 1 OrElse x.R2 + dr > A1.MaxRows OrElse x.C1 + dc < 1 OrElse x.C2 + dc > A1.MaxCols Then Throw XlErr.Fail("Application-defined or object-defined error")
                Next
                Return New Range(Sheet, Ar.Select(Function(x) New Area(x.R1 + dr, x.C1 + dc, x.R2 + dr, x.C2 + dc)), 0)
            End Get
        End Property

        Public ReadOnly Property Resize(Optional RowSize As Object = Nothing, Optional ColumnSize As Object = Nothing) As Range
            Get
                Dim nr = If(Has(RowSize), CInt(RowSize), A.Rows), nc = If(Has(ColumnSize), CInt(ColumnSize), A.Cols)
                If nr < 1 OrElse nc < 1 OrElse A.R1 + nr - 1 > A1.MaxRows OrElse A.C1 + nc - 1 > A1.MaxCols Then Throw XlErr.Fail("Application-defined or object-defined error")
                Return New Range(Sheet, New Area(A.R1, A.C1, A.R1 + nr - 1, A.C1 + nc - 1))
            End Get
        End Property

        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Dim p = Sheet.EndFrom(A.R1, A.C1, Direction)
                Return CellRange(p(0), p(1))
            End Get
        End Property

        Public ReadOnly Property MergeArea As Range
            Get
                Dim m = Sheet.MergeAt(A.R1, A.C1)
                Return New Range(Sheet, If(m.HasValue, m.Value, New Area(A.R1, A.C1, A.R1, A.C1)))
            End Get
        End Property



        ' ---- values ----
        Private Function Grid(getter As Func(Of Integer, Integer, Object)) As Object
            Dim a0 = A
            If a0.Size = 1 Then Return getter(a0.R1, a0.C1)
            Dim g = DirectCast(Array.CreateInstance(GetType(Object), {a0.Rows, a0.Cols}, {1, 1}), Object(,))
            For Each kv In Sheet.StoredIn({a0})
                Dim rc = Sheet.KeyPos(kv.Key)
                g(rc(0) - a0.R1 + 1, rc(1) - a0.C1 + 1) = getter(rc(0), rc(1))
            Next
            Return g
        End Function

        Public Property Value(Optional RangeValueDataType As Object = Nothing) As Object
            Get
                ' In this stub RangeValueDataType is ignored and the plain cell values always come
                ' back, unlike Excel, which uses the argument to return other forms of the range's
                ' data, such as an XML spreadsheet.
                Return Grid(Function(r, c) Sheet.OutValue(r, c, False))
            End Get
            Set(v As Object)
                SetGrid(v, False)
            End Set
        End Property

        Public Property Value2 As Object
            Get
                Return Grid(Function(r, c) Sheet.OutValue(r, c, True))
            End Get
            Set(v As Object)
                SetGrid(v, False)
            End Set
        End Property

        Public Property Formula As Object
            Get
                Dim a0 = A
                If a0.Size = 1 Then Return Sheet.FormulaText(a0.R1, a0.C1)
                Dim g = DirectCast(Array.CreateInstance(GetType(Object), {a0.Rows, a0.Cols}, {1, 1}), Object(,))
                For r = 1 To a0.Rows
                    For c = 1 To a0.Cols
                        g(r, c) = ""
                    Next
                Next
                For Each kv In Sheet.StoredIn({a0})
                    Dim rc = Sheet.KeyPos(kv.Key)
                    g(rc(0) - a0.R1 + 1, rc(1) - a0.C1 + 1) = Sheet.FormulaText(rc(0), rc(1))
                Next
                Return g
            End Get
            Set(v As Object)
                SetGrid(v, True)
            End Set
        End Property

        Public Property FormulaR1C1 As Object
            Get
                Dim f = Formula, a0 = A
                If Not TypeOf f Is Object(,) Then Return A1.FormulaToR1C1(CStr(f), a0.R1, a0.C1)
                Dim g = DirectCast(f, Object(,))
                For r = 1 To a0.Rows
                    For c = 1 To a0.Cols
                        g(r, c) = A1.FormulaToR1C1(CStr(g(r, c)), a0.R1 + r - 1, a0.C1 + c - 1)
                    Next
                Next
                Return g
            End Get
            Set(v As Object)
                ' The text is stored exactly as if it were an A1 formula, with no R1C1-to-A1
                ' translation. Excel reads text assigned to FormulaR1C1 as R1C1 references.
                Formula = v
            End Set
        End Property

        Public Property FormulaArray As Object
            Get
                Return Sheet.FormulaText(A.R1, A.C1)
            End Get
            Set(v As Object)
                ' Each cell is written on its own, as Formula does, in this stub. Excel enters a
                ' single array formula that spans the whole range.
                SetGrid(v, True)
            End Set
        End Property


        Friend Sub SetGrid(v As Object, formulaMode As Boolean)
            Dim arr = TryCast(v, Array)
            If arr Is Nothing OrElse TypeOf v Is String Then
                Dim bigEmpty = (v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = ""))
                For Each a0 In Ar
                    If bigEmpty AndAlso a0.Size > 1 Then
                        For Each kv In Sheet.StoredIn({a0}).ToList()
                            Dim rc = Sheet.KeyPos(kv.Key)
                            Sheet.Enter(rc(0), rc(1), Nothing)
                        Next
                    Else
                        For r = a0.R1 To a0.R2
                            For c = a0.C1 To a0.C2
                                Sheet.Enter(r, c, v)
                            Next
                        Next
                    End If
                Next
                Sheet.Touch()
                Return
            End If
            Dim rows As Integer, cols As Integer, lb0 As Integer, lb1 As Integer
            If arr.Rank = 1 Then
                rows = 1 : cols = arr.Length : lb0 = 0 : lb1 = arr.GetLowerBound(0)
            Else
                rows = arr.GetLength(0) : cols = arr.GetLength(1) : lb0 = arr.GetLowerBound(0) : lb1 = arr.GetLowerBound(1)
            End If
            For Each a0 In Ar
                For i = 0 To a0.Rows - 1
                    For j = 0 To a0.Cols - 1
                        Dim ii = If(rows = 1, 0, i), jj = If(cols = 1, 0, j)
                        Dim x As Object
                        If ii >= rows OrElse jj >= cols Then
                            x = "#N/A"
                        ElseIf arr.Rank = 1 Then
                            x = arr.GetValue(lb1 + jj)
                        Else
                            x = arr.GetValue(lb0 + ii, lb1 + jj)
                        End If
                        Sheet.Enter(a0.R1 + i, a0.C1 + j, x)
                    Next
                Next
            Next
            Sheet.Touch()
        End Sub

        Public ReadOnly Property Text As Object
            Get
                If A.Size = 1 AndAlso Ar.Count = 1 Then Return Sheet.ShownText(A.R1, A.C1)
                Dim first As String = Nothing, stored As Long = 0
                For Each kv In Sheet.StoredIn(Ar)
                    stored += 1
                    Dim p = Sheet.KeyPos(kv.Key)
                    Dim t = Sheet.ShownText(p(0), p(1))
                    If first Is Nothing Then
                        first = t
                    ElseIf t <> first Then
                        Return DBNull.Value
                    End If
                Next
                If stored < CellCount AndAlso first IsNot Nothing AndAlso first <> "" Then Return DBNull.Value
                Return If(first, "")
            End Get
        End Property

        Public ReadOnly Property HasFormula As Object
            Get
                Return Uniform(Function(d) d.Formula IsNot Nothing)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Return Uniform(Function(d) d.F.NumberFormat)
            End Get
            Set(v As Object)
                WriteEach(Sub(d) d.W().NumberFormat = CStr(v))
            End Set
        End Property

        Public Property Locked As Object
            Get
                Return Uniform(Function(d) d.F.Locked)
            End Get
            Set(v As Object)
                WriteEach(Sub(d) d.W().Locked = CBool(v))
            End Set
        End Property


        Public Property HorizontalAlignment As Object
            Get
                Return Uniform(Function(d) d.F.HAlign)
            End Get
            Set(v As Object)
                WriteEach(Sub(d) d.W().HAlign = CInt(v))
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return Uniform(Function(d) d.F.VAlign)
            End Get
            Set(v As Object)
                WriteEach(Sub(d) d.W().VAlign = CInt(v))
            End Set
        End Property



        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property
        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property
        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property
        Public ReadOnly Property DisplayFormat As DisplayFormat
            Get
                Return New DisplayFormat(Me)
            End Get
        End Property
        Public ReadOnly Property Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Get
                ' Start and Length are ignored, so the object always covers the whole cell text.
                ' Excel's Characters is limited to the requested span of characters.
                Return New Characters(Function() CStr(Text), Sub(t) Value = t, Me)
            End Get
        End Property

        Public ReadOnly Property FormatConditions As FormatConditions
            Get
                Return New FormatConditions(Me)
            End Get
        End Property

        Public ReadOnly Property Comment As Comment
            Get
                Dim d = Sheet.CellAt(A.R1, A.C1)
                Return If(d Is Nothing, Nothing, d.Comment)
            End Get
        End Property

        Public Function AddComment(Optional Text As Object = Nothing) As Comment
            Dim d = Sheet.Ensure(A.R1, A.C1)
            If d.Comment IsNot Nothing Then Throw XlErr.Fail("AddComment method of Range class failed")
            d.Comment = New Comment(Sheet, A.R1, A.C1, If(Has(Text), CStr(Text), ""))
            Sheet.Touch()
            Return d.Comment
        End Function

        Public Sub ClearComments()
            For Each kv In Sheet.StoredIn(Ar).ToList()
                kv.Value.Comment = Nothing
            Next
            Sheet.Touch()
        End Sub

        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Return New Hyperlinks(Sheet, Me)
            End Get
        End Property

        ' ---- geometry ----
        Public Property ColumnWidth As Object
            Get
                Dim first As Double = Sheet.ColWidth(A.C1)
                For c = A.C1 To Math.Min(A.C2, A.C1 + 16383)
                    If Sheet.ColWidth(c) <> first Then Return DBNull.Value
                Next
                Return first
            End Get
            Set(v As Object)
                For Each x In Ar
                    For c = x.C1 To x.C2
                        Sheet.ColWidths(c) = CDbl(v)
                    Next
                Next
                Sheet.Touch()
            End Set
        End Property

        Public Property RowHeight As Object
            Get
                Dim first As Double = Sheet.RowHeight(A.R1)
                For r = A.R1 To Math.Min(A.R2, A.R1 + 100000)
                    If Sheet.RowHeight(r) <> first Then Return DBNull.Value
                Next
                Return first
            End Get
            Set(v As Object)
                For Each x In Ar
                    ' In this stub at most 100001 rows per area, counted from the area's first
                    ' row, get the height. Excel sets the height of every row in the range.
                    For r = x.R1 To Math.Min(x.R2, x.R1 + 100000)
                        Sheet.RowHeights(r) = CDbl(v)
                    Next
                Next
                Sheet.Touch()
            End Set
        End Property

        Private ReadOnly Property IsColumnWise As Boolean
            Get
                Return Kind = 2 OrElse (A.R1 = 1 AndAlso A.R2 = A1.MaxRows AndAlso Kind <> 1)
            End Get
        End Property

        Public Property Hidden As Object
            Get
                If IsColumnWise Then Return Enumerable.Range(A.C1, A.Cols).All(Function(c) Sheet.HiddenCols.Contains(c))
                Return Enumerable.Range(A.R1, A.Rows).All(Function(r) Sheet.HiddenRows.Contains(r))
            End Get
            Set(v As Object)
                Dim cw = IsColumnWise
                If Not cw AndAlso Kind <> 1 AndAlso Not (A.C1 = 1 AndAlso A.C2 = A1.MaxCols) Then Throw XlErr.Fail("Unable to set the Hidden property of the Range class")
                For Each x In Ar
                    If cw Then
                        For c = x.C1 To x.C2
                            If CBool(v) Then Sheet.HiddenCols.Add(c) Else Sheet.HiddenCols.Remove(c)
                        Next
                    Else
                        For r = x.R1 To x.R2
                            If CBool(v) Then Sheet.HiddenRows.Add(r) Else Sheet.HiddenRows.Remove(r)
                        Next
                    End If
                Next
                Sheet.Touch()
            End Set
        End Property

        Public ReadOnly Property Left As Object
            Get
                Return Sheet.ColLeft(A.C1)
            End Get
        End Property
        Public ReadOnly Property Top As Object
            Get
                Return Sheet.RowTop(A.R1)
            End Get
        End Property
        Public ReadOnly Property Width As Object
            Get
                Return Sheet.ColLeft(A.C2 + 1) - Sheet.ColLeft(A.C1)
            End Get
        End Property
        Public ReadOnly Property Height As Object
            Get
                Return Sheet.RowTop(A.R2 + 1) - Sheet.RowTop(A.R1)
            End Get
        End Property

        Public Function AutoFit() As Object
            For Each x In Ar
                If Kind = 1 OrElse (x.C1 = 1 AndAlso x.C2 = A1.MaxCols AndAlso Kind <> 2) Then
                    For r = x.R1 To Math.Min(x.R2, x.R1 + 100000)
                        ' In this stub row AutoFit only drops custom heights back to the default.
                        ' Excel measures the cell contents and fonts to choose each row's height.
                        Sheet.RowHeights.Remove(r)
                    Next
                Else
                    For c = x.C1 To x.C2
                        Dim longest = 0
                        For Each kv In Sheet.StoredIn({New Area(1, c, A1.MaxRows, c)})
                            Dim rc = Sheet.KeyPos(kv.Key)
                            If x.Contains(rc(0), rc(1)) Then longest = Math.Max(longest, Sheet.ShownText(rc(0), rc(1)).Length)
                        Next
                        ' Here the width is the character count of the longest shown text plus
                        ' 1.43, capped at 255. Excel measures the rendered text in its font.
                        If longest > 0 Then Sheet.ColWidths(c) = Math.Min(255, longest + 1.43) Else Sheet.ColWidths.Remove(c)
                    Next
                End If
            Next
            Sheet.Touch()
            Return True
        End Function

        ' ---- merging ----
        Public Property MergeCells As Object
            Get
                Dim any = False, all = True
                For Each x In Ar
                    Dim m = Sheet.MergeAt(x.R1, x.C1)
                    If m.HasValue Then any = True
                    If Not m.HasValue OrElse Not x.Inside(m.Value) Then all = False
                    If Sheet.Merges.Any(Function(mm) mm.Intersects(x)) Then any = True
                Next
                If all Then Return True
                Return If(any, CObj(DBNull.Value), False)
            End Get
            Set(v As Object)
                If CBool(v) Then Merge() Else UnMerge()
            End Set
        End Property

        Public Sub Merge(Optional Across As Object = Nothing)
            For Each x In Ar
                Dim parts As New List(Of Area)
                If Has(Across) AndAlso CBool(Across) Then
                    For r = x.R1 To x.R2
                        parts.Add(New Area(r, x.C1, r, x.C2))
                    Next
                Else
                    parts.Add(x)
                End If
                For Each p In parts
                    If p.Size = 1 Then Continue For
                    Sheet.Merges.RemoveAll(Function(m) m.Intersects(p))
                    For Each kv In Sheet.StoredIn({p}).ToList()
                        Dim rc = Sheet.KeyPos(kv.Key)
                        If rc(0) <> p.R1 OrElse rc(1) <> p.C1 Then kv.Value.Value = Nothing : kv.Value.Formula = Nothing
                    Next
                    Sheet.Merges.Add(p)
                Next
            Next
            Sheet.Touch()
        End Sub

        Public Sub UnMerge()
            For Each x In Ar
                Sheet.Merges.RemoveAll(Function(m) m.Intersects(x))
            Next
            Sheet.Touch()
        End Sub

        ' ---- clearing, inserting, deleting ----
        Public Function Clear() As Object
            For Each kv In Sheet.StoredIn(Ar).ToList()
                Sheet.RemoveCell(kv.Key)
            Next
            UnMerge()
            Sheet.Touch()
            Return True
        End Function

        Public Function ClearContents() As Object
            For Each kv In Sheet.StoredIn(Ar).ToList()
                kv.Value.Value = Nothing : kv.Value.Formula = Nothing
                If kv.Value.IsEmpty Then Sheet.RemoveCell(kv.Key)
            Next
            Sheet.Touch()
            Return True
        End Function

        Public Function ClearFormats() As Object
            For Each kv In Sheet.StoredIn(Ar).ToList()
                kv.Value.Fmt = Nothing
                If kv.Value.IsEmpty Then Sheet.RemoveCell(kv.Key)
            Next
            UnMerge()
            Sheet.Touch()
            Return True
        End Function

        ''' <summary>
        ''' CopyOrigin is ignored in this stub. Excel uses it to choose whether inserted cells take
        ''' their formatting from above/left or from below/right.
        ''' </summary>
        Public Function Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing) As Object
            For Each x In Ar.OrderByDescending(Function(q) q.R1).ThenByDescending(Function(q) q.C1)
                If x.C1 = 1 AndAlso x.C2 = A1.MaxCols Then
                    Sheet.ShiftCells(x, True, True)
                ElseIf x.R1 = 1 AndAlso x.R2 = A1.MaxRows Then
                    Sheet.ShiftCells(x, False, True)
                Else
                    Dim down = If(Has(Shift), CInt(Shift) = XlInsertShiftDirection.xlShiftDown, x.Cols >= x.Rows)
                    Sheet.ShiftCells(x, down, True)
                End If
            Next
            Return True
        End Function

        Public Function Delete(Optional Shift As Object = Nothing) As Object
            For Each x In Ar.OrderByDescending(Function(q) q.R1).ThenByDescending(Function(q) q.C1)
                If x.C1 = 1 AndAlso x.C2 = A1.MaxCols Then
                    Sheet.ShiftCells(x, True, False)
                ElseIf x.R1 = 1 AndAlso x.R2 = A1.MaxRows Then
                    Sheet.ShiftCells(x, False, False)
                Else
                    Dim up = If(Has(Shift), CInt(Shift) = XlDeleteShiftDirection.xlShiftUp, x.Cols >= x.Rows)
                    Sheet.ShiftCells(x, up, False)
                End If
            Next
            Return True
        End Function

        ' ---- copy and paste ----
        Public Function Copy(Optional Destination As Object = Nothing) As Object
            If TypeOf Destination Is Range Then
                DirectCast(Destination, Range).PasteFrom(Me, XlPasteType.xlPasteAll, False, False)
            Else
                ' In this stub nothing goes to the system clipboard: the Range object itself is
                ' held in a shared Application property. Excel places the copied data on the
                ' Windows clipboard.
                Global.Microsoft.Office.Interop.Excel.Application.Clipboard = Me
                Application.CutCopyMode = XlCutCopyMode.xlCopy
            End If
            Return True
        End Function

        Public Function PasteSpecial(Optional Paste As XlPasteType = XlPasteType.xlPasteAll, Optional Operation As XlPasteSpecialOperation = XlPasteSpecialOperation.xlPasteSpecialOperationNone,
                                     Optional SkipBlanks As Object = Nothing, Optional Transpose As Object = Nothing) As Object
            Dim src = Global.Microsoft.Office.Interop.Excel.Application.Clipboard
            If src Is Nothing Then Throw XlErr.Fail("PasteSpecial method of Range class failed")
            ' Operation is ignored, so pasted data always replaces the destination. Excel can add,
            ' subtract, multiply or divide the pasted values into the existing ones.
            PasteFrom(src, Paste, Has(SkipBlanks) AndAlso CBool(SkipBlanks), Has(Transpose) AndAlso CBool(Transpose))
            Return True
        End Function

        Friend Sub PasteFrom(src As Range, paste As XlPasteType, skipBlanks As Boolean, transpose As Boolean)
            Dim s = src.A
            Dim snap As New Dictionary(Of Long, CellData)
            For Each kv In src.Sheet.StoredIn({s})
                snap(kv.Key) = kv.Value.Copy()
                snap(kv.Key).Comment = kv.Value.Comment
            Next
            If paste = XlPasteType.xlPasteColumnWidths Then
                For c = 0 To s.Cols - 1
                    If src.Sheet.ColWidths.ContainsKey(s.C1 + c) Then Sheet.ColWidths(A.C1 + c) = src.Sheet.ColWidths(s.C1 + c) Else Sheet.ColWidths.Remove(A.C1 + c)
                Next
                Sheet.Touch()
                Return
            End If
            For i = 0 To s.Rows - 1
                For j = 0 To s.Cols - 1
                    Dim sd As CellData = Nothing
                    snap.TryGetValue(src.Sheet.Key(s.R1 + i, s.C1 + j), sd)
                    If skipBlanks AndAlso (sd Is Nothing OrElse Not sd.HasContent) Then Continue For
                    Dim tr = A.R1 + If(transpose, j, i), tc = A.C1 + If(transpose, i, j)
                    If tr > A1.MaxRows OrElse tc > A1.MaxCols Then Continue For
                    Dim d = Sheet.Ensure(tr, tc)
                    Select Case paste
                        Case XlPasteType.xlPasteValues, XlPasteType.xlPasteValuesAndNumberFormats
                            d.Formula = Nothing
                            d.Value = If(sd Is Nothing, Nothing, src.Sheet.CellValue(s.R1 + i, s.C1 + j))
                            If paste = XlPasteType.xlPasteValuesAndNumberFormats Then d.W().NumberFormat = If(sd Is Nothing, "General", sd.F.NumberFormat)
                        Case XlPasteType.xlPasteFormats
                            d.Fmt = If(sd Is Nothing OrElse sd.Fmt Is Nothing, Nothing, sd.Fmt.Clone())
                        Case XlPasteType.xlPasteFormulas, XlPasteType.xlPasteFormulasAndNumberFormats
                            d.Value = If(sd Is Nothing, Nothing, sd.Value) : d.Formula = If(sd Is Nothing, Nothing, sd.Formula)
                            If paste = XlPasteType.xlPasteFormulasAndNumberFormats Then d.W().NumberFormat = If(sd Is Nothing, "General", sd.F.NumberFormat)
                        Case XlPasteType.xlPasteComments
                            d.Comment = If(sd Is Nothing OrElse sd.Comment Is Nothing, Nothing, New Comment(Sheet, tr, tc, sd.Comment.Text()))
                        Case Else
                            d.Value = If(sd Is Nothing, Nothing, sd.Value) : d.Formula = If(sd Is Nothing, Nothing, sd.Formula)
                            If paste <> XlPasteType.xlPasteAllExceptBorders OrElse sd Is Nothing OrElse sd.Fmt Is Nothing Then
                                d.Fmt = If(sd Is Nothing OrElse sd.Fmt Is Nothing, Nothing, sd.Fmt.Clone())
                            Else
                                d.Fmt = sd.Fmt.Clone() : d.Fmt.Borders.Clear()
                            End If
                            d.Comment = If(sd Is Nothing OrElse sd.Comment Is Nothing, Nothing, New Comment(Sheet, tr, tc, sd.Comment.Text()))
                    End Select
                    If d.IsEmpty Then Sheet.RemoveCell(Sheet.Key(tr, tc))
                Next
            Next
            Sheet.Touch()
        End Sub

        ' ---- selection ----
        Public Function [Select](Optional Replace As Object = Nothing) As Object
            If Sheet.Application.ActiveSheet IsNot Sheet Then Throw XlErr.Fail("Select method of Range class failed")
            Dim sel = New Range(Sheet, Ar, 0)
            Dim ac = Sheet.ActiveCellPos
            If Not sel.Ar.Any(Function(x) x.Contains(ac(0), ac(1))) Then Sheet.ActiveCellPos = {A.R1, A.C1}
            Sheet.SelectionObj = sel
            Sheet.Application.RaiseSheetSelectionChange(Sheet, sel)
            Return True
        End Function

        Public Function Activate() As Object
            If Sheet.Application.ActiveSheet IsNot Sheet Then Throw XlErr.Fail("Activate method of Range class failed")
            Dim cur = TryCast(Sheet.SelectionObj, Range)
            If A.Size = 1 AndAlso Ar.Count = 1 AndAlso cur IsNot Nothing AndAlso cur.Ar.Any(Function(x) x.Contains(A.R1, A.C1)) Then
                Sheet.ActiveCellPos = {A.R1, A.C1}
            Else
                [Select]()
                Sheet.ActiveCellPos = {A.R1, A.C1}
            End If
            Return True
        End Function


        ' ---- queries ----
        Public Function SpecialCells(Type As XlCellType, Optional Value As Object = Nothing) As Range
            ' As Excel does, SpecialCells on a single cell answers for the sheet's whole used range.
            Dim used = Sheet.UsedArea()
            If CellCount = 1 AndAlso Type <> XlCellType.xlCellTypeLastCell AndAlso used.HasValue AndAlso used.Value.Size > 1 Then Return Sheet.UsedRange.SpecialCells(Type, Value)
            Dim found As New List(Of Integer())
            Select Case Type
                Case XlCellType.xlCellTypeVisible
                    Dim res As New List(Of Area)
                    For Each x In Ar
                        Dim rowRuns = Runs(x.R1, x.R2, Sheet.HiddenRows), colRuns = Runs(x.C1, x.C2, Sheet.HiddenCols)
                        For Each rr In rowRuns
                            For Each cc In colRuns
                                res.Add(New Area(rr(0), cc(0), rr(1), cc(1)))
                            Next
                        Next
                    Next
                    If res.Count = 0 Then Throw New COMException("No cells were found.", &H800A03EC)
                    Return New Range(Sheet, res)
                Case XlCellType.xlCellTypeLastCell
                    Dim u = Sheet.UsedArea()
                    Return If(u.HasValue, CellRange(u.Value.R2, u.Value.C2), CellRange(1, 1))
                Case XlCellType.xlCellTypeBlanks
                    Dim u = Sheet.UsedArea()
                    If u.HasValue Then
                        For Each x In Ar
                            If Not x.Intersects(u.Value) Then Continue For
                            Dim y = x.Intersect(u.Value)
                            For r = y.R1 To y.R2
                                For c = y.C1 To y.C2
                                    Dim d = Sheet.CellAt(r, c)
                                    If d Is Nothing OrElse Not d.HasContent Then found.Add({r, c})
                                Next
                            Next
                        Next
                    End If
                ' In this stub both types return every cell under any conditional format. Excel's
                ' xlCellTypeSameFormatConditions returns only cells whose conditions match those
                ' of the active cell.
                Case XlCellType.xlCellTypeAllFormatConditions, XlCellType.xlCellTypeSameFormatConditions
                    For Each fc In Sheet.Conditions
                        For Each x In Ar
                            For Each y In fc.Areas
                                If x.Intersects(y) Then
                                    Dim z = x.Intersect(y)
                                    If z.Size > 1000000 Then
                                        Dim u = Sheet.UsedArea()
                                        If u.HasValue AndAlso u.Value.Intersects(z) Then z = z.Intersect(u.Value) Else Continue For
                                    End If
                                    For r = z.R1 To z.R2
                                        For c = z.C1 To z.C2
                                            found.Add({r, c})
                                        Next
                                    Next
                                End If
                            Next
                        Next
                    Next
                ' Cell types not handled here, such as data-validation types, never match, so they
                ' end in the "No cells were found." error. Excel returns the matching cells for
                ' those types.
                Case Else
                    Dim wanted = If(Has(Value), CInt(Value), 23)
                    For Each kv In Sheet.StoredIn(Ar)
                        Dim rc = Sheet.KeyPos(kv.Key), d = kv.Value
                        Dim ok = False
                        Select Case Type
                            Case XlCellType.xlCellTypeConstants, XlCellType.xlCellTypeFormulas
                                If (Type = XlCellType.xlCellTypeFormulas) = (d.Formula IsNot Nothing) AndAlso d.HasContent Then
                                    Dim v = Sheet.CellValue(rc(0), rc(1))
                                    Dim cls = If(TypeOf v Is CellError, 16, If(TypeOf v Is Boolean, 4, If(TypeOf v Is String, 2, 1)))
                                    ok = v IsNot Nothing AndAlso (wanted And cls) <> 0
                                    If Type = XlCellType.xlCellTypeFormulas AndAlso v Is Nothing Then ok = (wanted And 2) <> 0
                                End If
                            Case XlCellType.xlCellTypeComments
                                ok = d.Comment IsNot Nothing
                        End Select
                        If ok Then found.Add(rc)
                    Next
            End Select
            If found.Count = 0 Then Throw New COMException("No cells were found.", &H800A03EC)
            Return New Range(Sheet, Sheet.Pack(found))
        End Function

        Private Shared Function Runs(a As Integer, b As Integer, hidden As HashSet(Of Integer)) As List(Of Integer())
            Dim res As New List(Of Integer())
            If hidden.Count = 0 OrElse Not hidden.Any(Function(h) h >= a AndAlso h <= b) Then
                res.Add({a, b})
                Return res
            End If
            Dim start = -1
            For i = a To b
                If Not hidden.Contains(i) Then
                    If start < 0 Then start = i
                ElseIf start >= 0 Then
                    res.Add({start, i - 1}) : start = -1
                End If
            Next
            If start >= 0 Then res.Add({start, b})
            Return res
        End Function

        Public Function Find(What As Object, Optional After As Object = Nothing, Optional LookIn As Object = Nothing, Optional LookAt As Object = Nothing,
                             Optional SearchOrder As Object = Nothing, Optional SearchDirection As XlSearchDirection = XlSearchDirection.xlNext,
                             Optional MatchCase As Object = Nothing, Optional MatchByte As Object = Nothing, Optional SearchFormat As Object = Nothing) As Range
            ' MatchByte and SearchFormat are ignored in this stub. Excel, when SearchFormat is
            ' true, also requires cells to match Application.FindFormat.
            Dim s As New FindState With {.What = What, .LookIn = LookIn, .LookAt = LookAt, .SearchOrder = SearchOrder, .Direction = SearchDirection, .MatchCase = MatchCase}
            If TypeOf s.What Is Range Then s.What = DirectCast(s.What, Range).Value
            Dim l = Sheet.Application.LastFind
            If Not Has(s.LookIn) Then s.LookIn = If(l Is Nothing, XlFindLookIn.xlFormulas, l.LookIn)
            If Not Has(s.LookAt) Then s.LookAt = If(l Is Nothing, XlLookAt.xlPart, l.LookAt)
            If Not Has(s.SearchOrder) Then s.SearchOrder = If(l Is Nothing, XlSearchOrder.xlByRows, l.SearchOrder)
            If Not Has(s.MatchCase) Then s.MatchCase = If(l Is Nothing, False, l.MatchCase)
            s.Scope = Me
            Sheet.Application.LastFind = s
            Return FindFrom(s, After, s.Direction = XlSearchDirection.xlPrevious)
        End Function

        Public Function FindNext(Optional After As Object = Nothing) As Range
            Dim s = Sheet.Application.LastFind
            If s Is Nothing Then Return Nothing
            Return FindFrom(s, After, False)
        End Function


        Private Function FindFrom(s As FindState, after As Object, backwards As Boolean) As Range
            Dim byCols = CInt(s.SearchOrder) = XlSearchOrder.xlByColumns
            Dim cand As New List(Of Integer())
            For Each kv In Sheet.StoredIn(Ar)
                If kv.Value.HasContent OrElse CInt(s.LookIn) = XlFindLookIn.xlComments Then cand.Add(Sheet.KeyPos(kv.Key))
            Next
            Dim order = Function(p As Integer()) As Long
                            Return If(byCols, CLng(p(1)) * (A1.MaxRows + 1) + p(0), CLng(p(0)) * (A1.MaxCols + 1) + p(1))
                        End Function
            cand = cand.OrderBy(order).ToList()
            If backwards Then cand.Reverse()
            Dim start As Integer()
            If TypeOf after Is Range Then
                start = {DirectCast(after, Range).Row, DirectCast(after, Range).Column}
            ElseIf Has(after) AndAlso IsNumeric(after) Then
                Dim r = ItemRange(CInt(after), Nothing) : start = {r.Row, r.Column}
            Else
                start = {A.R1, A.C1}
            End If
            Dim key0 = order(start)
            Dim rotated = cand.Where(Function(p) If(backwards, order(p) < key0, order(p) > key0)).Concat(cand.Where(Function(p) If(backwards, order(p) >= key0, order(p) <= key0))).ToList()
            Dim what = If(s.What Is Nothing, "", CStr(If(TypeOf s.What Is Date, XlFormat.Show(CDate(s.What).ToOADate(), "m/d/yyyy"), s.What)))
            Dim cmp = If(Has(s.MatchCase) AndAlso CBool(s.MatchCase), StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            For Each p In rotated
                Dim text As String
                Select Case CInt(s.LookIn)
                    Case XlFindLookIn.xlValues : text = Sheet.ShownText(p(0), p(1))
                    Case XlFindLookIn.xlComments
                        Dim d = Sheet.CellAt(p(0), p(1))
                        If d Is Nothing OrElse d.Comment Is Nothing Then Continue For
                        text = d.Comment.Text()
                    Case Else : text = Sheet.FormulaText(p(0), p(1))
                End Select
                If Matches(text, what, CInt(s.LookAt) = XlLookAt.xlWhole, cmp) Then Return CellRange(p(0), p(1))
            Next
            Return Nothing
        End Function

        ' ---- filtering ----
        Public Function AutoFilter(Optional Field As Object = Nothing, Optional Criteria1 As Object = Nothing, Optional [Operator] As XlAutoFilterOperator = XlAutoFilterOperator.xlAnd,
                                   Optional Criteria2 As Object = Nothing, Optional VisibleDropDown As Object = Nothing) As Object
            ' VisibleDropDown is ignored in this stub. Excel hides the field's drop-down arrow
            ' when it is False.
            If Not Has(Field) Then
                If Sheet.AutoFilterMode Then
                    Sheet.AutoFilterMode = False
                Else
                    Sheet.StartFilter(If(A.Size = 1, Sheet.RegionAround(A.R1, A.C1), A))
                End If
                Return True
            End If
            If Not Sheet.AutoFilterMode Then Sheet.StartFilter(If(A.Size = 1, Sheet.RegionAround(A.R1, A.C1), A))
            Sheet.ApplyFilter(CInt(Field), Criteria1, [Operator], Criteria2)
            Return True
        End Function


        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items().GetEnumerator()
        End Function

        Private Iterator Function Items() As IEnumerable(Of Range)
            Select Case Kind
                Case 1
                    For Each x In Ar
                        For r = x.R1 To x.R2
                            Yield New Range(Sheet, New Area(r, x.C1, r, x.C2), 1)
                        Next
                    Next
                Case 2
                    For Each x In Ar
                        For c = x.C1 To x.C2
                            Yield New Range(Sheet, New Area(x.R1, c, x.R2, c), 2)
                        Next
                    Next
                Case Else
                    For Each p In Positions()
                        Yield New Range(Sheet, New Area(p(0), p(1), p(0), p(1)))
                    Next
            End Select
        End Function
    End Class

    Friend Class FindState
        Public What As Object, LookIn As Object, LookAt As Object, SearchOrder As Object, MatchCase As Object
        Public Direction As XlSearchDirection
        Public Scope As Range
    End Class

    Public Class Areas
        Implements IEnumerable
        Private ReadOnly _r As Range
        Friend Sub New(r As Range)
            _r = r
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _r.Ar.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As Range
            Get
                ' An index outside 1 to Count surfaces here as the List indexer's
                ' ArgumentOutOfRangeException. Excel raises a COM error instead.
                Return New Range(_r.Sheet, _r.Ar(Index - 1))
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return _r.Application
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return _r
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _r.Ar.Select(Function(x) New Range(_r.Sheet, x)).ToList().GetEnumerator()
        End Function
    End Class

End Namespace
