Imports System.IO
Imports System.Net
Imports System.Web

''' <summary>
''' Does what a browser does with the site: keeps cookies, follows redirects, and posts a page's
''' form back with its hidden fields, its current values and the clicked button.
''' </summary>
Public Class Browser

    ''' <summary>
    ''' Base address of the site under test; paths passed to Get are resolved against it.
    ''' </summary>
    Public Shared ReadOnly SiteUrl As String = Environment.GetEnvironmentVariable("SITE_URL")

    ''' <summary>
    ''' Holds the session and sign-in cookies for this instance, so separate Browser objects act as
    ''' separate visitors.
    ''' </summary>
    Private ReadOnly _cookies As New CookieContainer()
    Public Property Url As String = ""
    ''' <summary>
    ''' Body of the last response, which FormFields and Post read to build the next postback.
    ''' </summary>
    Public Property Html As String = ""
    ''' <summary>
    ''' HTTP status of the last response, including error statuses, because Send keeps the response
    ''' a WebException carries.
    ''' </summary>
    Public Property Status As Integer

    Public Function [Get](ByVal path As String) As String
        Return Send("GET", New Uri(New Uri(SiteUrl), path).ToString(), Nothing)
    End Function

    ''' <summary>Posts the form: the given values override the page's own, button names the clicked submit.</summary>
    Public Function Post(ByVal values As Dictionary(Of String, String), Optional ByVal button As String = Nothing) As String
        Dim fields As Dictionary(Of String, String) = FormFields()
        For Each pair In values
            ' A Nothing value drops the field, as an unchecked box or an absent input would; any
            ' other value replaces or adds it.
            If pair.Value Is Nothing Then fields.Remove(pair.Key) Else fields(pair.Key) = pair.Value
        Next
        ' A browser sends a submit button's name only when it is clicked, so the name in the body
        ' marks which button was clicked; its value is arbitrary.
        If button IsNot Nothing Then fields(button) = "x"
        Dim body As String = String.Join("&", fields.Select(Function(f) HttpUtility.UrlEncode(f.Key) & "=" & HttpUtility.UrlEncode(f.Value)))
        ' The action comes from the first form tag, is HTML-decoded so &amp; becomes &, and is
        ' resolved against the current address.
        Dim action As String = HttpUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value)
        Return Send("POST", New Uri(New Uri(Url), action).ToString(), body)
    End Function

    Public Function Click(ByVal button As String, ParamArray values() As String) As String
        Return Post(Pairs(values), button)
    End Function

    ''' <summary>A postback raised by script (a LinkButton or an AutoPostBack list).</summary>
    Public Function PostBack(ByVal target As String, ParamArray values() As String) As String
        Dim fields As Dictionary(Of String, String) = Pairs(values)
        ' Fills the hidden fields that the page's postback script would set, naming the control
        ' that raised the event.
        fields("__EVENTTARGET") = target
        fields("__EVENTARGUMENT") = ""
        Return Post(fields)
    End Function

    Public Shared Function Pairs(ByVal values() As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        ' Values are read as name, value pairs; an odd last item is ignored, so {"a", "1", "b"}
        ' gives only a=1, and a repeated name keeps its last value.
        For i As Integer = 0 To values.Length - 2 Step 2
            result(values(i)) = values(i + 1)
        Next
        Return result
    End Function

    ''' <summary>The values the form would send now, as a browser reads them from the page.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input([^>]*)>")
            Dim name As String = Attr(input.Value, "name")
            Dim type As String = Attr(input.Value, "type").ToLower()
            ' Nameless inputs and buttons are left out because a browser sends only the button
            ' that was clicked.
            If name = "" OrElse type = "submit" OrElse type = "image" OrElse type = "button" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not input.Value.Contains("checked") Then Continue For
            ' A checked box without its own value sends "on", as browsers do.
            fields(name) = If(type = "checkbox" AndAlso Attr(input.Value, "value") = "", "on", Attr(input.Value, "value"))
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            ' Singleline lets the match run across lines, and the text is HTML-decoded to the
            ' value a browser would post.
            fields(Attr(area.Value, "name")) = HttpUtility.HtmlDecode(area.Groups(2).Value)
        Next
        For Each list As Match In Regex.Matches(Html, "<select([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim options As MatchCollection = Regex.Matches(list.Groups(2).Value, "<option([^>]*)>")
            If options.Count = 0 Then Continue For
            Dim chosen As Match = options.Cast(Of Match)().FirstOrDefault(Function(o) o.Value.Contains("selected"))
            ' The option marked selected wins; otherwise the first option is sent, as a browser
            ' sends the first item of a single-choice list. Lists with no options are skipped.
            fields(Attr(list.Value, "name")) = Attr(If(chosen, options(0)).Value, "value")
        Next
        Return fields
    End Function

    ''' <summary>The value of the option whose text is given, in the list of that name.</summary>
    Public Function OptionValue(ByVal listName As String, ByVal text As String) As String
        Dim list As Match = Regex.Match(Html, "<select[^>]*name=""" & Regex.Escape(listName) & """[^>]*>(.*?)</select>", RegexOptions.Singleline)
        ' The option's text must equal the given text exactly, with nothing around it.
        Dim item As Match = Regex.Match(list.Groups(1).Value, "<option[^>]*value=""([^""]*)""[^>]*>" & Regex.Escape(text) & "</option>")
        Check.IsTrue(item.Success, "no option """ & text & """ in " & listName)
        Return HttpUtility.HtmlDecode(item.Groups(1).Value)
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        ' The \b keeps a search for value from matching inside a longer attribute name; a missing
        ' attribute gives "".
        Return HttpUtility.HtmlDecode(Regex.Match(tag, "\b" & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    Private Function Send(ByVal method As String, ByVal target As String, ByVal body As String) As String
        ' Allows the first request and up to ten redirects; after that the body of the last
        ' redirect is returned.
        For redirects As Integer = 0 To 10
            Dim request As HttpWebRequest = CType(WebRequest.Create(target), HttpWebRequest)
            request.Method = method
            request.CookieContainer = _cookies
            ' Redirects are followed here, so each response's cookies reach the container and Url
            ' ends at the final address.
            request.AllowAutoRedirect = False
            If Url <> "" Then request.Referer = Url
            If body IsNot Nothing Then
                request.ContentType = "application/x-www-form-urlencoded"
                Using writer As New StreamWriter(request.GetRequestStream())
                    writer.Write(body)
                End Using
            End If
            Dim response As HttpWebResponse
            Try
                response = CType(request.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                response = CType(ex.Response, HttpWebResponse)
            End Try
            Using response
                Status = CInt(response.StatusCode)
                Url = target
                Using reader As New StreamReader(response.GetResponseStream())
                    Html = reader.ReadToEnd()
                End Using
                If Status < 300 OrElse Status >= 400 Then Return Html
                ' The Location header is resolved against the current address, and the next
                ' request is a GET without a body, so a posted form is not sent again.
                target = New Uri(New Uri(target), response.Headers("Location")).ToString()
                method = "GET"
                body = Nothing
            End Using
        Next
        Return Html
    End Function

End Class
