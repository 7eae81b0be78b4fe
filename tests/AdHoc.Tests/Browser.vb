Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' A browser's side of a Web Forms page: one cookie jar per session, the form's fields as the page
''' rendered them, and postbacks of those fields with a clicked button or a list that posts itself.
''' </summary>
Public Class Browser
    ''' <summary>
    ''' Every page path is appended to this base as it stands, so a value set in ADHOC_URL must end
    ''' with a slash, as the default does.
    ''' </summary>
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("ADHOC_URL"), "http://localhost:8080/")

    Private ReadOnly oClient As HttpClient
    ''' <summary>
    ''' The address of the last page loaded, taken after any redirect; Post sends the form there.
    ''' </summary>
    Private sUrl As String
    ''' <summary>
    ''' The form's fields by posted name, rebuilt from each HTML page; Type and Choose overwrite
    ''' entries here until the next post.
    ''' </summary>
    Private oFields As New Dictionary(Of String, String)
    ''' <summary>
    ''' Enabled submit buttons, name to value; one is posted only when clicked, as a browser sends
    ''' only the button that submitted.
    ''' </summary>
    Private oButtons As New Dictionary(Of String, String)
    ''' <summary>
    ''' Each list's options as (shown text, value) pairs, in page order; Choose looks up the text
    ''' and posts the value.
    ''' </summary>
    Private oLists As New Dictionary(Of String, List(Of KeyValuePair(Of String, String)))

    Public Html As String = ""
    Public Response As HttpResponseMessage

    Public Sub New(Optional ByVal oSession As Browser = Nothing)
        ' With no session given, a new client gets its own CookieContainer, so the server's
        ' session cookie carries across this Browser's requests; passing a Browser reuses its
        ' client and cookies, which is how Popup stays in the same session.
        oClient = If(oSession Is Nothing, New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.Timeout = TimeSpan.FromMinutes(5)}, oSession.oClient)
    End Sub

    Public Function Open(ByVal sPage As String) As Browser
        ' Result blocks until the response arrives, within the client's five-minute timeout.
        Load(oClient.GetAsync(BaseUrl & sPage).Result)
        Return Me
    End Function

    ''' <summary>The popup a startup script opens, in this session.</summary>
    Public Function Popup() As Browser
        ' Only the first window.open in the page counts, and its URL is appended to BaseUrl, so a
        ' relative one such as 'MsgBox.aspx' opens BaseUrl & "MsgBox.aspx".
        Dim oMatch As Match = Regex.Match(Html, "window\.open\('([^']+)'")
        Assert.True(oMatch.Success, "no popup opens")
        Return New Browser(Me).Open(oMatch.Groups(1).Value)
    End Function

    ''' <summary>Chooses the option shown as sText in the list sName (by its value, as a browser posts it).</summary>
    Public Function Choose(ByVal sName As String, ByVal sText As String) As Browser
        ' FirstOrDefault gives Nothing when no option shows that text, which the assert turns into
        ' a failure naming the list.
        Dim sValue As String = (From o In Options(sName) Where o.Key = sText Select o.Value).FirstOrDefault
        Assert.True(sValue IsNot Nothing, sText & " is not in " & sName)
        oFields(Name(sName)) = sValue
        Return Me
    End Function

    Public Function Type(ByVal sName As String, ByVal sText As String) As Browser
        oFields(Name(sName)) = sText
        Return Me
    End Function

    Public Function Click(ByVal sButton As String) As Browser
        Assert.True(oButtons.ContainsKey(Name(sButton)), sButton & " is not an enabled button on the page")
        ' The button's value is encoded here because Post appends its extra text unchanged.
        Return Post(Name(sButton) & "=" & WebUtility.UrlEncode(oButtons(Name(sButton))))
    End Function

    ''' <summary>Chooses in a list that posts back by itself (AutoPostBack).</summary>
    Public Function Change(ByVal sName As String, ByVal sText As String) As Browser
        Choose(sName, sText)
        ' This sets the hidden field that ASP.NET's postback script would fill, so the server
        ' raises the list's change event with no button in the body.
        oFields("__EVENTTARGET") = Name(sName)
        Return Post(Nothing)
    End Function

    Public Function Post(ByVal sExtra As String) As Browser
        Dim oBody As New StringBuilder
        For Each oPair In oFields
            oBody.Append(WebUtility.UrlEncode(oPair.Key)).Append("="c).Append(WebUtility.UrlEncode(oPair.Value)).Append("&"c)
        Next
        ' sExtra goes in as given, already encoded; Nothing adds nothing and leaves the trailing
        ' ampersand.
        oBody.Append(sExtra)
        Load(oClient.PostAsync(sUrl, New StringContent(oBody.ToString, Encoding.UTF8, "application/x-www-form-urlencoded")).Result)
        Return Me
    End Function

    Public Function Options(ByVal sName As String) As List(Of KeyValuePair(Of String, String))
        Return If(oLists.ContainsKey(Name(sName)), oLists(Name(sName)), New List(Of KeyValuePair(Of String, String)))
    End Function

    Public Function Texts(ByVal sName As String) As String()
        Return (From o In Options(sName) Select o.Key).ToArray
    End Function

    ''' <summary>The text of an enabled button, or Nothing where the page shows none.</summary>
    Public Function ButtonText(ByVal sButton As String) As String
        Return If(oButtons.ContainsKey(Name(sButton)), oButtons(Name(sButton)), Nothing)
    End Function

    ''' <summary>The text of the element with that id (a label or span).</summary>
    Public Function Text(ByVal sId As String) As String
        ' Only the text before the element's first inner tag is captured, and sId goes into the
        ' pattern unescaped; with no such id the result is Nothing.
        Dim oMatch As Match = Regex.Match(Html, "id=""(?:ahMain_)?" & sId & """[^>]*>([^<]*)<")
        Return If(oMatch.Success, WebUtility.HtmlDecode(oMatch.Groups(1).Value).Trim, Nothing)
    End Function

    Public Function Field(ByVal sName As String) As String
        Return If(oFields.ContainsKey(Name(sName)), oFields(Name(sName)), Nothing)
    End Function

    Public Function Alerts() As String()
        ' An escaped quote inside an alert ends the match early, so such a message comes back cut
        ' short.
        Return (From m As Match In Regex.Matches(Html, "alert\('([^']*)'\)") Select m.Groups(1).Value).ToArray
    End Function

    Public Function Bytes() As Byte()
        Return Response.Content.ReadAsByteArrayAsync.Result
    End Function

    ' A control inside the wizard is named ahMain$ID.
    Private Function Name(ByVal sName As String) As String
        ' A name the page already uses stays as it is; otherwise the prefix is added, so "cmdAHs1"
        ' posts as "ahMain$cmdAHs1".
        If oFields.ContainsKey(sName) OrElse oButtons.ContainsKey(sName) OrElse oLists.ContainsKey(sName) Then Return sName
        Return "ahMain$" & sName
    End Function

    Private Sub Load(ByVal oResponse As HttpResponseMessage)
        Response = oResponse
        ' After redirects HttpClient's RequestMessage is the final request, so the next Post goes
        ' to the page shown, such as Output.aspx.
        sUrl = oResponse.RequestMessage.RequestUri.ToString
        ' A download leaves the page and its form as they were, as a browser does.
        If oResponse.Content.Headers.ContentType Is Nothing OrElse oResponse.Content.Headers.ContentType.MediaType <> "text/html" Then
            Html = ""
            Exit Sub
        End If
        ' All three maps are cleared only for an HTML response; the early exit above keeps them
        ' for a download.
        oFields.Clear()
        oButtons.Clear()
        oLists.Clear()
        Html = Encoding.UTF8.GetString(Bytes)

        ' The pattern lets a quoted attribute value hold ">" without ending the tag.
        For Each oInput As Match In Regex.Matches(Html, "<input\b(?:[^>""]|""[^""]*"")*>")
            Dim oAttr As Dictionary(Of String, String) = Attributes(oInput.Value)
            Dim sType As String = If(oAttr.ContainsKey("type"), oAttr("type"), "text")
            ' An input without a name is never posted, so it is skipped.
            If Not oAttr.ContainsKey("name") Then Continue For
            If sType = "submit" Then
                If Not oAttr.ContainsKey("disabled") Then oButtons(oAttr("name")) = oAttr("value")
            ElseIf sType <> "radio" OrElse oAttr.ContainsKey("checked") Then
                oFields(oAttr("name")) = If(oAttr.ContainsKey("value"), oAttr("value"), "")
            End If
        Next
        ' One newline right after the opening tag is dropped, as HTML parsing drops it.
        For Each oArea As Match In Regex.Matches(Html, "<textarea\b[^>]*name=""([^""]+)""[^>]*>\r?\n?(.*?)</textarea>", RegexOptions.Singleline)
            oFields(oArea.Groups(1).Value) = WebUtility.HtmlDecode(oArea.Groups(2).Value)
        Next
        For Each oSelect As Match In Regex.Matches(Html, "<select\b[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim oItems As New List(Of KeyValuePair(Of String, String))
            For Each oOption As Match In Regex.Matches(oSelect.Groups(2).Value, "<option\b((?:[^>""]|""[^""]*"")*)>(.*?)</option>", RegexOptions.Singleline)
                Dim oAttr As Dictionary(Of String, String) = Attributes(oOption.Groups(1).Value)
                oItems.Add(New KeyValuePair(Of String, String)(WebUtility.HtmlDecode(oOption.Groups(2).Value).Trim, oAttr("value")))
                ' The selected option becomes the posted value; a list with none selected posts no
                ' field at all.
                If oAttr.ContainsKey("selected") Then oFields(oSelect.Groups(1).Value) = oAttr("value")
            Next
            oLists(oSelect.Groups(1).Value) = oItems
        Next
    End Sub

    Private Shared Function Attributes(ByVal sTag As String) As Dictionary(Of String, String)
        Dim oAttr As New Dictionary(Of String, String)
        ' Only double-quoted name="value" pairs are read; names are lower-cased and values
        ' decoded, so a bare attribute without quotes is never seen.
        For Each oMatch As Match In Regex.Matches(sTag, "([\w-]+)=""([^""]*)""")
            oAttr(oMatch.Groups(1).Value.ToLower) = WebUtility.HtmlDecode(oMatch.Groups(2).Value)
        Next
        Return oAttr
    End Function

End Class
