' Stand-in for Excel's object model: comments, hyperlinks, shapes and pictures, Forms check boxes / option buttons,
' drawing-object collections, chart/pivot collections (always empty here), names and publish objects.
Imports System.Collections

Namespace Microsoft.Office.Interop.Excel

    ' ---- comments ----
    Public Class Comment
        Private ReadOnly _ws As Worksheet
        Private _r As Integer, _c As Integer
        Private _text As String
        Private ReadOnly _shape As Shape
        Friend Sub New(ws As Worksheet, r As Integer, c As Integer, text As String)
            _ws = ws : _r = r : _c = c : _text = text
            _shape = New Shape(ws, ShapeKind.Comment, "Comment " & r & "_" & c)
            _shape.Left = CSng(ws.ColLeft(c + 1) + 11) : _shape.Top = CSng(Math.Max(0, ws.RowTop(r) - 7)) : _shape.Width = 108 : _shape.Height = 59.25F
            _shape.Visible = 0
        End Sub
        Friend Sub SetPos(r As Integer, c As Integer)
            _r = r : _c = c
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return _ws.Application
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return New Range(_ws, New Area(_r, _c, _r, _c))
            End Get
        End Property
        Public Function Text(Optional NewText As Object = Nothing, Optional Start As Object = Nothing, Optional Overwrite As Object = Nothing) As String
            If Has(NewText) Then
                Dim t = CStr(NewText)
                If Has(Start) AndAlso CInt(Start) > 1 Then
                    Dim st = Math.Min(CInt(Start) - 1, _text.Length)
                    ' When Overwrite is omitted, the text after Start is dropped, whereas Excel's
                    ' default (False) inserts the new text. When Start is 1 or omitted, the stub
                    ' replaces the whole text whatever Overwrite says.
                    _text = _text.Substring(0, st) & t & If(Has(Overwrite) AndAlso Not CBool(Overwrite), _text.Substring(st), "")
                Else
                    _text = t
                End If
                _ws.Touch()
            End If
            Return _text
        End Function
        Public Property Visible As Boolean
            Get
                Return CInt(_shape.Visible) <> 0
            End Get
            Set(v As Boolean)
                _shape.Visible = If(v, -1, 0)
            End Set
        End Property
        Public ReadOnly Property Shape As Shape
            Get
                Return _shape
            End Get
        End Property
        Public Sub Delete()
            Dim d = _ws.CellAt(_r, _c)
            If d IsNot Nothing AndAlso d.Comment Is Me Then
                d.Comment = Nothing
                If d.IsEmpty Then _ws.RemoveCell(_ws.Key(_r, _c))
            End If
            _ws.Touch()
        End Sub
    End Class

    Public Class Comments
        Implements IEnumerable
        Private ReadOnly _ws As Worksheet
        Friend Sub New(ws As Worksheet)
            _ws = ws
        End Sub
        Friend Function List() As List(Of Comment)
            Return _ws.Store_.Where(Function(kv) kv.Value.Comment IsNot Nothing).
                OrderBy(Function(kv) _ws.KeyPos(kv.Key)(1)).ThenBy(Function(kv) _ws.KeyPos(kv.Key)(0)).Select(Function(kv) kv.Value.Comment).ToList()
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Integer) As Comment
            Get
                Return List()(Index - 1)
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return _ws.Application
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function
    End Class

    ' ---- hyperlinks ----
    Public Class Hyperlink
        Private _ws As Worksheet
        Private _r As Integer, _c As Integer
        Friend Sub New(ws As Worksheet, r As Integer, c As Integer)
            _ws = ws : _r = r : _c = c
        End Sub
        Friend Sub SetPos(ws As Worksheet, r As Integer, c As Integer)
            _ws = ws : _r = r : _c = c
        End Sub
        Friend Function CloneFor(ws As Worksheet) As Hyperlink
            Return New Hyperlink(ws, _r, _c) With {.Address = Address, .SubAddress = SubAddress, .ScreenTip = ScreenTip}
        End Function
        Public Property Address As String = ""
        Public Property SubAddress As String = ""
        Public Property ScreenTip As String = ""
        Public ReadOnly Property Name As String
            Get
                Return If(Address <> "", Address, SubAddress)
            End Get
        End Property
        Public ReadOnly Property Range As Range
            Get
                Return New Range(_ws, New Area(_r, _c, _r, _c))
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return Range
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return _ws.Application
            End Get
        End Property
        Public Sub Delete()
            Dim d = _ws.CellAt(_r, _c)
            If d IsNot Nothing AndAlso d.Hyperlink Is Me Then
                d.Hyperlink = Nothing
                If d.IsEmpty Then _ws.RemoveCell(_ws.Key(_r, _c))
            End If
            _ws.Touch()
        End Sub
    End Class

    Public Class Hyperlinks
        Implements IEnumerable
        Private ReadOnly _ws As Worksheet
        Private ReadOnly _r As Range
        Friend Sub New(ws As Worksheet, r As Range)
            _ws = ws : _r = r
        End Sub
        Private Function List() As List(Of Hyperlink)
            Dim cells = If(_r Is Nothing, _ws.Store_.OrderBy(Function(kv) kv.Key).ToList(), _ws.StoredIn(_r.Ar))
            Return cells.Where(Function(kv) kv.Value.Hyperlink IsNot Nothing).Select(Function(kv) kv.Value.Hyperlink).ToList()
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Hyperlink
            Get
                Return List()(CInt(Index) - 1)
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return _ws.Application
            End Get
        End Property
        Public Function Add(Anchor As Object, Address As String, Optional SubAddress As Object = Nothing, Optional ScreenTip As Object = Nothing,
                            Optional TextToDisplay As Object = Nothing) As Object
            Dim a = TryCast(Anchor, Range)
            If a Is Nothing Then Throw XlErr.Fail("Add method of Hyperlinks class failed")
            Dim ws = a.Sheet
            Dim h As New Hyperlink(ws, a.Row, a.Column) With {.Address = If(Address, ""), .SubAddress = If(Has(SubAddress), CStr(SubAddress), ""),
                                                               .ScreenTip = If(Has(ScreenTip), CStr(ScreenTip), "")}
            Dim d = ws.Ensure(a.Row, a.Column)
            d.Hyperlink = h
            If Has(TextToDisplay) Then
                ws.Enter(a.Row, a.Column, CStr(TextToDisplay))
            ElseIf Not d.HasContent Then
                ws.Enter(a.Row, a.Column, If(h.Address <> "", h.Address, h.SubAddress))
            End If
            Dim f = d.W()
            f.FontColor = 12673797 : f.Underline = XlUnderlineStyle.xlUnderlineStyleSingle
            ws.Touch()
            Return h
        End Function
        Public Sub Delete()
            For Each h In List()
                h.Delete()
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function
    End Class

    ' ---- shapes and form controls ----
    Friend Enum ShapeKind
        Picture
        CheckBox
        OptionButton
        Comment
        Other
    End Enum

    Public Class Shape
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Kind As ShapeKind
        Friend Control As Object
        Friend Picture As Byte() ' a picture's file, kept with the workbook
        Private Shared _ids As Integer
        Friend Sub New(ws As Worksheet, kind As ShapeKind, name As String)
            Sheet = ws : Me.Kind = kind : Me.Name = name
            _ids += 1 : ID = _ids
        End Sub
        Friend Function CloneFor(ws As Worksheet) As Shape
            Dim s As New Shape(ws, Kind, Name) With {.Left = Left, .Top = Top, .Width = Width, .Height = Height, .Picture = Picture, .Visible = Visible}
            If TypeOf Control Is CheckBox Then s.Control = New CheckBox(s) With {.Caption = DirectCast(Control, CheckBox).Caption, .Value = DirectCast(Control, CheckBox).Value}
            If TypeOf Control Is OptionButton Then s.Control = New OptionButton(s) With {.Caption = DirectCast(Control, OptionButton).Caption, .Value = DirectCast(Control, OptionButton).Value}
            Return s
        End Function
        Public Property Name As String
        Public ReadOnly Property ID As Integer
        ' A shape sits at a place in its top-left cell and moves with that cell, as in Excel, when sizes change.
        Private _r As Integer, _c As Integer, _dx As Double, _dy As Double
        Public Property Left As Single
            Get
                Return CSng(Sheet.ColLeft(_c) + _dx)
            End Get
            Set(v As Single)
                _c = Sheet.CellAtPoint(v, 0)(1) : _dx = v - Sheet.ColLeft(_c)
            End Set
        End Property
        Public Property Top As Single
            Get
                Return CSng(Sheet.RowTop(_r) + _dy)
            End Get
            Set(v As Single)
                _r = Sheet.CellAtPoint(0, v)(0) : _dy = v - Sheet.RowTop(_r)
            End Set
        End Property
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As Integer = -1
        Public ReadOnly Property Type As Integer
            Get
                Select Case Kind
                    Case ShapeKind.Picture : Return 13
                    Case ShapeKind.CheckBox, ShapeKind.OptionButton : Return 8
                    Case ShapeKind.Comment : Return 4
                End Select
                Return 1
            End Get
        End Property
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
        Public ReadOnly Property TopLeftCell As Range
            Get
                Return New Range(Sheet, New Area(_r, _c, _r, _c))
            End Get
        End Property
        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return New TextFrame(Me)
            End Get
        End Property
        ''' <summary>
        ''' Replace is ignored, so the shape, or its form control, always becomes the whole
        ''' selection. In Excel, passing False adds the shape to the current selection instead.
        ''' </summary>
        Public Sub [Select](Optional Replace As Object = Nothing)
            Sheet.SelectionObj = If(Control, Me)
        End Sub
        Public Sub Delete()
            Sheet.ShapeList.Remove(Me)
            If Sheet.SelectionObj Is Me OrElse (Control IsNot Nothing AndAlso Sheet.SelectionObj Is Control) Then
                Dim p = Sheet.ActiveCellPos
                Sheet.SelectionObj = New Range(Sheet, New Area(p(0), p(1), p(0), p(1)))
            End If
            Sheet.Touch()
        End Sub
    End Class

    Public Class TextFrame
        Private ReadOnly _s As Shape
        Friend Sub New(s As Shape)
            _s = s
        End Sub
        Public Property AutoSize As Boolean
        Public Function Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            ' Start and Length are ignored. A shape with no Forms control reads as an empty string
            ' and drops writes, so a comment's text can't be reached here. In Excel,
            ' Shape.TextFrame.Characters.Text on a comment's shape gives the comment text.
            Dim cb = TryCast(_s.Control, FormControl)
            Return New Characters(Function() If(cb Is Nothing, "", cb.Caption), Sub(t) If cb IsNot Nothing Then cb.Caption = t, Nothing)
        End Function
    End Class

    Public Class Shapes
        Implements IEnumerable
        Private ReadOnly _ws As Worksheet
        Friend Sub New(ws As Worksheet)
            _ws = ws
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _ws.ShapeList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Shape
            Get
                If TypeOf Index Is String Then Return _ws.ShapeList.First(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _ws.ShapeList(CInt(Index) - 1)
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return _ws.Application
            End Get
        End Property
        ' LinkToFile / SaveWithDocument take MsoTriState values; Width/Height -1 keep the picture's own size.
        Public Function AddPicture(Filename As String, LinkToFile As Object, SaveWithDocument As Object, Left As Single, Top As Single,
                                   Optional Width As Single = -1, Optional Height As Single = -1) As Shape
            Filename = NativePath(Filename)
            If Not IO.File.Exists(Filename) Then Throw XlErr.Fail("The specified file wasn't found.")
            ' LinkToFile and SaveWithDocument are ignored, and the file's bytes are always kept
            ' with the workbook. In Excel, LinkToFile set to msoTrue links to the file rather than
            ' only embedding it.
            Dim s As New Shape(_ws, ShapeKind.Picture, "Picture " & (_ws.ShapeList.Count + 1)) With {.Left = Left, .Top = Top, .Picture = IO.File.ReadAllBytes(Filename)}
            If Width < 0 OrElse Height < 0 Then
                Try
                    Using img = System.Drawing.Image.FromFile(Filename)
                        If Width < 0 Then Width = img.Width * 0.75F
                        If Height < 0 Then Height = img.Height * 0.75F
                    End Using
                Catch
                    If Width < 0 Then Width = 100
                    If Height < 0 Then Height = 100
                End Try
            End If
            s.Width = Width : s.Height = Height
            _ws.ShapeList.Add(s)
            _ws.Touch()
            Return s
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _ws.ShapeList.ToList().GetEnumerator()
        End Function
    End Class

    ' The part Forms check boxes and option buttons share.
    Public MustInherit Class FormControl
        Friend ReadOnly Shape As Shape
        Friend Sub New(s As Shape)
            Shape = s
        End Sub
        Public ReadOnly Property Application As Application
            Get
                Return Shape.Sheet.Application
            End Get
        End Property
        Public ReadOnly Property Parent As Object
            Get
                Return Shape.Sheet
            End Get
        End Property
        Public Property Name As String
            Get
                Return Shape.Name
            End Get
            Set(v As String)
                Shape.Name = v
            End Set
        End Property
        Public Property Caption As String = ""
        Public Property Text As String
            Get
                Return Caption
            End Get
            Set(v As String)
                Caption = v
            End Set
        End Property
        Public Property Value As Object = -4146
        Public Property Left As Double
            Get
                Return Shape.Left
            End Get
            Set(v As Double)
                Shape.Left = CSng(v)
            End Set
        End Property
        Public Property Top As Double
            Get
                Return Shape.Top
            End Get
            Set(v As Double)
                Shape.Top = CSng(v)
            End Set
        End Property
        Public Property Width As Double
            Get
                Return Shape.Width
            End Get
            Set(v As Double)
                Shape.Width = CSng(v)
            End Set
        End Property
        Public Property Height As Double
            Get
                Return Shape.Height
            End Get
            Set(v As Double)
                Shape.Height = CSng(v)
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return Shape.Visible <> 0
            End Get
            Set(v As Boolean)
                Shape.Visible = If(v, -1, 0)
            End Set
        End Property
        Public ReadOnly Property TopLeftCell As Range
            Get
                Return Shape.TopLeftCell
            End Get
        End Property
        ''' <summary>
        ''' Start and Length are ignored, so this always covers the whole caption rather than the
        ''' part that Excel's Characters(Start, Length) would return.
        ''' </summary>
        Public ReadOnly Property Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Get
                Return New Characters(Function() Caption, Sub(t) Caption = t, Nothing)
            End Get
        End Property
        Public Function [Select](Optional Replace As Object = Nothing) As Object
            Shape.Sheet.SelectionObj = Me
            Return True
        End Function
        Public Function Delete() As Object
            Shape.Delete()
            Return True
        End Function
    End Class

    Public Class CheckBox
        Inherits FormControl
        Friend Sub New(s As Shape)
            MyBase.New(s)
        End Sub
    End Class

    Public Class OptionButton
        Inherits FormControl
        Friend Sub New(s As Shape)
            MyBase.New(s)
        End Sub
    End Class

    ' CheckBoxes() / OptionButtons() of a sheet; enumeration works on a snapshot, so Delete inside For Each is fine.
    Public MustInherit Class FormControls
        Implements IEnumerable
        Friend ReadOnly Sheet As Worksheet
        Private ReadOnly _kind As ShapeKind
        Friend Sub New(ws As Worksheet, kind As ShapeKind)
            Sheet = ws : _kind = kind
        End Sub
        Friend Function List() As List(Of FormControl)
            Return Sheet.ShapeList.Where(Function(s) s.Kind = _kind).Select(Function(s) DirectCast(s.Control, FormControl)).ToList()
        End Function
        Public ReadOnly Property Application As Application
            Get
                Return Sheet.Application
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return List().First(Function(c) String.Equals(c.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return List()(CInt(Index) - 1)
            End Get
        End Property
        Public Function Add(Left As Double, Top As Double, Width As Double, Height As Double) As Object
            Dim n = Sheet.ShapeList.Count + 1
            Dim s As New Shape(Sheet, _kind, If(_kind = ShapeKind.CheckBox, "Check Box ", "Option Button ") & n) With {.Left = CSng(Left), .Top = CSng(Top), .Width = CSng(Width), .Height = CSng(Height)}
            Dim c As FormControl = If(_kind = ShapeKind.CheckBox, CType(New CheckBox(s), FormControl), New OptionButton(s))
            c.Caption = s.Name
            s.Control = c
            Sheet.ShapeList.Add(s)
            Sheet.Touch()
            Return c
        End Function
        Public Function Delete() As Object
            For Each c In List()
                c.Delete()
            Next
            Return True
        End Function
        Public Function [Select](Optional Replace As Object = Nothing) As Object
            ' Only the first control is selected and Replace is ignored, while Excel's Select on a
            ' CheckBoxes or OptionButtons collection selects every control in it.
            Dim l = List()
            If l.Count > 0 Then l(0).Select()
            Return True
        End Function
        Public WriteOnly Property Caption As String
            Set(v As String)
                For Each c In List()
                    c.Caption = v
                Next
            End Set
        End Property
        Public WriteOnly Property Text As String
            Set(v As String)
                Caption = v
            End Set
        End Property
        Public WriteOnly Property Value As Object
            Set(v As Object)
                For Each c In List()
                    c.Value = v
                Next
            End Set
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function
    End Class

    Public Class CheckBoxes
        Inherits FormControls
        Friend Sub New(ws As Worksheet)
            MyBase.New(ws, ShapeKind.CheckBox)
        End Sub
    End Class

    Public Class OptionButtons
        Inherits FormControls
        Friend Sub New(ws As Worksheet)
            MyBase.New(ws, ShapeKind.OptionButton)
        End Sub
    End Class

    ' Pictures() / DrawingObjects(): the sheet's shapes of a kind, as Shape objects.
    Public Class DrawingObjects
        Implements IEnumerable
        Private ReadOnly _ws As Worksheet
        Private ReadOnly _filter As Func(Of Shape, Boolean)
        Friend Sub New(ws As Worksheet, filter As Func(Of Shape, Boolean))
            _ws = ws : _filter = filter
        End Sub
        Private Function List() As List(Of Shape)
            Return _ws.ShapeList.Where(_filter).ToList()
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim s = List()(CInt(Index) - 1)
                Return If(s.Control, s)
            End Get
        End Property
        Public Property Visible As Boolean
            Get
                Return List().All(Function(s) s.Visible <> 0)
            End Get
            Set(v As Boolean)
                For Each s In List()
                    s.Visible = If(v, -1, 0)
                Next
            End Set
        End Property
        Public Function Delete() As Object
            For Each s In List()
                s.Delete()
            Next
            Return True
        End Function
        ''' <summary>
        ''' Nothing is selected here and the sheet's selection stays as it was; in Excel this
        ''' selects the drawing objects.
        ''' </summary>
        Public Function [Select](Optional Replace As Object = Nothing) As Object
            Return True
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().Select(Function(s) If(s.Control, s)).ToList().GetEnumerator()
        End Function
    End Class

    ' Charts and pivot tables are never created by this stand-in, so these collections stay empty.
    Public Class ChartObject
        Public Property Name As String = ""
        ''' <summary>
        ''' The body is empty; in Excel this removes the embedded chart from its sheet.
        ''' </summary>
        Public Sub Delete()
        End Sub
    End Class
    Public Class ChartObjects
        Implements IEnumerable
        Friend Sub New(ws As Worksheet)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return 0
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Throw New IndexOutOfRangeException("Unable to get the Item property of the ChartObjects class")
            End Get
        End Property
        Public Function Delete() As Object
            Return True
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of ChartObject)().GetEnumerator()
        End Function
    End Class
    Public Class PivotTable
        Public Property Name As String = ""
    End Class
    Public Class PivotTables
        Implements IEnumerable
        Friend Sub New(ws As Worksheet)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return 0
            End Get
        End Property
        Public Function Item(Index As Object) As PivotTable
            Throw New IndexOutOfRangeException("Unable to get the PivotTables property of the Worksheet class")
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of PivotTable)().GetEnumerator()
        End Function
    End Class

    ' ---- names ----
    Public Class Name
        Private ReadOnly _wb As Workbook
        Friend Sub New(wb As Workbook, name As String, refersTo As String)
            _wb = wb : Me.Name = name : Me.RefersTo = refersTo
        End Sub
        Public Property Name As String
        Public Property RefersTo As Object
        Public Property Visible As Boolean = True
        Public ReadOnly Property Value As Object
            Get
                Return RefersTo
            End Get
        End Property
        Public ReadOnly Property RefersToRange As Range
            Get
                Try
                    Return TryCast(Calc.EvaluateText(_wb.Active, CStr(RefersTo), _wb.Application), Range)
                Catch
                    Return Nothing
                End Try
            End Get
        End Property
        Public Sub Delete()
            _wb.NameList.Remove(Me)
        End Sub
    End Class

    Public Class Names
        Implements IEnumerable
        Private ReadOnly _wb As Workbook
        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _wb.NameList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(Index As Object) As Name
            Get
                If TypeOf Index Is String Then Return _wb.NameList.First(Function(n) String.Equals(n.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _wb.NameList(CInt(Index) - 1)
            End Get
        End Property
        Public Function Add(Optional Name As Object = Nothing, Optional RefersTo As Object = Nothing, Optional Visible As Object = Nothing) As Name
            Dim refText = If(TypeOf RefersTo Is Range, "=" & DirectCast(RefersTo, Range).Address(External:=True), CStr(RefersTo))
            _wb.NameList.RemoveAll(Function(n) String.Equals(n.Name, CStr(Name), StringComparison.OrdinalIgnoreCase))
            Dim nm As New Name(_wb, CStr(Name), refText)
            If Has(Visible) Then nm.Visible = CBool(Visible)
            _wb.NameList.Add(nm)
            Return nm
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _wb.NameList.ToList().GetEnumerator()
        End Function
    End Class

    ' ---- publishing a range as HTML ----
    Public Class PublishObjects
        Private ReadOnly _wb As Workbook
        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub
        Public Function Add(SourceType As XlSourceType, Filename As String, Optional Sheet As Object = Nothing, Optional Source As Object = Nothing,
                            Optional HtmlType As Object = Nothing, Optional DivID As Object = Nothing, Optional Title As Object = Nothing) As PublishObject
            ' HtmlType, DivID and Title are ignored, and Publish writes only a bare table of the
            ' cells' shown text.
            Return New PublishObject(_wb, Filename, If(Has(Sheet), CStr(Sheet), Nothing), If(Has(Source), CStr(Source), Nothing))
        End Function
    End Class

    Public Class PublishObject
        Private ReadOnly _wb As Workbook, _file As String, _sheet As String, _source As String
        Friend Sub New(wb As Workbook, file As String, sheet As String, source As String)
            _wb = wb : _file = file : _sheet = sheet : _source = source
        End Sub
        ''' <summary>
        ''' Create is ignored and the file is always overwritten, whereas in Excel passing False
        ''' adds the item to the end of an existing file.
        ''' </summary>
        Public Sub Publish(Optional Create As Object = Nothing)
            Dim ws = If(_sheet Is Nothing, _wb.Active, _wb.SheetList.First(Function(s) String.Equals(s.Name, _sheet, StringComparison.OrdinalIgnoreCase)))
            Dim rg = If(_source Is Nothing, ws.UsedRange, ws.Range(_source))
            Dim sb As New Text.StringBuilder("<html><body><table border=0 align=center x:publishsource=""Excel"">" & vbCrLf)
            For r = rg.A.R1 To rg.A.R2
                sb.Append("<tr>")
                For c = rg.A.C1 To rg.A.C2
                    sb.Append("<td>").Append(System.Net.WebUtility.HtmlEncode(ws.ShownText(r, c))).Append("</td>")
                Next
                sb.Append("</tr>" & vbCrLf)
            Next
            IO.File.WriteAllText(NativePath(_file), sb.Append("</table></body></html>").ToString())
        End Sub
    End Class

End Namespace
