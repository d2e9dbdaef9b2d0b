''' <summary>
''' Requests to the example site, started by serve.sh on the port that PORT names, or on port 80.
''' </summary>
Public Module Site
    Public ReadOnly Root As String = "http://localhost:" & If(Environment.GetEnvironmentVariable("PORT"), "80")

    Public Function GetPage(ByVal path As String) As String
        Using client As New WebClient()
            Return client.DownloadString(Root & path)
        End Using
    End Function

    ''' <summary>
    ''' Posts a page back as its form would: its hidden fields, then the given name and value pairs.
    ''' </summary>
    Public Function Post(ByVal path As String, ByVal page As String, ByVal ParamArray fields() As String) As String
        Dim values As New NameValueCollection()
        For Each hidden As Match In Regex.Matches(page, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            values(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        For i As Integer = 0 To fields.Length - 1 Step 2
            values(fields(i)) = fields(i + 1)
        Next
        Using client As New WebClient()
            Return Encoding.UTF8.GetString(client.UploadValues(Root & path, values))
        End Using
    End Function

    ''' <summary>
    ''' Sends a spell control's client callback from a fresh page and returns the mistaken words.
    ''' </summary>
    Public Function CallbackWords(ByVal path As String, ByVal controlId As String, ByVal argument As String) As String()
        Dim result As String = Post(path, GetPage(path), "__CALLBACKID", controlId, "__CALLBACKPARAM", argument)
        Return (From m As Match In Regex.Matches(result, """MistakenWord"":""([^""]*)""") Select m.Groups(1).Value).ToArray()
    End Function
End Module
