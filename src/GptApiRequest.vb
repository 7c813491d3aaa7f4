' Posts a prompt with a bearer key to the OpenAI completions endpoint and returns the raw response
' text unparsed. Because the JSON body is concatenated by hand, SendRequest relies on EscapeJson
' so that quotes, backslashes and line breaks in the prompt keep the body valid.
Imports System.IO
Imports System.Net

Public Class GptApiRequest
    Public Shared Function SendRequest(prompt As String, apiKey As String) As String
        Dim apiUrl = "https://api.openai.com/v1/engines/davinci/completions"
        Dim httpWebRequest = DirectCast(WebRequest.Create(apiUrl), HttpWebRequest)
        httpWebRequest.ContentType = "application/json"
        httpWebRequest.Method = "POST"
        httpWebRequest.Headers.Add("Authorization", "Bearer " & apiKey)

        Using streamWriter = New StreamWriter(httpWebRequest.GetRequestStream())
            Dim json = "{""prompt"": """ & EscapeJson(prompt) & """, ""max_tokens"": 150}"
            streamWriter.Write(json)
            streamWriter.Flush()
            streamWriter.Close()
        End Using

        Dim httpResponse = DirectCast(httpWebRequest.GetResponse(), HttpWebResponse)

        Using streamReader = New StreamReader(httpResponse.GetResponseStream())
            Return streamReader.ReadToEnd()
        End Using
    End Function

    Private Shared Function EscapeJson(value As String) As String
        If value Is Nothing Then Return ""
        ' Backslashes are replaced first, or the ones added for quotes and control characters
        ' would be doubled; a"b becomes a\"b.
        Return value.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(vbTab, "\t")
    End Function
End Class
