Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Sends the requests a browser sends to the running site: signed in with basic authentication,
''' following redirects, and posting a page's form back with its hidden fields, its inputs'
''' current values and the changes a test makes.
''' </summary>
Public Class Browser
    ''' <summary>
    ''' Root is prefixed directly to page paths in Open, so it has to end with "/".
    ''' </summary>
    Public Shared ReadOnly Root As String = Environment.GetEnvironmentVariable("SITE_URL")
    Public Shared ReadOnly RunDir As String = Environment.GetEnvironmentVariable("RUN_DIR")
    ''' <summary>
    ''' Tests reach the files the site reads and writes (settings, address book, job queue) through
    ''' this folder.
    ''' </summary>
    Public Shared ReadOnly Install As String = Path.Combine(RunDir, "install")
    ''' <summary>
    ''' Built once in the constructor and sent on every request, including each redirect hop,
    ''' because Send turns off automatic redirects.
    ''' </summary>
    Private ReadOnly authorization As String
    ''' <summary>
    ''' Shared by every request from this instance, so its session persists across calls; a new
    ''' Browser starts a separate session.
    ''' </summary>
    Private ReadOnly cookies As New CookieContainer
    ''' <summary>
    ''' Url, Html, Body, Headers and Status describe the last response that Send returned; Post
    ''' sends the next form to Url.
    ''' </summary>
    Public Url As String
    Public Html As String
    Public Body As Byte()
    Public Headers As WebHeaderCollection
    Public Status As Integer

    Public Sub New(Optional user As String = "Administrator", Optional password As String = "admin")
        ' For example, the defaults give the header value "Basic " followed by the Base64 of
        ' "Administrator:admin".
        authorization = "Basic " & Convert.ToBase64String(Encoding.ASCII.GetBytes(user & ":" & password))
    End Sub

    Public Function Open(page As String) As String
        Return Send(Root & page, Nothing, Nothing)
    End Function

    ''' <summary>Posts the current page's form: fields set or (with Nothing) remove values.</summary>
    Public Function Post(fields As Dictionary(Of String, String), Optional file As Tuple(Of String, String, Byte()) = Nothing) As String
        ' Starts from what a browser would submit for the current page, so view state and other
        ' hidden fields go back unchanged.
        Dim form = FormValues()
        For Each field In fields
            ' A Nothing value removes the key, and any other value replaces the key or adds it.
            If field.Value Is Nothing Then form.Remove(field.Key) Else form(field.Key) = field.Value
        Next
        Return Send(Url, form, file)
    End Function

    ''' <summary>Clicks a control that posts back through __doPostBack (menu items, check boxes).</summary>
    Public Function PostBack(target As String, Optional argument As String = "", Optional fields As Dictionary(Of String, String) = Nothing) As String
        ' When the caller passes a dictionary, that same dictionary is filled in with the two
        ' event fields.
        Dim all = If(fields, New Dictionary(Of String, String))
        ' WebForms reads __EVENTTARGET and __EVENTARGUMENT to decide which control's postback
        ' event to raise.
        all("__EVENTTARGET") = target
        all("__EVENTARGUMENT") = argument
        Return Post(all)
    End Function

    ''' <summary>The full name of the form field or postback target whose name ends with the given part.</summary>
    Public Function FieldName(part As String) As String
        ' Matches a name="..." attribute or a __doPostBack('...') target whose value ends with the
        ' given part; for example, "txtName" finds "ctl00$ContentPlaceHolder1$txtName". The first
        ' match in page order wins, and the prefix cannot contain a quote or "&".
        For Each m As Match In Regex.Matches(Html, "(?:name=""|__doPostBack\(&#39;)([^""&]*" & Regex.Escape(part) & ")(?:""|&#39;)")
            Return m.Groups(1).Value
        Next
        ' Throws instead of returning Nothing, so a missing field fails the test with the page's
        ' address.
        Throw New InvalidOperationException("no field " & part & " on " & Url)
    End Function

    ''' <summary>The value the page gives the input whose name ends with the given part.</summary>
    Public Function InputValue(part As String) As String
        ' FormValues leaves out unchecked boxes, so asking for one throws KeyNotFoundException,
        ' even though FieldName finds the field.
        Return FormValues()(FieldName(part))
    End Function

    Public Function Text() As String
        ' Scripts are removed first so their code is not read as text; every tag becomes a space
        ' so words from neighbouring elements do not run together.
        Return WebUtility.HtmlDecode(Regex.Replace(Regex.Replace(Html, "<script.*?</script>", "", RegexOptions.Singleline), "<[^>]*>", " "))
    End Function

    ''' <summary>Rows of the table with the given id, each as its cells' text.</summary>
    Public Function Rows(tableId As String) As List(Of String())
        Dim result As New List(Of String())
        ' Takes the first table whose id ends with tableId; tableId is used as a regex pattern,
        ' and the lazy match ends at the first "</table>", so a nested table cuts it short. With
        ' no match, the result is an empty string and no rows.
        Dim table = Regex.Match(Html, "<table[^>]*id=""[^""]*" & tableId & """.*?</table>", RegexOptions.Singleline).Value
        For Each row As Match In Regex.Matches(table, "<tr.*?</tr>", RegexOptions.Singleline)
            Dim cells As New List(Of String)
            ' Only "<td>" cells are collected, so a header row made of "<th>" cells yields nothing
            ' and the check below drops it.
            For Each cell As Match In Regex.Matches(row.Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline)
                ' Inner markup such as links or images is stripped, and then entities are decoded
                ' and the text is trimmed.
                cells.Add(WebUtility.HtmlDecode(Regex.Replace(cell.Groups(1).Value, "<[^>]*>", "")).Trim())
            Next
            If cells.Count > 0 Then result.Add(cells.ToArray())
        Next
        Return result
    End Function

    Private Function FormValues() As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim name = Attr(input.Value, "name")
            Dim type = If(Attr(input.Value, "type"), "text").ToLower()
            ' Buttons and file inputs are left out as a browser leaves them out; a clicked button
            ' or an upload is added by the caller.
            If name Is Nothing OrElse type = "submit" OrElse type = "image" OrElse type = "file" Then Continue For
            ' Only the literal checked="checked" form counts as checked, because that is how
            ' WebForms renders it.
            If (type = "checkbox" OrElse type = "radio") AndAlso Not input.Value.Contains("checked=""checked""") Then Continue For
            ' A checked box without a value attribute submits "on", as browsers do.
            form(name) = WebUtility.HtmlDecode(If(Attr(input.Value, "value"), If(type = "checkbox", "on", "")))
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea[^>]*name=""([^""]*)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            form(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value)
        Next
        For Each sel As Match In Regex.Matches(Html, "<select[^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            ' The selected option is taken only when "selected" comes before "value" inside the
            ' option tag; otherwise the first option is used, as a browser submits it. A select
            ' with no options adds nothing.
            Dim chosen = Regex.Match(sel.Groups(2).Value, "<option[^>]*selected=""selected""[^>]*value=""([^""]*)""")
            If Not chosen.Success Then chosen = Regex.Match(sel.Groups(2).Value, "<option[^>]*value=""([^""]*)""")
            If chosen.Success Then form(sel.Groups(1).Value) = chosen.Groups(1).Value
        Next
        Return form
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        ' The leading whitespace keeps, for example, "name" from matching inside a longer
        ' attribute name that ends in "name".
        Dim m = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        ' Returns Nothing when the attribute is missing, so callers can supply their own default
        ' with If().
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    Private Function Send(address As String, form As Dictionary(Of String, String), file As Tuple(Of String, String, Byte())) As String
        ' Each 302 uses one of five passes; a sixth response would be needed after five redirects,
        ' so Send throws instead.
        For hop = 1 To 5
            Dim request = DirectCast(WebRequest.Create(address), HttpWebRequest)
            ' Redirects are followed by hand so the authorization header and cookies go on every
            ' hop and the final address can be recorded in Url.
            request.AllowAutoRedirect = False
            request.Headers("Authorization") = authorization
            request.CookieContainer = cookies
            If form IsNot Nothing Then
                request.Method = "POST"
                Dim data As Byte()
                If file Is Nothing Then
                    request.ContentType = "application/x-www-form-urlencoded"
                    Dim pairs As New List(Of String)
                    For Each pair In form
                        ' Keys and values are percent-encoded as UTF-8, so WebForms names
                        ' containing "$" and German text arrive unchanged.
                        pairs.Add(Uri.EscapeDataString(pair.Key) & "=" & Uri.EscapeDataString(pair.Value))
                    Next
                    data = Encoding.UTF8.GetBytes(String.Join("&", pairs))
                Else
                    ' A new GUID in each boundary keeps it from appearing inside the field values
                    ' or the file bytes.
                    Dim boundary = "----test" & Guid.NewGuid().ToString("N")
                    request.ContentType = "multipart/form-data; boundary=" & boundary
                    Dim stream As New MemoryStream
                    Dim write = Sub(s As String)
                                    Dim b = Encoding.UTF8.GetBytes(s)
                                    stream.Write(b, 0, b.Length)
                                End Sub
                    For Each pair In form
                        write("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & pair.Key & """" & vbCrLf & vbCrLf & pair.Value & vbCrLf)
                    Next
                    ' The file part goes after all the fields, and its bytes are written raw,
                    ' between this header and the closing boundary.
                    write("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & file.Item1 & """; filename=""" & file.Item2 & """" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf & vbCrLf)
                    stream.Write(file.Item3, 0, file.Item3.Length)
                    write(vbCrLf & "--" & boundary & "--" & vbCrLf)
                    data = stream.ToArray()
                End If
                Using body = request.GetRequestStream()
                    body.Write(data, 0, data.Length)
                End Using
            End If
            Dim response As HttpWebResponse
            Try
                response = DirectCast(request.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                response = DirectCast(ex.Response, HttpWebResponse)
            End Try
            Using response
                ' Status, Headers and Body are overwritten on every hop, so after Send returns
                ' they hold the final response.
                Status = CInt(response.StatusCode)
                Headers = response.Headers
                Using content As New MemoryStream
                    response.GetResponseStream().CopyTo(content)
                    Body = content.ToArray()
                End Using
                ' Only 302 is followed; any other status, including other redirects, is returned
                ' as the page.
                If Status = 302 Then
                    ' A relative Location is resolved against the current address.
                    address = New Uri(New Uri(address), response.Headers("Location")).ToString()
                    ' The form and file are dropped, so the next hop is a GET, as a browser does
                    ' after a posted redirect.
                    form = Nothing
                    file = Nothing
                    Continue For
                End If
            End Using
            Url = address
            ' The body is always decoded as UTF-8; for a file download Html is meaningless, and
            ' Body keeps the exact bytes.
            Html = Encoding.UTF8.GetString(Body)
            Return Html
        Next
        Throw New InvalidOperationException("too many redirects")
    End Function
End Class
