' Moves the listed settings keys once from the legacy per-user root to the new settings root, then
' records a flag value so later runs do nothing. Each key is copied recursively and checked
' against its source, and only then is the source deleted. The flag is written only when every key
' was moved, had nothing to move, or already had data at the new location; any failure leaves it
' unset so the next Run tries again.
Imports Microsoft.Win32

Public Module SettingsMigration

    Private Const LegacyRoot As String = "Software\VB and VBA Program Settings\DFE"
    ''' <summary>
    ''' Must stay equal to the settings root SettingsGuard builds from SafeStore.RegRoot, since the
    ''' guard reads and restores these keys there.
    ''' </summary>
    Public Const NewRoot As String = "Software\Symetra\Dose for Excel\Settings"
    Private Const FlagPath As String = "Software\Symetra\Dose for Excel"
    Private Const FlagName As String = "SettingsMigrated"

    ''' <summary>
    ''' Panes is absent here, so it stays under the legacy root, where SettingsGuard expects it.
    ''' </summary>
    Public ReadOnly Moving() As String = {
        "DDF",
        "DFEtabsFavorites",
        "DFEtabsNodes",
        "DFEReadingLayout",
        "CTPdockpos",
        "CKA",
        "BCK",
        "DCL",
        "DSEE",
        "CS",
        "DCMT",
        "Barcode"
    }

    Public Sub Run()
        Try
            Using flag As RegistryKey = Registry.CurrentUser.OpenSubKey(FlagPath)
                ' Any flag value, whatever its data, marks the migration as done; if the flag key
                ' cannot be read, Run stops without migrating.
                If flag IsNot Nothing AndAlso flag.GetValue(FlagName) IsNot Nothing Then Exit Sub
            End Using
        Catch ex As Exception
            Exit Sub
        End Try

        Dim allOk As Boolean = True
        For Each name As String In Moving
            Try
                ' A False or an exception from one key still lets the others move, but keeps the
                ' flag from being set.
                If Not MoveOne(name) Then allOk = False
            Catch ex As Exception
                allOk = False
            End Try
        Next

        If allOk Then
            Try
                Using flag As RegistryKey = Registry.CurrentUser.CreateSubKey(FlagPath)
                    If flag IsNot Nothing Then flag.SetValue(FlagName, "1", RegistryValueKind.String)
                End Using
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Function MoveOne(name As String) As Boolean
        Dim LegacyPath As String = LegacyRoot & "\" & name
        Dim newPath As String = NewRoot & "\" & name

        Using old As RegistryKey = Registry.CurrentUser.OpenSubKey(LegacyPath)
            ' No legacy key means nothing to move, which counts as success.
            If old Is Nothing Then Return True
        End Using

        Using existing As RegistryKey = Registry.CurrentUser.OpenSubKey(newPath)
            ' A new location that already holds values or subkeys is left untouched and the legacy
            ' key is kept; this also counts as success so the flag can be set.
            If existing IsNot Nothing AndAlso (existing.ValueCount > 0 OrElse existing.SubKeyCount > 0) Then Return True
        End Using

        Try
            CopyTree(LegacyPath, newPath)
        Catch ex As Exception
            ' Removes a partial copy before rethrowing; False tells DeleteSubKeyTree not to throw
            ' when the key is absent. The exception reaches Run, which marks the run as
            ' incomplete.
            Registry.CurrentUser.DeleteSubKeyTree(newPath, False)
            Throw
        End Try

        ' The legacy tree is deleted only after the copy matches it. On a mismatch the legacy tree
        ' is kept, the partial copy is removed, and False makes Run retry.
        If Not TreesMatch(LegacyPath, newPath) Then
            Registry.CurrentUser.DeleteSubKeyTree(newPath, False)
            Return False
        End If
        ' Because the legacy tree is deleted last, a crash before this point leaves a complete
        ' copy beside the source; the next run sees data at the new path and keeps it.
        Registry.CurrentUser.DeleteSubKeyTree(LegacyPath, False)
        Return True
    End Function

    ''' <summary>
    ''' Copies values with their original kinds, skipping null ones, then recurses into subkeys; the
    ''' destination handle is closed before the recursion starts.
    ''' </summary>
    Private Sub CopyTree(from1 As String, to1 As String)
        Using src As RegistryKey = Registry.CurrentUser.OpenSubKey(from1)
            If src Is Nothing Then Exit Sub
            Using dst As RegistryKey = Registry.CurrentUser.CreateSubKey(to1)
                If dst Is Nothing Then Exit Sub
                For Each vname As String In src.GetValueNames()
                    Dim data As Object = src.GetValue(vname)
                    If data IsNot Nothing Then
                        dst.SetValue(vname, data, src.GetValueKind(vname))
                    End If
                Next
            End Using
            For Each sub1 As String In src.GetSubKeyNames()
                CopyTree(from1 & "\" & sub1, to1 & "\" & sub1)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Two missing keys match. Values are compared by count, ToString text and kind, then subkeys
    ''' by count and recursively by name; with equal counts, finding every source name in the
    ''' destination means both sides hold the same names.
    ''' </summary>
    Private Function TreesMatch(from1 As String, to1 As String) As Boolean
        Using src As RegistryKey = Registry.CurrentUser.OpenSubKey(from1)
            Using dst As RegistryKey = Registry.CurrentUser.OpenSubKey(to1)
                If src Is Nothing Then Return dst Is Nothing
                If dst Is Nothing Then Return False

                Dim srcValues() As String = src.GetValueNames()
                If srcValues.Length <> dst.GetValueNames().Length Then Return False
                For Each vname As String In srcValues
                    Dim a As Object = src.GetValue(vname)
                    Dim b As Object = dst.GetValue(vname)
                    If b Is Nothing Then Return False
                    If Not String.Equals(a.ToString(), b.ToString(), StringComparison.Ordinal) Then Return False
                    If src.GetValueKind(vname) <> dst.GetValueKind(vname) Then Return False
                Next

                Dim srcSubs() As String = src.GetSubKeyNames()
                If srcSubs.Length <> dst.GetSubKeyNames().Length Then Return False
                For Each s As String In srcSubs
                    If Not TreesMatch(from1 & "\" & s, to1 & "\" & s) Then Return False
                Next

                Return True
            End Using
        End Using
    End Function

End Module
