' Implements an Excel navigation pane that finds every open Excel workbook window by walking the
' desktop's child windows and reaching each window's Excel Application object through
' accessibility interop. Each GetExcelOpenWorkBooks* method clears its list and starts
' EnumChildWindows with a matching GetExcelWindows* callback: the unsuffixed and plain variants
' fill lworkbooks with workbook names, the "1" variants fill lworksheets with the sheets of the
' selected workbook, and GetExcelWindows2 activates the chosen sheet. The shared state is
' books_type, which records the active filter (all, charts, pivottables or pictures) so that
' selecting a workbook lists its sheets under the same filter, and nav_sort_buf, whose value 2
' makes every refill reverse the lists into descending order. The listing order is fixed:
' workbooks first, then a workbook selection fills the sheets, then a double-click or Enter jumps
' to a sheet.
Imports System.Runtime.InteropServices

Public Class UCnavigation

    ''' <summary>
    ''' Holds the most recently loaded instance, assigned in the Load handler, so other code can
    ''' reach the pane without a reference of its own.
    ''' </summary>
    Public Shared f As UCnavigation

    ''' <summary>
    ''' Runs once when the control loads: it applies translations, starts in the unfiltered mode
    ''' with no sort direction, and fills the workbook list.
    ''' </summary>
    Private Sub UCnavigation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' books_type starts as "all" so that the first workbook selection lists every sheet and
        ' not a filtered subset.
        books_type = "all"
        nav_sort_buf = 0
        ' Populates lworkbooks immediately, so the pane shows the open workbooks without the user
        ' pressing refresh.
        GetExcelOpenWorkBooks()
    End Sub

    ''' <summary>
    ''' Mirror lists of the names already added to each ListBox. Several EXCEL7 windows can belong
    ''' to one Excel instance and report the same workbooks, and these lists provide the membership
    ''' test that keeps each name from being added twice.
    ''' </summary>
    Dim lstWorkBooks As New List(Of String)
    Dim lstWorkSheets As New List(Of String)
    ''' <summary>
    ''' Running totals of visible and hidden sheets for the selected workbook.
    ''' lworkbooks_SelectedIndexChanged resets them to 0, and the "1" callbacks add to them as they
    ''' add sheets. Any state other than xlSheetVisible, including very hidden, counts as hidden.
    ''' </summary>
    Dim count_sheets_visible As Integer
    Dim count_sheets_hidden As Integer
    ''' <summary>
    ''' Callback signature for EnumChildWindows. Returning True asks Windows to continue on to the
    ''' next child window.
    ''' </summary>
    Private Delegate Function EnumWindowsProc(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean

    <DllImport("user32")>
    Private Shared Function GetDesktopWindow() As Integer
    End Function

    <DllImport("user32.dll")>
    Private Shared Function EnumChildWindows(ByVal WindowHandle As IntPtr, ByVal Callback As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetClassName(ByVal hWnd As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpClassName As String, ByVal nMaxCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' Returns the native object model object behind a window handle into ppvObject. The callbacks
    ''' use it to get an Excel Window object from an EXCEL7 handle.
    ''' </summary>
    <DllImport("oleacc.dll")>
    Private Shared Function AccessibleObjectFromWindow(ByVal Hwnd As Integer, ByVal dwId As Integer, ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppvObject As Object) As Integer
    End Function
    ''' <summary>
    ''' Object id passed to AccessibleObjectFromWindow to request the window's native object and not
    ''' a generic accessibility wrapper. The hex literal is an Integer, so its value is -16.
    ''' </summary>
    Const OBJID_NATIVE = &HFFFFFFF0
    ''' <summary>
    ''' Active filter: "all", "charts", "pivottables" or "pictures", set by the refresh and filter
    ''' buttons. Any other value would make a workbook selection list no sheets, because the
    ''' selection handler matches none of its branches.
    ''' </summary>
    Dim books_type As String

    ''' <summary>
    ''' Rebuilds the workbook list from scratch. The mirror list is cleared together with the
    ''' ListBox, because a stale mirror entry would block that workbook from being added again.
    ''' </summary>
    Private Sub GetExcelOpenWorkBooks()
        lstWorkBooks.Clear()
        lworkbooks.Items.Clear()
        Try 'error handler --
            ' EnumChildWindows calls GetExcelWindows synchronously for each top-level and nested
            ' window under the desktop, so the list is complete when this line returns. Exceptions
            ' that reach this Try are discarded, leaving whatever names were added before the
            ' failure.
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub

    ''' <summary>
    ''' Same as GetExcelOpenWorkBooks, except that the callback keeps only workbooks with at least
    ''' one embedded chart. The pivot table and picture variants below differ only in the callback
    ''' they pass.
    ''' </summary>
    Private Sub GetExcelOpenWorkBooks_charts()
        lstWorkBooks.Clear()
        lworkbooks.Items.Clear()
        Try 'error handler --
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows_charts), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub

    Private Sub GetExcelOpenWorkBooks_pivottables()
        lstWorkBooks.Clear()
        lworkbooks.Items.Clear()
        Try 'error handler --
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows_pivottables), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub

    Private Sub GetExcelOpenWorkBooks_pictures()
        lstWorkBooks.Clear()
        lworkbooks.Items.Clear()
        Try 'error handler --
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows_pictures), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub


    ''' <summary>
    ''' Clears and refills the sheet list for the workbook selected in lworkbooks. The charts,
    ''' pivottables and pictures variants below follow the same pattern with their filtered
    ''' callbacks.
    ''' </summary>
    Private Sub GetExcelOpenWorkBooks1()
        lstWorkSheets.Clear()
        lworksheets.Items.Clear()
        Try 'error handler --
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows1), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub

    Private Sub GetExcelOpenWorkBooks_charts1()
        lstWorkSheets.Clear()
        lworksheets.Items.Clear()
        Try 'error handler --
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows_charts1), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub

    Private Sub GetExcelOpenWorkBooks_pivottables1()
        lstWorkSheets.Clear()
        lworksheets.Items.Clear()
        Try 'error handler --
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows_pivottables1), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub

    Private Sub GetExcelOpenWorkBooks_pictures1()
        lstWorkSheets.Clear()
        lworksheets.Items.Clear()
        Try 'error handler --
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows_pictures1), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub
    ''' <summary>
    ''' Does not clear any list, because its callback only activates the selected sheet and does not
    ''' populate anything.
    ''' </summary>
    Private Sub GetExcelOpenWorkBooks2()
        Try 'error handler ----
            EnumChildWindows(GetDesktopWindow(), New EnumWindowsProc(AddressOf GetExcelWindows2), 0)
        Catch ex As Exception 'error handler --
        End Try

    End Sub

    ''' <summary>
    ''' For each window whose class is EXCEL7 (an Excel workbook pane), this gets the owning
    ''' Application and appends the names of all its open workbooks. It returns True in every case
    ''' so that enumeration continues across all windows and therefore all Excel instances.
    ''' </summary>
    Function GetExcelWindows(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim strClassName As String
        ' GetClassName writes into a preallocated buffer and returns the number of characters
        ' copied. The 255 spaces give it room, and class names longer than 254 characters would be
        ' cut short.
        strClassName = Space(255)
        lngRet = GetClassName(hwnd, strClassName, 255)
        ' Trims the buffer to the length GetClassName reported. A failed call returns 0 and yields
        ' an empty string, which fails the EXCEL7 test.
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            ' Resetting objWin matters because it is passed ByRef. If the interop call does not
            ' set it, the Nothing check below skips the window.
            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            ' objWin is late bound. Its Application property leads from the window to the Excel
            ' instance that owns it, and through that to every workbook in that instance.
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    ' Each EXCEL7 window of the same instance reports the same Workbooks
                    ' collection, so one instance with three windows runs this loop three times.
                    ' The Contains check keeps a single entry per name.
                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        ' Names are checked against the mirror list rather than the ListBox,
                        ' because the ListBox may have been sorted or reversed. Two instances with
                        ' a workbook of the same name produce only one entry.
                        If (Not lstWorkBooks.Contains(objBK.Name)) Then
                            lstWorkBooks.Add(objBK.Name)
                            lworkbooks.Items.Add(objBK.Name)
                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Adds a workbook only if some worksheet in it contains at least one ChartObject. Workbooks in
    ''' other instances that have no charts are rescanned for every EXCEL7 window, because they are
    ''' never put in the mirror list.
    ''' </summary>
    Function GetExcelWindows_charts(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim lngRet1 As Integer = 0
        Dim strClassName As String
        strClassName = Space(255)
        lngRet = GetClassName(hwnd, strClassName, 255)
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        ' lngRet1 is the "found" flag. It is reset for each workbook so that a
                        ' chart found in an earlier workbook does not qualify this one.
                        lngRet1 = 0
                        If (Not lstWorkBooks.Contains(objBK.Name)) Then
                            For Each objWS As Microsoft.Office.Interop.Excel.Worksheet In objBK.Worksheets
                                For Each objchart As Microsoft.Office.Interop.Excel.ChartObject In CType(objWS, Microsoft.Office.Interop.Excel._Worksheet).ChartObjects
                                    lngRet1 = 1
                                    ' Jumps out of both nested loops as soon as the first chart is
                                    ' found. One hit is enough, so the remaining sheets are not
                                    ' scanned.
                                    GoTo A
                                Next
                            Next
A:
                            ' Reached either by the jump or by the loops finishing. In the second
                            ' case the flag is still 0, and the workbook is left out.
                            If (lngRet1 = 1) Then
                                lstWorkBooks.Add(objBK.Name)
                                lworkbooks.Items.Add(objBK.Name)
                            End If
                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Same structure as GetExcelWindows_charts, but a workbook qualifies when any worksheet's
    ''' PivotTables collection yields at least one item.
    ''' </summary>
    Function GetExcelWindows_pivottables(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim lngRet1 As Integer = 0
        Dim strClassName As String
        strClassName = Space(255)
        lngRet = GetClassName(hwnd, strClassName, 255)
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        lngRet1 = 0
                        If (Not lstWorkBooks.Contains(objBK.Name)) Then
                            For Each objWS As Microsoft.Office.Interop.Excel.Worksheet In objBK.Worksheets
                                ' Worksheets are cast to _Worksheet to reach the PivotTables
                                ' method. The loop body runs only if the collection has an
                                ' element, so entering it is the existence test.
                                For Each objpivottables As Microsoft.Office.Interop.Excel.PivotTable In CType(objWS, Microsoft.Office.Interop.Excel._Worksheet).PivotTables
                                    lngRet1 = 1
                                    GoTo A
                                Next
                            Next
A:
                            If (lngRet1 = 1) Then
                                lstWorkBooks.Add(objBK.Name)
                                lworkbooks.Items.Add(objBK.Name)
                            End If
                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Same structure as GetExcelWindows_charts, but a workbook qualifies when any worksheet has at
    ''' least one item in its Pictures collection.
    ''' </summary>
    Function GetExcelWindows_pictures(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim lngRet1 As Integer = 0
        Dim strClassName As String
        strClassName = Space(255)
        lngRet = GetClassName(hwnd, strClassName, 255)
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        lngRet1 = 0
                        If (Not lstWorkBooks.Contains(objBK.Name)) Then
                            For Each objWS As Microsoft.Office.Interop.Excel.Worksheet In objBK.Worksheets
                                ' The loop variable has no declared type, so each picture is
                                ' handled late bound. Only the fact that the loop body runs is
                                ' used.
                                For Each objpictures In CType(objWS, Microsoft.Office.Interop.Excel._Worksheet).Pictures
                                    lngRet1 = 1
                                    GoTo A
                                Next
                            Next
A:
                            If (lngRet1 = 1) Then
                                lstWorkBooks.Add(objBK.Name)
                                lworkbooks.Items.Add(objBK.Name)
                            End If
                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Finds the workbook whose name equals the lworkbooks selection and adds each of its
    ''' worksheets to lworksheets, counting visible and hidden sheets. Then it writes the totals to
    ''' lblsheetscount. A workbook must be selected, because SelectedItem is dereferenced for every
    ''' workbook in every Excel window.
    ''' </summary>
    Function GetExcelWindows1(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim strClassName As String
        strClassName = Space(255)
        lngRet = GetClassName(hwnd, strClassName, 255)
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        ' Matching is by name only. The first workbook with that name in this
                        ' Excel instance is used, and Exit For stops the search.
                        If objBK.Name = lworkbooks.SelectedItem.ToString Then

                            For Each objWS As Microsoft.Office.Interop.Excel.Worksheet In objBK.Worksheets
                                If (Not lstWorkSheets.Contains(objWS.Name)) Then
                                    lstWorkSheets.Add(objWS.Name)
                                    lworksheets.Items.Add(objWS.Name)
                                    ' The mirror check above runs first, so when another EXCEL7
                                    ' window of the same instance repeats the listing, nothing is
                                    ' counted twice.
                                    If objWS.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible Then
                                        count_sheets_visible += 1
                                    Else
                                        count_sheets_hidden += 1
                                    End If
                                End If
                                Dim current_sheet As String = ""
                                ' In descending mode the list is re-sorted after each sheet.
                                ' Setting Sorted to True sorts it ascending, the items are copied
                                ' and reversed, and then they are reloaded with Sorted off so the
                                ' reversed order stays. For sheets B, A and C the final list is C,
                                ' B, A. The previous selection is put back afterwards, because
                                ' Clear removes it.
                                If nav_sort_buf = 2 Then
                                    current_sheet = lworksheets.SelectedItem
                                    lworksheets.Sorted = True
                                    Dim items((lworksheets.Items.Count) - 1) As Object
                                    lworksheets.Items.CopyTo(items, 0)
                                    Array.Reverse(items)
                                    lworksheets.Items.Clear()
                                    lworksheets.Sorted = False
                                    lworksheets.Items.AddRange(items)
                                    lworksheets.SelectedItem = current_sheet
                                End If
                            Next
                            ' An example label is "Sheets: 5  [Visible: 4 - Hidden: 1]", using the
                            ' localized prefixes. When no sheet passed, the label is cleared.
                            If lworksheets.Items.Count >= 1 Then
                                lblsheetscount.Text = LocalizationService.T("Sheets: ") & lworksheets.Items.Count _
                                     & "  [" & LocalizationService.T("Visible: ") & count_sheets_visible & " - " & LocalizationService.T("Hidden: ") & count_sheets_hidden & "]"
                            Else
                                lblsheetscount.Text = ""
                            End If
                            ' Stops after the selected workbook is handled, so later workbooks in
                            ' this instance are not compared.
                            Exit For
                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Filtered form of GetExcelWindows1. Within the selected workbook, a worksheet is listed and
    ''' counted only if it has at least one ChartObject. The sort, label and exit steps are the
    ''' same.
    ''' </summary>
    Function GetExcelWindows_charts1(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim strClassName As String
        strClassName = Space(255)
        Dim lngRet1 As Integer = 0
        lngRet = GetClassName(hwnd, strClassName, 255)
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        If objBK.Name = lworkbooks.SelectedItem.ToString Then

                            For Each objWS As Microsoft.Office.Interop.Excel.Worksheet In objBK.Worksheets
                                ' The flag is reset for each worksheet, because here the filter
                                ' decides per sheet rather than per workbook.
                                lngRet1 = 0
                                For Each objchart As Microsoft.Office.Interop.Excel.ChartObject In CType(objWS, Microsoft.Office.Interop.Excel._Worksheet).ChartObjects
                                    lngRet1 = 1
                                    GoTo A
                                Next
A:
                                ' A sheet is added only when it is both new to the mirror list and
                                ' flagged. A sheet without charts is never listed or counted, so
                                ' the label totals cover only the matching sheets.
                                If (Not lstWorkSheets.Contains(objWS.Name) AndAlso lngRet1 = 1) Then
                                    lstWorkSheets.Add(objWS.Name)
                                    lworksheets.Items.Add(objWS.Name)
                                    If objWS.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible Then
                                        count_sheets_visible += 1
                                    Else
                                        count_sheets_hidden += 1
                                    End If
                                End If
                                Dim current_sheet As String = ""
                                If nav_sort_buf = 2 Then
                                    current_sheet = lworksheets.SelectedItem
                                    lworksheets.Sorted = True
                                    Dim items((lworksheets.Items.Count) - 1) As Object
                                    lworksheets.Items.CopyTo(items, 0)
                                    Array.Reverse(items)
                                    lworksheets.Items.Clear()
                                    lworksheets.Sorted = False
                                    lworksheets.Items.AddRange(items)
                                    lworksheets.SelectedItem = current_sheet
                                End If
                            Next
                            If lworksheets.Items.Count >= 1 Then
                                lblsheetscount.Text = LocalizationService.T("Sheets: ") & lworksheets.Items.Count _
                                     & "  [" & LocalizationService.T("Visible: ") & count_sheets_visible & " - " & LocalizationService.T("Hidden: ") & count_sheets_hidden & "]"
                            Else
                                lblsheetscount.Text = ""
                            End If
                            Exit For
                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Filtered form of GetExcelWindows1 that lists only the worksheets of the selected workbook
    ''' that contain at least one PivotTable. The flag, sort and label handling match
    ''' GetExcelWindows_charts1.
    ''' </summary>
    Function GetExcelWindows_pivottables1(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim strClassName As String
        strClassName = Space(255)
        Dim lngRet1 As Integer = 0
        lngRet = GetClassName(hwnd, strClassName, 255)
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        If objBK.Name = lworkbooks.SelectedItem.ToString Then

                            For Each objWS As Microsoft.Office.Interop.Excel.Worksheet In objBK.Worksheets
                                lngRet1 = 0
                                For Each objpivottables As Microsoft.Office.Interop.Excel.PivotTable In CType(objWS, Microsoft.Office.Interop.Excel._Worksheet).PivotTables
                                    lngRet1 = 1
                                    GoTo A
                                Next
A:
                                If (Not lstWorkSheets.Contains(objWS.Name) AndAlso lngRet1 = 1) Then
                                    lstWorkSheets.Add(objWS.Name)
                                    lworksheets.Items.Add(objWS.Name)
                                    If objWS.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible Then
                                        count_sheets_visible += 1
                                    Else
                                        count_sheets_hidden += 1
                                    End If
                                End If
                                Dim current_sheet As String = ""
                                If nav_sort_buf = 2 Then
                                    current_sheet = lworksheets.SelectedItem
                                    lworksheets.Sorted = True
                                    Dim items((lworksheets.Items.Count) - 1) As Object
                                    lworksheets.Items.CopyTo(items, 0)
                                    Array.Reverse(items)
                                    lworksheets.Items.Clear()
                                    lworksheets.Sorted = False
                                    lworksheets.Items.AddRange(items)
                                    lworksheets.SelectedItem = current_sheet
                                End If
                            Next
                            If lworksheets.Items.Count >= 1 Then
                                lblsheetscount.Text = LocalizationService.T("Sheets: ") & lworksheets.Items.Count _
                                     & "  [" & LocalizationService.T("Visible: ") & count_sheets_visible & " - " & LocalizationService.T("Hidden: ") & count_sheets_hidden & "]"
                            Else
                                lblsheetscount.Text = ""
                            End If
                            Exit For
                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Filtered form of GetExcelWindows1 that lists only the worksheets of the selected workbook
    ''' that have at least one item in Pictures. The flag, sort and label handling match
    ''' GetExcelWindows_charts1.
    ''' </summary>
    Function GetExcelWindows_pictures1(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim strClassName As String
        strClassName = Space(255)
        Dim lngRet1 As Integer = 0
        lngRet = GetClassName(hwnd, strClassName, 255)
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        If objBK.Name = lworkbooks.SelectedItem.ToString Then

                            For Each objWS As Microsoft.Office.Interop.Excel.Worksheet In objBK.Worksheets
                                lngRet1 = 0
                                For Each objpictures In CType(objWS, Microsoft.Office.Interop.Excel._Worksheet).Pictures
                                    lngRet1 = 1
                                    GoTo A
                                Next
A:
                                If (Not lstWorkSheets.Contains(objWS.Name) AndAlso lngRet1 = 1) Then
                                    lstWorkSheets.Add(objWS.Name)
                                    lworksheets.Items.Add(objWS.Name)
                                    If objWS.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible Then
                                        count_sheets_visible += 1
                                    Else
                                        count_sheets_hidden += 1
                                    End If
                                End If
                                Dim current_sheet As String = ""
                                If nav_sort_buf = 2 Then
                                    current_sheet = lworksheets.SelectedItem
                                    lworksheets.Sorted = True
                                    Dim items((lworksheets.Items.Count) - 1) As Object
                                    lworksheets.Items.CopyTo(items, 0)
                                    Array.Reverse(items)
                                    lworksheets.Items.Clear()
                                    lworksheets.Sorted = False
                                    lworksheets.Items.AddRange(items)
                                    lworksheets.SelectedItem = current_sheet
                                End If
                            Next
                            If lworksheets.Items.Count >= 1 Then
                                lblsheetscount.Text = LocalizationService.T("Sheets: ") & lworksheets.Items.Count _
                                     & "  [" & LocalizationService.T("Visible: ") & count_sheets_visible & " - " & LocalizationService.T("Hidden: ") & count_sheets_hidden & "]"
                            Else
                                lblsheetscount.Text = ""
                            End If
                            Exit For
                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Activates the sheet selected in lworksheets inside the workbook selected in lworkbooks, then
    ''' leaves that Excel application window maximized. Every EXCEL7 window whose instance holds a
    ''' workbook of that name performs this step. Both lists must have a selection.
    ''' </summary>
    Function GetExcelWindows2(ByVal hwnd As IntPtr, ByVal lParam As Integer) As Boolean
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objWin As Object
        Dim lngRet As Integer = 0
        Dim strClassName As String
        strClassName = Space(255)
        lngRet = GetClassName(hwnd, strClassName, 255)
        strClassName = strClassName.Substring(0, lngRet)

        ' Find if this window is an Excel application
        If strClassName = "EXCEL7" Then

            objWin = Nothing

            ' Get the IDispatch of the window
            ' using the native object ID
            AccessibleObjectFromWindow(hwnd, OBJID_NATIVE, Nothing, objWin)
            If Not objWin Is Nothing Then
                ' Application object can be returned from the Excel Window object
                objApp = objWin.Application

                ' List open Excel files
                If Not objApp Is Nothing Then

                    For Each objBK As Microsoft.Office.Interop.Excel.Workbook In objApp.Workbooks
                        If objBK.Name = lworkbooks.SelectedItem.ToString Then

                            For Each objWS As Microsoft.Office.Interop.Excel.Worksheet In objBK.Worksheets
                                ' Only worksheets are compared, so a chart sheet with the selected
                                ' name would never match here.
                                If objWS.Name = lworksheets.SelectedItem.ToString Then

                                    ' The Application window is minimized first, the sheet is
                                    ' activated by name through Sheets, and then the Application
                                    ' window is maximized. Both state changes act on the whole
                                    ' Excel application window, not on a single workbook window.
                                    objApp.ActiveWorkbook.Windows.Application.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMinimized
                                    objBK.Sheets.Item(lworksheets.SelectedItem.ToString).activate()
                                    objBK.Windows.Application.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
                                End If
                            Next

                        End If
                    Next

                End If
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Resets the sheet counters before refilling, since the "1" callbacks only add to them. It
    ''' then picks the sheet lister that matches the filter used to build the workbook list, so for
    ''' example choosing a workbook after the charts filter lists only its sheets with charts.
    ''' </summary>
    Private Sub lworkbooks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lworkbooks.SelectedIndexChanged
        count_sheets_visible = 0
        count_sheets_hidden = 0
        ' The four tests are independent. books_type holds one value at a time, so at most one
        ' branch runs.
        If books_type = "all" Then
            GetExcelOpenWorkBooks1()
        End If
        If books_type = "charts" Then
            GetExcelOpenWorkBooks_charts1()
        End If
        If books_type = "pivottables" Then
            GetExcelOpenWorkBooks_pivottables1()
        End If
        If books_type = "pictures" Then
            GetExcelOpenWorkBooks_pictures1()
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a sheet name jumps to that sheet in Excel. The Enter key does the same in
    ''' lworksheets_KeyDown.
    ''' </summary>
    Private Sub lworksheets_DoubleClick(sender As Object, e As EventArgs) Handles lworksheets.DoubleClick
        GetExcelOpenWorkBooks2()
    End Sub

    ''' <summary>
    ''' Turning Sorted on sorts the existing items ascending right away and keeps later additions in
    ''' order. Value 1 only records that descending mode is off, since the listing code tests for 2
    ''' alone.
    ''' </summary>
    Private Sub btnsortasc_Click(sender As Object, e As EventArgs) Handles btnsortasc.Click
        lworkbooks.Sorted = True
        lworksheets.Sorted = True
        nav_sort_buf = 1
    End Sub

    ''' <summary>
    ''' Reverses both lists into descending order and keeps the current selections. On Error Resume
    ''' Next lets the steps continue when a list is empty or has no selection.
    ''' </summary>
    Private Sub btnsortdesc_Click(sender As Object, e As EventArgs) Handles btnsortdesc.Click
        On Error Resume Next
        ' nav_sort_buf is set before the workbook list is rebuilt. Restoring the workbook
        ' selection raises SelectedIndexChanged, which refills the sheets, and that refill must
        ' already see descending mode.
        nav_sort_buf = 2
        Dim current_workbook As String = ""
        Dim current_worksheet As String = ""
        ' The selection is captured before Clear removes it. For workbooks C, A and B with A
        ' selected, the list becomes C, B, A and A is selected again.
        current_workbook = lworkbooks.SelectedItem
        lworkbooks.Sorted = True
        Dim items((lworkbooks.Items.Count) - 1) As Object
        lworkbooks.Items.CopyTo(items, 0)
        Array.Reverse(items)
        lworkbooks.Items.Clear()
        lworkbooks.Sorted = False
        lworkbooks.Items.AddRange(items)
        ' Reselecting the workbook changes SelectedIndex from -1 and triggers
        ' lworkbooks_SelectedIndexChanged. That handler refills lworksheets in descending order
        ' before the sheet reversal below runs.
        lworkbooks.SelectedItem = current_workbook

        current_worksheet = lworksheets.SelectedItem
        lworksheets.Sorted = True
        Dim items1((lworksheets.Items.Count) - 1) As Object
        lworksheets.Items.CopyTo(items1, 0)
        Array.Reverse(items1)
        lworksheets.Items.Clear()
        lworksheets.Sorted = False
        lworksheets.Items.AddRange(items1)
        lworksheets.SelectedItem = current_worksheet
    End Sub

    ''' <summary>
    ''' Drops any filter, relists every open workbook and clears the sheet list. The user must
    ''' select a workbook again to see its sheets.
    ''' </summary>
    Private Sub btnrefresh_Click(sender As Object, e As EventArgs) Handles btnrefresh.Click
        books_type = "all"
        GetExcelOpenWorkBooks()
        ' The callbacks append in discovery order, so descending mode is reapplied here as sort,
        ' reverse and reload. Ascending mode needs no step, because Sorted is still on from
        ' btnsortasc.
        If nav_sort_buf = 2 Then
            lworkbooks.Sorted = True

            Dim items((lworkbooks.Items.Count) - 1) As Object
            lworkbooks.Items.CopyTo(items, 0)
            Array.Reverse(items)
            lworkbooks.Items.Clear()
            lworkbooks.Sorted = False
            lworkbooks.Items.AddRange(items)
        End If
        ' Sheets are cleared because the workbook selection was lost when the list was rebuilt.
        lworksheets.Items.Clear()
    End Sub

    ''' <summary>
    ''' Closes the selected workbook in Excel and removes it from the pane. Because of On Error
    ''' Resume Next, the item is removed from lworkbooks even if the close call fails.
    ''' </summary>
    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnclose.Click
        On Error Resume Next
        Dim g_objXLAPP As Microsoft.Office.Interop.Excel.Application
        ' GetActiveObject returns the Excel instance registered as running. A workbook open only
        ' in a different instance would not be found in its Workbooks collection.
        g_objXLAPP = Marshal.GetActiveObject("Excel.Application")
        ' Workbooks is indexed by name. The mirror list lstWorkBooks is not updated here, so a
        ' later refresh rebuilds both lists together.
        g_objXLAPP.Workbooks(lworkbooks.SelectedItem.ToString).Close()
        lworkbooks.Items.Remove(lworkbooks.SelectedItem.ToString)
        lworksheets.Items.Clear()
    End Sub

    ''' <summary>
    ''' Enter gives keyboard users the same jump to a sheet as a double-click.
    ''' </summary>
    Private Sub lworksheets_KeyDown(sender As Object, e As KeyEventArgs) Handles lworksheets.KeyDown
        If e.KeyCode = Keys.Enter Then
            GetExcelOpenWorkBooks2()
        End If
    End Sub

    ''' <summary>
    ''' Saves the task pane width on every resize unless PaneChrome.SuppressSave says to skip it. On
    ''' Error Resume Next keeps a failed registry write from interrupting the resize.
    ''' </summary>
    Private Sub UCnavigation_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        On Error Resume Next
        ' A True result from SuppressSave returns before the registry is touched.
        If PaneChrome.SuppressSave(Me) Then Return
        ' Writes under the HKCU "VB and VBA Program Settings" tree that SaveSetting and GetSetting
        ' use. The value name is UCnavigation, and the stored number is the width of
        ' CTP_navigation, not of this control.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCnavigation", CTP_navigation.Width)
    End Sub

    ''' <summary>
    ''' Switches the filter to charts and relists only workbooks that contain charts. Descending
    ''' order is reapplied when active, and the sheet list is cleared as in btnrefresh_Click. The
    ''' pivot table and picture buttons below do the same for their filters.
    ''' </summary>
    Private Sub btncharts_Click(sender As Object, e As EventArgs) Handles btncharts.Click
        books_type = "charts"
        GetExcelOpenWorkBooks_charts()
        If nav_sort_buf = 2 Then
            lworkbooks.Sorted = True

            Dim items((lworkbooks.Items.Count) - 1) As Object
            lworkbooks.Items.CopyTo(items, 0)
            Array.Reverse(items)
            lworkbooks.Items.Clear()
            lworkbooks.Sorted = False
            lworkbooks.Items.AddRange(items)
        End If
        lworksheets.Items.Clear()

    End Sub

    ''' <summary>
    ''' Sets books_type to "pivottables" so that a later workbook selection lists only sheets with
    ''' pivot tables.
    ''' </summary>
    Private Sub btnpivottable_Click(sender As Object, e As EventArgs) Handles btnpivottable.Click
        books_type = "pivottables"
        GetExcelOpenWorkBooks_pivottables()
        If nav_sort_buf = 2 Then
            lworkbooks.Sorted = True

            Dim items((lworkbooks.Items.Count) - 1) As Object
            lworkbooks.Items.CopyTo(items, 0)
            Array.Reverse(items)
            lworkbooks.Items.Clear()
            lworkbooks.Sorted = False
            lworkbooks.Items.AddRange(items)
        End If
        lworksheets.Items.Clear()

    End Sub

    ''' <summary>
    ''' Sets books_type to "pictures" so that a later workbook selection lists only sheets with
    ''' pictures.
    ''' </summary>
    Private Sub btnpics_Click(sender As Object, e As EventArgs) Handles btnpics.Click
        books_type = "pictures"
        GetExcelOpenWorkBooks_pictures()
        If nav_sort_buf = 2 Then
            lworkbooks.Sorted = True

            Dim items((lworkbooks.Items.Count) - 1) As Object
            lworkbooks.Items.CopyTo(items, 0)
            Array.Reverse(items)
            lworkbooks.Items.Clear()
            lworkbooks.Sorted = False
            lworkbooks.Items.AddRange(items)
        End If
        lworksheets.Items.Clear()

    End Sub

    ''' <summary>
    ''' Only the left button opens ContextMenuStrip1. e.Location is relative to btnslide, so the
    ''' menu appears where the button was clicked.
    ''' </summary>
    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ContextMenuStrip1.Show(btnslide, CType(e.Location, System.Drawing.Point))
        End If

    End Sub

    Private Sub lworksheets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lworksheets.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Opens the pane's help page through mprocedures.Navigate1.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        mprocedures.Navigate1("https://symetra.com/excel-navigation/")
    End Sub
End Class
