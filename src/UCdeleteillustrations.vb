Imports Microsoft.Win32
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Pane of the ribbon's "Delete Illustrations and Objects" button: deletes the charts, pictures,
''' shapes and embedded objects of the active sheet or of every sheet of the workbook.
''' </summary>
Public Class UCdeleteillustrations
    ''' <summary>
    ''' Shared, so it holds the last pane that loaded; Load sets it.
    ''' </summary>
    Public Shared f As UCdeleteillustrations
    ''' <summary>
    ''' Full registry path, as My.Computer.Registry needs it; LoadRememberedSettings and Reset open
    ''' the same key relative to HKCU. Each value is named Me.Name followed by the control's name.
    ''' </summary>
    Private Const DDF As String = "HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\DDF"

    Private Sub UCdeleteillustrations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A failing step, such as localisation or reading settings, is skipped and the rest still
        ' runs.
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        LoadRememberedSettings()
    End Sub

    ''' <summary>
    ''' Which box a shape falls under. Comments, form controls (check boxes, buttons, filter
    ''' arrows; they have their own ribbon tools) and slicers are never deleted here.
    ''' </summary>
    Private Function Wanted(shp As Excel.Shape) As Boolean
        ' Shape.Type is an MsoShapeType: 4 msoComment, 8 msoFormControl, 25 msoSlicer, 3 msoChart,
        ' 13 msoPicture, 11 msoLinkedPicture, 7 msoEmbeddedOLEObject, 10 msoLinkedOLEObject,
        ' 12 msoOLEControlObject.
        Select Case CInt(shp.Type)
            Case 4, 8, 25
                Return False
            Case 3
                Return chkcharts.Checked
            Case 13, 11
                Return chkpictures.Checked
            Case 7, 10, 12
                Return chkobjects.Checked
            Case Else
                ' Every shape type not listed above, such as autoshapes, text boxes and groups,
                ' follows the shapes box.
                Return chkshapes.Checked
        End Select
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim xl As Excel.Application = Globals.ThisAddIn.Application
        Dim sheets As New List(Of Excel.Worksheet)()
        Try
            If rballsheets.Checked Then
                ' Worksheets holds only worksheets, so chart sheets are not visited in all-sheets
                ' mode.
                For Each ws As Excel.Worksheet In xl.ActiveWorkbook.Worksheets
                    sheets.Add(ws)
                Next
            Else
                ' If the active sheet is a chart sheet the cast fails, the catch leaves the list
                ' empty and the pane reports 0 deleted.
                sheets.Add(CType(xl.ActiveSheet, Excel.Worksheet))
            End If
        Catch
        End Try
        ' Counts deletions over all visited sheets; it is shown after the loop even when an error
        ' ends the loop early, and then it reports what was deleted before the error.
        Dim n As Long = 0
        Try
            For Each ws As Excel.Worksheet In sheets
                ' From the last shape back, so deleting does not move the ones still to visit.
                For i As Integer = ws.Shapes.Count To 1 Step -1
                    Dim shp As Excel.Shape = ws.Shapes.Item(i)
                    If Wanted(shp) Then
                        shp.Delete()
                        n += 1
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(LocalizationService.T("Error:") & ex.Message, MsgBoxStyle.Critical, LocalizationService.T("Delete Illustrations and Objects"))
        End Try
        MsgBox(n & " " & LocalizationService.T("object(s) deleted."), vbInformation, LocalizationService.T("Delete Illustrations and Objects"))
    End Sub

    ''' <summary>The boxes and scope buttons, saved under Me.Name plus their names.</summary>
    Private Function Settable() As List(Of Control)
        Dim l As New List(Of Control)()
        ' Only direct children of the pane and of GroupBox1 are collected; a control nested deeper
        ' is neither saved nor restored.
        For Each box As Control In New Control() {Me, GroupBox1}
            For Each c As Control In box.Controls
                If TypeOf c Is RadioButton OrElse TypeOf c Is CheckBox Then l.Add(c)
            Next
        Next
        Return l
    End Function

    Private Sub LoadRememberedSettings()
        On Error Resume Next
        ' No saved settings yet: the designer's defaults stay.
        If Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF") Is Nothing Then Exit Sub
        For Each c As Control In Settable()
            Dim v As Object = My.Computer.Registry.GetValue(DDF, Name & c.Name, Nothing)
            If v Is Nothing Then Continue For
            If TypeOf c Is RadioButton Then CType(c, RadioButton).Checked = CBool(v) Else CType(c, CheckBox).Checked = CBool(v)
        Next
    End Sub

    Private Sub RememberMySettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RememberMySettingsToolStripMenuItem.Click
        On Error Resume Next
        For Each c As Control In Settable()
            If TypeOf c Is RadioButton Then
                ' A Boolean is stored as the text True or False, which CBool reads back on load.
                My.Computer.Registry.SetValue(DDF, Name & c.Name, CType(c, RadioButton).Checked)
            Else
                My.Computer.Registry.SetValue(DDF, Name & c.Name, CType(c, CheckBox).Checked)
            End If
        Next
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        On Error Resume Next
        ' Defaults restored: all four kinds on and only the active sheet.
        chkcharts.Checked = True : chkpictures.Checked = True
        chkshapes.Checked = True : chkobjects.Checked = True
        rbactivesheet.Checked = True
        ' The saved values are deleted so the next load keeps these defaults; if the key does not
        ' exist, OpenSubKey gives Nothing and On Error Resume Next passes over the calls on it.
        With Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\DDF", True)
            For Each c As Control In Settable()
                .DeleteValue(Name & c.Name, False)
            Next
            .Close()
        End With
    End Sub

    Private Sub btnslide_MouseDown(sender As Object, e As MouseEventArgs) Handles btnslide.MouseDown
        On Error Resume Next
        ' Only a left click opens the menu, at the click point relative to the button.
        If e.Button = Windows.Forms.MouseButtons.Left Then ContextMenuStrip1.Show(btnslide, e.Location)
    End Sub

    Private Sub UCdeleteillustrations_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        On Error Resume Next
        ' The width goes to a separate Panes key under the value UCdeleteillustrations, and is not
        ' written while PaneChrome.SuppressSave(Me) returns True.
        If Not PaneChrome.SuppressSave(Me) Then _
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes",
            "UCdeleteillustrations", CLng(CTP_deleteillustrations.Width))
    End Sub
End Class
