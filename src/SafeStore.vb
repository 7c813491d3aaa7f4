' Keeps named data, either a list of strings or a map of registry-style values, in three places at
' once: a JSON file under the roaming application-data folder, another under the local one, and a
' string value under a per-user registry key. Every save stamps the data and writes all three
' copies. Every load reads all three, takes the copy with the highest stamp and rewrites any
' location that is missing or behind. Items and Map share one name space: each save writes a whole
' new copy, so saving a list under a name drops any map stored under it, and the reverse.
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.Win32

Public Module SafeStore

    ''' <summary>
    ''' Public because SettingsGuard builds its settings root from this value; the store key below
    ''' sits under it.
    ''' </summary>
    Public Const RegRoot As String = "Software\Symetra\Dose for Excel"
    Private Const RegStoreKey As String = RegRoot & "\Store"
    Private Const FolderName As String = "Dose for Excel"

    ''' <summary>
    ''' One registry value held as text plus the name of its RegistryValueKind, for example DWord or
    ''' String; the parameterless constructor leaves both Nothing.
    ''' </summary>
    Public Class RegValue
        Public Data As String
        Public Kind As String
        Public Sub New()
        End Sub
        Public Sub New(dataIn As String, kindIn As String)
            Data = dataIn
            Kind = kindIn
        End Sub
    End Class

    ''' <summary>
    ''' The unit written to each location. Stamp orders copies across locations; Save sets only
    ''' Items and SaveMap sets only Map, and Deserialize leaves a field Nothing when its JSON
    ''' property is absent.
    ''' </summary>
    Private Class Copy
        Public Stamp As Long
        Public Items As List(Of String)
        Public Map As Dictionary(Of String, RegValue)
    End Class

    ''' <summary>
    ''' Changing these names makes existing copies load without their items or map, and without a
    ''' readable stamp a copy is treated as missing.
    ''' </summary>
    Private Const FieldStamp As String = "stamp"
    Private Const FieldItems As String = "items"
    Private Const FieldMap As String = "map"

    ''' <summary>
    ''' Returns an empty list rather than Nothing when no copy exists or the winning copy holds only
    ''' a map.
    ''' </summary>
    Public Function Load(name As String) As List(Of String)
        Dim c As Copy = LoadCopy(name)
        If c Is Nothing OrElse c.Items Is Nothing Then Return New List(Of String)()
        Return c.Items
    End Function

    Public Function LoadMap(name As String) As Dictionary(Of String, RegValue)
        Dim c As Copy = LoadCopy(name)
        If c Is Nothing OrElse c.Map Is Nothing Then Return New Dictionary(Of String, RegValue)()
        Return c.Map
    End Function

    ''' <summary>
    ''' Picks the newest copy and repairs the others. Example: roaming stamp 5, local stamp 7 and
    ''' registry missing make the local copy the winner, and both the roaming file and the registry
    ''' value are rewritten with it. Unreadable copies count as missing.
    ''' </summary>
    Private Function LoadCopy(name As String) As Copy
        Dim fromRoaming As Copy = ReadFile(RoamingPath(name))
        Dim fromLocal As Copy = ReadFile(LocalPath(name))
        Dim fromRegistry As Copy = ReadRegistry(name)

        ' Newer keeps its first argument on equal stamps, so on a tie roaming beats local and
        ' local beats registry.
        Dim winner As Copy = Nothing
        winner = Newer(winner, fromRoaming)
        winner = Newer(winner, fromLocal)
        winner = Newer(winner, fromRegistry)

        If winner Is Nothing Then Return Nothing
        ' Compared by stamp only; a location with the winner's stamp but different content is left
        ' as it is.
        If fromRoaming Is Nothing OrElse fromRoaming.Stamp <> winner.Stamp Then WriteFile(RoamingPath(name), winner)
        If fromLocal Is Nothing OrElse fromLocal.Stamp <> winner.Stamp Then WriteFile(LocalPath(name), winner)
        If fromRegistry Is Nothing OrElse fromRegistry.Stamp <> winner.Stamp Then WriteRegistry(name, winner)
        Return winner
    End Function

    Public Sub Save(name As String, items As List(Of String))
        If items Is Nothing Then items = New List(Of String)()
        Dim c As New Copy()
        c.Items = items
        WriteAll(name, c)
    End Sub

    Public Sub SaveMap(name As String, map As Dictionary(Of String, RegValue))
        If map Is Nothing Then map = New Dictionary(Of String, RegValue)()
        Dim c As New Copy()
        c.Map = map
        WriteAll(name, c)
    End Sub

    ''' <summary>
    ''' The stamp is computed from the copies as they stand before any of them is overwritten, so it
    ''' is higher than every stamp readable at that moment.
    ''' </summary>
    Private Sub WriteAll(name As String, c As Copy)
        c.Stamp = NextStamp(name)
        WriteFile(RoamingPath(name), c)
        WriteFile(LocalPath(name), c)
        WriteRegistry(name, c)
    End Sub

    ''' <summary>
    ''' Only checks readability, in roaming, local, registry order, stopping at the first hit;
    ''' unlike LoadCopy it rewrites nothing.
    ''' </summary>
    Public Function Exists(name As String) As Boolean
        If ReadFile(RoamingPath(name)) IsNot Nothing Then Return True
        If ReadFile(LocalPath(name)) IsNot Nothing Then Return True
        If ReadRegistry(name) IsNot Nothing Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Uses the current UTC tick count unless a stored stamp is already at or beyond it, as after a
    ''' clock change; then it uses the highest stored stamp plus one. Example: stored stamps 900 and
    ''' 1000 with a clock reading 950 give 1001.
    ''' </summary>
    Private Function NextStamp(name As String) As Long
        Dim best As Long = 0
        Dim c As Copy = ReadFile(RoamingPath(name))
        If c IsNot Nothing AndAlso c.Stamp > best Then best = c.Stamp
        c = ReadFile(LocalPath(name))
        If c IsNot Nothing AndAlso c.Stamp > best Then best = c.Stamp
        c = ReadRegistry(name)
        If c IsNot Nothing AndAlso c.Stamp > best Then best = c.Stamp
        Dim t As Long = DateTime.UtcNow.Ticks
        If t > best Then Return t
        Return best + 1
    End Function

    Private Function Newer(a As Copy, b As Copy) As Copy
        If b Is Nothing Then Return a
        If a Is Nothing Then Return b
        If b.Stamp > a.Stamp Then Return b
        Return a
    End Function

    ''' <summary>
    ''' Produces single-line JSON with the stamp and whichever of items and map is set; each map
    ''' entry becomes an object with v for the data and k for the kind.
    ''' </summary>
    Private Function Serialize(c As Copy) As String
        Dim root As New JObject()
        root(FieldStamp) = c.Stamp
        If c.Items IsNot Nothing Then
            Dim arr As New JArray()
            For Each s As String In c.Items
                arr.Add(s)
            Next
            root(FieldItems) = arr
        End If
        If c.Map IsNot Nothing Then
            Dim mo As New JObject()
            For Each kv As KeyValuePair(Of String, RegValue) In c.Map
                Dim entry As New JObject()
                entry("v") = kv.Value.Data
                entry("k") = kv.Value.Kind
                mo(kv.Key) = entry
            Next
            root(FieldMap) = mo
        End If
        Return root.ToString(Formatting.None)
    End Function

    Private Function Deserialize(text As String) As Copy
        ' Empty text, such as an empty registry value, counts as no copy.
        If String.IsNullOrEmpty(text) Then Return Nothing
        Dim root As JObject
        Dim c As Copy
        Try
            Using reader As New JsonTextReader(New StringReader(text))
                ' Turns off date parsing so date-like strings come back exactly as stored instead
                ' of being converted and reformatted.
                reader.DateParseHandling = DateParseHandling.None
                root = JObject.Load(reader)
            End Using
            c = New Copy()
            ' Any parse or conversion failure, including a missing stamp, lands in the catch and
            ' makes the whole copy count as missing.
            c.Stamp = CType(root(FieldStamp), Long)

            Dim arr As JArray = TryCast(root(FieldItems), JArray)
            If arr IsNot Nothing Then
                c.Items = New List(Of String)()
                For Each tok In arr
                    Dim s As String = CType(tok, String)
                    ' Null and empty items are dropped, so a saved empty string does not survive a
                    ' round trip.
                    If Not String.IsNullOrEmpty(s) Then c.Items.Add(s)
                Next
            End If

            Dim mo As JObject = TryCast(root(FieldMap), JObject)
            If mo IsNot Nothing Then
                c.Map = New Dictionary(Of String, RegValue)()
                For Each kv As KeyValuePair(Of String, JToken) In mo
                    ' Map entries that are not objects are skipped rather than failing the whole
                    ' copy.
                    Dim entry As JObject = TryCast(kv.Value, JObject)
                    If entry IsNot Nothing Then
                        c.Map(kv.Key) = New RegValue(CStr(entry("v")), CStr(entry("k")))
                    End If
                Next
            End If
            Return c
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function RoamingPath(name As String) As String
        Return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), FolderName), name & ".json")
    End Function

    Private Function LocalPath(name As String) As String
        Return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), FolderName), name & ".json")
    End Function

    ''' <summary>
    ''' Missing, unreadable or invalid files all return Nothing, which LoadCopy treats as a location
    ''' to rewrite.
    ''' </summary>
    Private Function ReadFile(filePath As String) As Copy
        Try
            If Not File.Exists(filePath) Then Return Nothing
            Return Deserialize(File.ReadAllText(filePath, Encoding.UTF8))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub WriteFile(filePath As String, c As Copy)
        Try
            Dim dir As String = Path.GetDirectoryName(filePath)
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            ' Writes to a sibling .tmp file first and then replaces the target, so a failure while
            ' writing leaves the previous file in place. Errors are swallowed, so a location that
            ' could not be written keeps its older copy until a later load rewrites it.
            Dim tmp As String = filePath & ".tmp"
            File.WriteAllText(tmp, Serialize(c), Encoding.UTF8)
            If File.Exists(filePath) Then File.Delete(filePath)
            File.Move(tmp, filePath)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The registry copy is one string value, named after the store name, under the per-user store
    ''' key.
    ''' </summary>
    Private Function ReadRegistry(name As String) As Copy
        Try
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegStoreKey)
                If key Is Nothing Then Return Nothing
                Dim value As Object = key.GetValue(name)
                If value Is Nothing Then Return Nothing
                Return Deserialize(value.ToString())
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub WriteRegistry(name As String, c As Copy)
        Try
            ' CreateSubKey opens the store key or creates it; failures are ignored, as they are
            ' for files.
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegStoreKey)
                If key Is Nothing Then Exit Sub
                key.SetValue(name, Serialize(c), RegistryValueKind.String)
            End Using
        Catch ex As Exception

        End Try
    End Sub

End Module
