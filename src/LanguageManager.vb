' Fetches localized strings from the assembly's embedded resources, in English until SetLanguage
' changes the culture used by later GetString calls.
Imports System.Globalization
Imports System.Resources

Public Class LanguageManager
    Private resourceManager As ResourceManager
    Private cultureInfo As CultureInfo

    Public Sub New()
        cultureInfo = New CultureInfo("en")
        resourceManager = New ResourceManager("Dose_for_Excel.Resources", GetType(LanguageManager).Assembly)
    End Sub

    Public Sub SetLanguage(languageCode As String)
        cultureInfo = New CultureInfo(languageCode)
    End Sub

    Public Function GetString(name As String) As String
        ' Returns Nothing for a missing name, and a culture without its own value falls back to
        ' the neutral resources.
        Return resourceManager.GetString(name, cultureInfo)
    End Function
End Class
