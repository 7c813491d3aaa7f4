' A settings pane for workbook backups: on load it fills three backup-mode radio buttons and a
' backup-folder box from the current user's registry, and on confirmation writes them back.
' Confirming with the "once" mode also copies the active workbook at once, into the chosen folder
' or beside the workbook when the box is empty. Pressing Enter in any option or in the folder box
' runs the same confirmation as the OK button. Each resize stores the pane width in the registry.
Imports System.IO
Imports Microsoft.Win32
Public Class UCbackup
    Dim fnt As Font
    ''' <summary>
    ''' Shared reference to the most recently loaded instance, assigned in the Load handler.
    ''' </summary>
    Public Shared f As UCbackup
    Private Sub UCbackup_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Any failing step is skipped and loading continues, so a value that is missing or won't
        ' convert leaves its control at its designer state.
        On Error Resume Next
        f = Me
        LocalizationService.Instance.ApplyTo(Me)
        ' Creating and then closing the key makes sure it exists, so the OpenSubKey check below
        ' succeeds even on a first run.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\BCK").Close()
        Dim createNewSubkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Symetra\Dose for Excel\Settings\BCK", True)
        If createNewSubkey IsNot Nothing Then
            ' The third argument applies only when the value name is absent, so a fresh key checks
            ' "off". Stored "True"/"False" strings are converted on assignment to Checked.
            roff.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK", "BKUPOFF", True)
            ralwaysbackup.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK", "BKUPALLALWAYS", False)
            rbackuponce.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK", "BKUPONCEONLY", False)
            createNewSubkey.Close()
        End If
        ' The folder lives under a different registry path from the mode flags. An absent value is
        ' Nothing, which VB treats as equal to "", so the box keeps its current text.
        Dim bdest As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "BKD", Nothing)
        If bdest <> "" Then
            txtBKdestination.Text = bdest
        End If

    End Sub


    Private Sub btnok_Click(sender As System.Object, e As System.EventArgs) Handles btnok.Click
        ' Nothing is written or copied unless the user answers Yes.
        Dim sz As String = MsgBox(LocalizationService.T("Confirm the backup changes?"), MsgBoxStyle.YesNo, LocalizationService.T("Backup"))
        If sz = vbYes Then
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Symetra\Dose for Excel\Settings\BCK")
            ' The flags are stored as "True"/"False" strings, the form the Load handler reads
            ' back.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK", "BKUPALLALWAYS", ralwaysbackup.Checked.ToString)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK", "BKUPONCEONLY", rbackuponce.Checked.ToString)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Symetra\Dose for Excel\Settings\BCK", "BKUPOFF", roff.Checked.ToString)
            Dim ft As String = ""
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\DFE\DSE")
            ' The folder is stored before it is checked, so a path that cannot be created below is
            ' still saved.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "BKD", txtBKdestination.Text)

            If txtBKdestination.Text <> "" Then
                If System.IO.Directory.Exists(txtBKdestination.Text) = False Then
                    Try
                        ' If creation fails, the message is shown and the method returns, so no
                        ' copy is attempted.
                        MkDir(txtBKdestination.Text)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, LocalizationService.T("Backup"))
                        Exit Sub
                    End Try
                End If


            End If
            If rbackuponce.Checked = True Then
                Try
                ' An unsaved workbook has an empty Path and is not copied. Errors here, including
                ' the case where no workbook is open, land in the Catch below.
                If Globals.ThisAddIn.Application.ActiveWorkbook.Path <> "" Then
                    If txtBKdestination.Text <> "" Then
                        ' The name is the base name plus a timestamp, e.g. "Book1.xlsx" becomes
                        ' "Book1 ddMMMyyyy HHmmss.xlsx".
                        ft = CreateObject("scripting.filesystemobject").getbasename(Globals.ThisAddIn.Application.ActiveWorkbook.Name) & " " & Format(Now(), "ddMMMyyyy HHmmss")
                        ' The original extension is appended again, so "Book1.xlsx" becomes
                        ' "<folder>\Book1 <timestamp>.xlsx". The stamp has one-second resolution.
                        My.Computer.FileSystem.CopyFile(Globals.ThisAddIn.Application.ActiveWorkbook.FullName, txtBKdestination.Text & "\" & ft & IO.Path.GetExtension(Globals.ThisAddIn.Application.ActiveWorkbook.FullName))
                    Else
                        ft = CreateObject("scripting.filesystemobject").getbasename(Globals.ThisAddIn.Application.ActiveWorkbook.Name) & " " & Format(Now(), "ddMMMyyyy HHmmss")
                        ' Same name as above, but written into the workbook's own folder.
                        My.Computer.FileSystem.CopyFile(Globals.ThisAddIn.Application.ActiveWorkbook.FullName, Globals.ThisAddIn.Application.ActiveWorkbook.Path & "\" & ft & IO.Path.GetExtension(Globals.ThisAddIn.Application.ActiveWorkbook.FullName))
                    End If
                End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, LocalizationService.T("Backup"))
                End Try
            End If
        End If
    End Sub

    Private Sub btnbrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnbrowse.Click
        ' The dialog starts at the saved registry folder, not at any unsaved text in the box.
        Dim v As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\DSE", "BKD", Nothing)
        Dim splitRow As String = ""
        If v <> "" Then
            Me.FolderBrowserDialog1.SelectedPath = v
        End If
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            splitRow = FolderBrowserDialog1.SelectedPath
            txtBKdestination.Text = splitRow
        End If
    End Sub

    Private Sub ralwaysbackup_KeyDown(sender As Object, e As KeyEventArgs) Handles ralwaysbackup.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            ' Calls the OK handler directly, so Enter shows the same Yes/No prompt as clicking OK.
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub rbackuponce_KeyDown(sender As Object, e As KeyEventArgs) Handles rbackuponce.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub roff_KeyDown(sender As Object, e As KeyEventArgs) Handles roff.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub txtBKdestination_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBKdestination.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            btnok_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Sub UCbackup_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        ' Registry errors are ignored so that resizing never raises.
        On Error Resume Next
        If Not PaneChrome.SuppressSave(Me) Then
            ' Stores the width of CTP_backup rather than of this control, unless
            ' PaneChrome.SuppressSave returns True for this pane.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\DFE\Panes", "UCbackup", CTP_backup.Width)
        End If
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Navigate1("https://symetra.com/excel-backup-settings/")
    End Sub

    Private Sub btnslide_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles btnslide.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Only a left click opens the menu, placed at the pointer position relative to the
            ' button.
            Me.ContextMenuStrip1.Show(btnslide, e.Location)
        End If
    End Sub

End Class
