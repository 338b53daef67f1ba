Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' A browser for the tests: keeps cookies, posts a page's form back with its hidden fields.
Public Class Browser
    ''' <summary>
    ''' Get and CookieValue resolve against this base address, while Post resolves the form action
    ''' against the current Url instead.
    ''' </summary>
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:18080/")
    ''' <summary>
    ''' The handler writes every response cookie into this container, so a sign-in lasts across
    ''' requests; it is public so another client can post as the same user.
    ''' </summary>
    Public ReadOnly Cookies As New CookieContainer()
    Private ReadOnly client As HttpClient
    ''' <summary>
    ''' Url, Html and ContentType describe the last response only; Post and Field read Html, so a
    ''' page must be fetched before either is called.
    ''' </summary>
    Public Url As String
    Public Html As String
    Public ContentType As String

    Public Sub New()
        ' Redirects are followed, so after a sign-in or sign-out Url holds the final address
        ' rather than the posted one; the long timeout covers large uploads.
        client = New HttpClient(New HttpClientHandler With {.CookieContainer = Cookies, .AllowAutoRedirect = True}) With {.Timeout = TimeSpan.FromMinutes(3)}
    End Sub

    Public Function [Get](path As String) As String
        ' Combining through Uri means a path starting with "/" replaces any path part of BaseUrl
        ' rather than appending to it.
        Return Send(New HttpRequestMessage(HttpMethod.Get, New Uri(New Uri(BaseUrl), path)))
    End Function

    ' Posts the page's form: its hidden fields and inputs with values, then the given fields.
    ' A name ending in ".x" stands for an ImageButton and also sends ".y".
    Public Function Post(fields As IDictionary(Of String, String), Optional files As IDictionary(Of String, String) = Nothing) As String
        ' Later writes overwrite earlier ones: inputs, then selects, then textareas, then the
        ' caller's fields, which therefore win.
        Dim values As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input[^>]*>", RegexOptions.IgnoreCase)
            Dim name = Attr(m.Value, "name"), type = If(Attr(m.Value, "type"), "").ToLower()
            ' Buttons are left out so that only the one named in fields is sent, as a browser
            ' sends just the clicked button; file inputs come through the files argument.
            If name Is Nothing OrElse type = "submit" OrElse type = "image" OrElse type = "file" OrElse type = "button" Then Continue For
            ' A checkbox or radio counts as ticked when "checked" appears anywhere in its tag
            ' text.
            If (type = "checkbox" OrElse type = "radio") AndAlso Not m.Value.ToLower().Contains("checked") Then Continue For
            ' An unticked value-less checkbox was skipped above; a ticked one without a value
            ' sends "on", as browsers do.
            values(WebUtility.HtmlDecode(name)) = WebUtility.HtmlDecode(If(Attr(m.Value, "value"), If(type = "checkbox", "on", "")))
        Next
        For Each m As Match In Regex.Matches(Html, "<select[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' Two alternatives cover "selected" before or after "value"; only one alternative
            ' matches, so the other group is empty.
            Dim opt = Regex.Match(m.Groups(2).Value, "<option[^>]*selected[^>]*value=""([^""]*)""|<option[^>]*value=""([^""]*)""[^>]*selected", RegexOptions.IgnoreCase)
            ' With no selected option the first option that has a value is taken, as a browser
            ' submits the first option by default.
            If Not opt.Success Then opt = Regex.Match(m.Groups(2).Value, "<option[^>]*value=""([^""]*)""", RegexOptions.IgnoreCase)
            ' Joining both groups gives the value of whichever alternative matched.
            If opt.Success Then values(WebUtility.HtmlDecode(m.Groups(1).Value)) = WebUtility.HtmlDecode(opt.Groups(1).Value & opt.Groups(2).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea[^>]*name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' A leading CR/LF is dropped because HTML parsing ignores one newline right after the
            ' opening textarea tag.
            values(WebUtility.HtmlDecode(m.Groups(1).Value)) = WebUtility.HtmlDecode(m.Groups(2).Value.TrimStart(ChrW(13), ChrW(10)))
        Next
        For Each kv In fields
            ' An ImageButton posts both coordinates, e.g. "btn.x"="3" also sends "btn.y"="1"; the
            ' ".y" is written first so a caller's own ".y" still wins.
            If kv.Key.EndsWith(".x") Then values(kv.Key.Substring(0, kv.Key.Length - 2) & ".y") = "1"
            values(kv.Key) = kv.Value
        Next
        ' Only the first form's action is used; when none is found the empty string resolves to
        ' the current Url.
        Dim action = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""", RegexOptions.IgnoreCase).Groups(1).Value)
        ' Resolving against Url keeps a relative action such as "res.aspx" under the folder of the
        ' page just loaded.
        Dim request As New HttpRequestMessage(HttpMethod.Post, New Uri(New Uri(Url), action))
        If files Is Nothing Then
            request.Content = New FormUrlEncodedContent(values)
        Else
            ' With files every scraped field becomes a string part and each file is read wholly
            ' into memory, sent under its own disk file name.
            Dim multi As New MultipartFormDataContent()
            For Each kv In values
                multi.Add(New StringContent(kv.Value), kv.Key)
            Next
            For Each kv In files
                multi.Add(New ByteArrayContent(IO.File.ReadAllBytes(kv.Value)), kv.Key, IO.Path.GetFileName(kv.Value))
            Next
            request.Content = multi
        End If
        Return Send(request)
    End Function

    Public Function Post(ParamArray pairs() As String) As String
        ' Arguments alternate name, value, name, value.
        Return Post(Pairs2(pairs))
    End Function

    Public Shared Function Pairs2(pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        ' An odd count drops the trailing name, e.g. {"a","1","b"} gives only a=1; a repeated name
        ' keeps its last value.
        For i = 0 To pairs.Length - 2 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    ' The form field name of the control whose name ends with the given ID.
    Public Function Field(id As String) As String
        ' The "\b" lets a prefixed control name match, e.g. id "up" finds name="ctl00$main$up";
        ' when nothing matches the id itself is returned.
        Dim m = Regex.Match(Html, "name=""([^""]*\b" & Regex.Escape(id) & ")""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), id)
    End Function

    Private Function Send(request As HttpRequestMessage) As String
        ' Blocking on Result keeps each test call synchronous; the response is disposed once its
        ' body is read.
        Using response = client.SendAsync(request).Result
            ' RequestMessage reflects the last hop after redirects, which is why Url can differ
            ' from the address requested.
            Url = response.RequestMessage.RequestUri.ToString()
            Html = response.Content.ReadAsStringAsync().Result
            ' Nothing when the response carries no Content-Type header.
            ContentType = response.Content.Headers.ContentType?.ToString()
            Return Html
        End Using
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        ' Only double-quoted attributes are found, case-insensitively; the first match in the tag
        ' wins.
        Dim m = Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        ' Nothing signals a missing attribute, which Post uses to skip nameless inputs and to fall
        ' back to a default type or value.
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    Public Function CookieValue(name As String) As String
        ' Only cookies that would be sent to BaseUrl are looked up; an absent cookie gives
        ' Nothing.
        Dim c = Cookies.GetCookies(New Uri(BaseUrl))(name)
        Return If(c Is Nothing, Nothing, c.Value)
    End Function
End Class
