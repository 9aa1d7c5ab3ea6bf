Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>Fetches pages and posts their forms back as a browser does, keeping cookies and sending the current page as referrer.</summary>
Public Class Browser
    ''' <summary>
    ''' Every request from this browser uses this one container, so the session cookie set at login
    ''' carries into later pages. That is why each test user, and each separate session, needs its
    ''' own Browser.
    ''' </summary>
    Public ReadOnly Cookies As New CookieContainer()
    ''' <summary>
    ''' Send replaces this on every response, error pages included. Post, ClickInRow, IdInRow,
    ''' TextOf and ValueOf all read the current page from here.
    ''' </summary>
    Public Html As String = ""
    ''' <summary>
    ''' The address the last response came from, after any redirects. It is the base for relative
    ''' addresses and the next Referer, and is Nothing until the first request.
    ''' </summary>
    Public Url As Uri

    Public Function [Get](ByVal address As String) As String
        ' Before any request, the address resolves against SiteFixture.Root. After that it
        ' resolves against the current page, so a bare page name stays in the current page's
        ' folder.
        Return Send(New Uri(If(Url, SiteFixture.Root), address), Nothing)
    End Function

    ''' <summary>
    ''' Posts the page's form: every field as the page holds it, then the given changes.
    ''' A button is named by its field name; an image button gets .x and .y; a link or a
    ''' list that posts back is named by target.
    ''' </summary>
    Public Function Post(ByVal changes As Dictionary(Of String, String), Optional ByVal button As String = Nothing, Optional ByVal target As String = Nothing) As String
        ' Later assignments to a key replace earlier ones. This is how the page's own values are
        ' overridden by target, then by changes, then by button.
        Dim fields As New Dictionary(Of String, String)
        ' The whole page is scanned with regular expressions rather than a parsed DOM, so inputs
        ' from every form on the page end up in one body.
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim type As String = Attr(m.Value, "type").ToLowerInvariant()
            Dim name As String = Attr(m.Value, "name")
            ' Buttons are left out here so that only the one named by button is sent, as a browser
            ' sends only the clicked submit.
            If name = "" OrElse type = "submit" OrElse type = "image" OrElse type = "button" Then Continue For
            ' An unchecked box or radio sends nothing. The test is a plain substring search for
            ' "checked" anywhere in the tag.
            If (type = "checkbox" OrElse type = "radio") AndAlso Not m.Value.Contains("checked") Then Continue For
            fields(name) = Attr(m.Value, "value")
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            fields(Attr(m.Groups(1).Value, "name")) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            ' A disabled list is skipped, matching a browser, which does not submit it.
            If m.Groups(1).Value.Contains("disabled") Then Continue For
            Dim options As MatchCollection = Regex.Matches(m.Groups(2).Value, "<option\b[^>]*>", RegexOptions.IgnoreCase)
            If options.Count = 0 Then Continue For
            ' When no option is marked, the first option is what the list shows and posts. If
            ' several are marked, the last one found wins.
            Dim chosen As String = options(0).Value
            For Each o As Match In options
                If o.Value.Contains("selected") Then chosen = o.Value
            Next
            fields(Attr(m.Groups(1).Value, "name")) = Attr(chosen, "value")
        Next
        If target IsNot Nothing Then
            ' This mirrors an ASP.NET __doPostBack call: the control name goes in __EVENTTARGET
            ' and the argument is left empty.
            fields("__EVENTTARGET") = target
            fields("__EVENTARGUMENT") = ""
        End If
        For Each change As KeyValuePair(Of String, String) In changes
            fields(change.Key) = change.Value
        Next
        If button IsNot Nothing Then
            Dim tag As Match = Regex.Match(Html, "<input\b[^>]*name=""" & Regex.Escape(button) & """[^>]*>")
            ' An image button sends click coordinates instead of a value. The point 5,5 stands for
            ' a click inside the image.
            If Attr(tag.Value, "type") = "image" Then
                fields(button & ".x") = "5"
                fields(button & ".y") = "5"
            Else
                fields(button) = Attr(tag.Value, "value")
            End If
        End If
        Dim body As New StringBuilder()
        For Each f As KeyValuePair(Of String, String) In fields
            If body.Length > 0 Then body.Append("&")
            ' Each name and value is percent-encoded as UTF-8 and the pairs are joined with "&".
            ' For example, "ctl00$ContentPlaceHolder1$txtStart" becomes
            ' "ctl00%24ContentPlaceHolder1%24txtStart".
            body.Append(Uri.EscapeDataString(f.Key)).Append("=").Append(Uri.EscapeDataString(f.Value))
        Next
        ' The action is taken from the first form tag on the page. A missing action gives "",
        ' which resolves to the current Url, so Post needs a page to have been loaded first.
        Dim action As String = Attr(Regex.Match(Html, "<form\b[^>]*>").Value, "action")
        Return Send(New Uri(Url, action), body.ToString())
    End Function

    ''' <summary>Posts back the grid link whose text is given, in the row that holds the given text.</summary>
    Public Function ClickInRow(ByVal rowText As String, ByVal linkText As String) As String
        ' Rows are tried in page order, and the first row holding both the row text and a matching
        ' link wins.
        For Each row As Match In Regex.Matches(Html, "<tr\b.*?</tr>", RegexOptions.Singleline)
            If Not row.Value.Contains(rowText) Then Continue For
            ' The link text becomes part of the pattern as it is given, without escaping. The page
            ' may write the quotes of the __doPostBack call as &#39; or as plain quotes, so both
            ' forms are tried; the captured name becomes the postback target.
            Dim link As Match = Regex.Match(row.Value, "__doPostBack\(&#39;([^&]*)&#39;[^>]*>" & linkText & "<")
            If Not link.Success Then link = Regex.Match(row.Value, "__doPostBack\('([^']*)'[^>]*>" & linkText & "<")
            If link.Success Then Return Post(New Dictionary(Of String, String), target:=link.Groups(1).Value)
        Next
        Throw New InvalidOperationException("no " & linkText & " in a row with " & rowText)
    End Function

    ''' <summary>The id in the first link of the grid row that holds the given text.</summary>
    Public Function IdInRow(ByVal rowText As String) As String
        For Each row As Match In Regex.Matches(Html, "<tr\b.*?</tr>", RegexOptions.Singleline)
            ' The result is the digits of the first "id=" in the row, so a link ending "?id=12"
            ' gives "12". A matching row with no such link gives "".
            If row.Value.Contains(rowText) Then Return Regex.Match(row.Value, "id=(\d+)").Groups(1).Value
        Next
        Throw New InvalidOperationException("no row with " & rowText)
    End Function

    ''' <summary>The text of the element with this id.</summary>
    Public Function TextOf(ByVal id As String) As String
        ' The backreference \1 ends the element at the first closing tag with the same name. Inner
        ' tags are then stripped, entities decoded and spaces trimmed, so <span id="x"><b> 20.6
        ' </b></span> gives "20.6". A missing id gives "".
        Dim m As Match = Regex.Match(Html, "<(\w+)\b[^>]*id=""" & Regex.Escape(id) & """[^>]*>(.*?)</\1>", RegexOptions.Singleline)
        Return WebUtility.HtmlDecode(Regex.Replace(m.Groups(2).Value, "<[^>]+>", "")).Trim()
    End Function

    ''' <summary>The value of the input with this id.</summary>
    Public Function ValueOf(ByVal id As String) As String
        Return Attr(Regex.Match(Html, "<input\b[^>]*id=""" & Regex.Escape(id) & """[^>]*>").Value, "value")
    End Function

    Public Shared Function Form(ByVal ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        ' Arguments are read as name, value, name, value. An odd count throws on the last name,
        ' and a repeated name keeps its last value.
        For i As Integer = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        ' Only double-quoted values are found, and the first match in the tag is used. Entities
        ' are decoded, so "丁&amp;戊" is read as "丁&戊".
        Dim m As Match = Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), "")
    End Function

    Private Function Send(ByVal address As Uri, ByVal body As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(address), HttpWebRequest)
        request.CookieContainer = Cookies
        ' The page that led to this request is sent as the referrer, as a browser would send it.
        If Url IsNot Nothing Then request.Referer = Url.ToString()
        ' 120000 ms is two minutes.
        request.Timeout = 120000
        ' Nothing means GET. Post always passes a string, so a form with no fields is still sent
        ' as a POST.
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Dim data As Byte() = Encoding.UTF8.GetBytes(body)
            Using s As Stream = request.GetRequestStream()
                s.Write(data, 0, data.Length)
            End Using
        End If
        Dim response As HttpWebResponse
        Try
            response = CType(request.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            response = CType(ex.Response, HttpWebResponse)
        End Try
        Using response
            Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                Html = reader.ReadToEnd()
            End Using
            ' After a redirect, such as one following login, Url becomes the final page, and later
            ' relative addresses resolve from there.
            Url = response.ResponseUri
        End Using
        Return Html
    End Function
End Class
