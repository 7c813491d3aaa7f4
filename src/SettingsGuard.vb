' Guards a fixed set of per-user settings keys against being emptied: once per process it compares
' each key's values with a backup map kept in SafeStore under settings- plus the key name. An
' empty key with a backup is refilled from that backup. A key that still has values updates the
' backup when they differ, unless it has shrunk to under half the backup's size. Restores write
' DWord values as integers and every other kind as a string.
Imports Microsoft.Win32
Imports System.Collections.Generic

Public Module SettingsGuard

    Private Const LegacyRoot As String = "Software\VB and VBA Program Settings\DFE"
    Private Const StorePrefix As String = "settings-"

    ''' <summary>
    ''' Panes is the only entry read from the legacy root; the rest live under the settings root
    ''' that sits beside the store key.
    ''' </summary>
    Private ReadOnly Guarded() As String = {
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
        "Barcode",
        "Panes"
    }

    ''' <summary>
    ''' Value names inside Panes that ReadKey skips, so they are neither backed up, compared nor
    ''' restored.
    ''' </summary>
    Private ReadOnly NotSettings() As String = {
        "UCediting",
        "UCpro",
        "DFE"
    }

    ''' <summary>
    ''' Set before the loop runs, so Sync does its work once per process even if every key fails.
    ''' </summary>
    Private _done As Boolean = False

    Private Function RootFor(subKey As String) As String
        If String.Equals(subKey, "Panes", StringComparison.OrdinalIgnoreCase) Then Return LegacyRoot
        Return SafeStore.RegRoot & "\Settings"
    End Function

    Public Sub Sync()
        If _done Then Exit Sub
        _done = True
        For Each subKey As String In Guarded
            Try
                ' Each key is wrapped separately so one failing key does not stop the rest.
                SyncOne(subKey)
            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Sub SyncOne(subKey As String)
        Dim regPath As String = RootFor(subKey) & "\" & subKey
        Dim storeName As String = StorePrefix & subKey
        Dim reg As Dictionary(Of String, SafeStore.RegValue) = ReadKey(regPath, subKey)
        Dim backup As Dictionary(Of String, SafeStore.RegValue) = SafeStore.LoadMap(storeName)

        ' An empty registry key with a backup present means the key was lost or cleared, so the
        ' backup is written back and the backup itself is left unchanged.
        If reg.Count = 0 AndAlso backup.Count > 0 Then
            RestoreKey(regPath, backup)
            Exit Sub
        End If

        ' A key that shrank sharply leaves the backup as it is. Example: 4 live values against a
        ' backup of 10 give 8 < 10, so nothing is saved; 5 against 10 give 10, not less, so the
        ' backup may be replaced.
        If reg.Count > 0 AndAlso backup.Count > 0 AndAlso reg.Count * 2 < backup.Count Then Exit Sub

        ' Equal maps write nothing; this same branch also creates the first backup of a key, since
        ' an empty backup never matches a filled key.
        If reg.Count > 0 AndAlso Not SameMap(reg, backup) Then
            SafeStore.SaveMap(storeName, reg)
        End If
    End Sub

    Private Function ReadKey(path As String, subKey As String) As Dictionary(Of String, SafeStore.RegValue)
        Dim map As New Dictionary(Of String, SafeStore.RegValue)()
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(path)
            If key Is Nothing Then Return map
            For Each vname As String In key.GetValueNames()
                If IsExcluded(subKey, vname) Then Continue For
                Dim data As Object = key.GetValue(vname)
                If data Is Nothing Then Continue For
                ' Kind is stored as the enum name, for example DWord or String, which KindOf and
                ' Convert read back during a restore.
                map(vname) = New SafeStore.RegValue(data.ToString(), key.GetValueKind(vname).ToString())
            Next
        End Using
        Return map
    End Function

    Private Sub RestoreKey(path As String, backup As Dictionary(Of String, SafeStore.RegValue))
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(path)
            If key Is Nothing Then Exit Sub
            For Each kv As KeyValuePair(Of String, SafeStore.RegValue) In backup
                Try
                    ' Failures are caught per value, so one bad entry does not block the rest of
                    ' the restore.
                    key.SetValue(kv.Key, Convert(kv.Value), KindOf(kv.Value.Kind))
                Catch ex As Exception

                End Try
            Next
        End Using
    End Sub

    Private Function IsExcluded(subKey As String, name As String) As Boolean
        If Not String.Equals(subKey, "Panes", StringComparison.OrdinalIgnoreCase) Then Return False
        For Each n As String In NotSettings
            If String.Equals(n, name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Private Function Convert(v As SafeStore.RegValue) As Object
        Dim number As Integer
        ' DWord data that parses as an Integer is written back as a number; everything else is
        ' passed on as its text.
        If String.Equals(v.Kind, "DWord", StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(v.Data, number) Then Return number
        Return v.Data
    End Function

    Private Function KindOf(kind As String) As RegistryValueKind
        If String.Equals(kind, "DWord", StringComparison.OrdinalIgnoreCase) Then Return RegistryValueKind.DWord
        Return RegistryValueKind.String
    End Function

    ''' <summary>
    ''' Data is compared case-sensitively and kind case-insensitively; with equal counts, finding
    ''' every key of a in b proves both maps hold the same keys.
    ''' </summary>
    Private Function SameMap(ByVal a As Dictionary(Of String, SafeStore.RegValue), b As Dictionary(Of String, SafeStore.RegValue)) As Boolean
        If a.Count <> b.Count Then Return False
        For Each kv As KeyValuePair(Of String, SafeStore.RegValue) In a
            If Not b.ContainsKey(kv.Key) Then Return False
            Dim other As SafeStore.RegValue = b(kv.Key)
            If Not String.Equals(kv.Value.Data, other.Data, StringComparison.Ordinal) Then Return False
            If Not String.Equals(kv.Value.Kind, other.Kind, StringComparison.OrdinalIgnoreCase) Then Return False
        Next
        Return True
    End Function

End Module
