''' <summary>FaxSender.aspx sends through the fax client library into the queue; Warteschlange.aspx lists it.</summary>
Public Class FaxTests
    ''' <summary>
    ''' The job queue folder that the send tests fill and that Warteschlange.aspx lists.
    ''' </summary>
    Private Shared ReadOnly Jobs As String = Path.Combine(Browser.Install, "jobs")

    Private Shared Sub ClearQueue()
        ' The folder is emptied and created again, so job numbering starts at 1 and no files
        ' remain from an earlier test.
        If Directory.Exists(Jobs) Then Directory.Delete(Jobs, True)
        Directory.CreateDirectory(Jobs)
    End Sub

    ''' <summary>
    ''' The upload tuple makes Browser send multipart form data; the date text is posted as it
    ''' stands.
    ''' </summary>
    Private Shared Function Send(web As Browser, number As String, fileName As String, content As Byte(), Optional address As String = "me@example.com", Optional attempts As String = "2") As String
        web.Open("Client/FaxSender.aspx")
        Return web.Post(New Dictionary(Of String, String) From {
            {web.FieldName("txtNumber"), number}, {web.FieldName("txtAddress"), address}, {web.FieldName("txtAmount"), attempts},
            {web.FieldName("txtTime"), "12/24/2026 08:00:00"}, {web.FieldName("btnSend"), "Senden"}},
            Tuple.Create(web.FieldName("FLFileUpload"), fileName, content))
    End Function

    Private Shared Function QueueRows(web As Browser) As String()
        web.Open("Warteschlange.aspx")
        ' Keeps the first eight cells and drops index 4, the cell after the number; the job file
        ' shows the date at that position.
        Return web.Rows("GVJobs").Select(Function(r) String.Join("|", r.Take(8).Where(Function(c, i) i <> 4))).ToArray()
    End Function

    <Fact>
    Public Sub Send_QueuesTheFaxAsTheSignedInUser_AndItsFileDownloadsByteForByte()
        ClearQueue()
        ' The GUID makes the content unique, so the download check proves these exact bytes came
        ' back.
        Dim document = Text.Encoding.ASCII.GetBytes("%PDF-1.4 fax" & vbLf & Guid.NewGuid().ToString())
        Dim web As New Browser("faxuser", "faxuser")
        Send(web, "030123456", "Brief.pdf", document, attempts:="5")
        ' The job line holds the ID, user, address, number, date and time, attempts, state and
        ' file name. The date is posted as "12/24/2026 08:00:00" and stored as "2026-12-24
        ' 08:00:00", and "Brief.pdf" is stored as the job ID plus its extension, "1.pdf".
        Assert.Equal("1 faxuser me@example.com 030123456 2026-12-24 08:00:00 5 Wartend 1.pdf", File.ReadAllText(Path.Combine(Jobs, "1.Job")).Trim())
        ' The queue shows the file's extension in capitals, "PDF".
        Assert.Equal(New String() {"1|faxuser|me@example.com|030123456|5|Wartend|PDF"}, QueueRows(web))

        Dim button = web.FieldName("GVJobs$ctl02$ImageButton1")
        ' An image button posts the coordinates of the click as name.x and name.y, and WebForms
        ' needs them to raise the click; any values will do.
        web.Post(New Dictionary(Of String, String) From {{button & ".x", "1"}, {button & ".y", "1"}})
        Assert.Equal(document, web.Body)
        ' The download names the stored file, not the uploaded one.
        Assert.Equal("attachment; filename=1.pdf", web.Headers("Content-Disposition"))
    End Sub

    <Fact>
    Public Sub Send_SeveralNumbers_QueuesOneFaxEach_AndSkipsWhatIsNoNumber()
        ClearQueue()
        Dim web As New Browser
        ' The text "abc" and the empty piece after the last ";" are skipped; the two real numbers
        ' become jobs 1 and 2.
        Send(web, "030111;abc;040222;", "seite.tif", {1, 2, 3})
        ' The number label is shown even though the two real numbers were queued.
        Assert.Contains("id=""ctl00_ContentPlaceHolder1_lblfaxnr""", web.Html)
        Assert.Equal(New String() {"1|Administrator|me@example.com|030111|2|Wartend|TIF", "2|Administrator|me@example.com|040222|2|Wartend|TIF"}, QueueRows(web))
    End Sub

    <Fact>
    Public Sub SenderChecks_ShowTheirLabel_AndSendNothing()
        ClearQueue()
        Dim web As New Browser
        web.Open("Client/FaxSender.aspx")
        Assert.DoesNotContain("lblfaxnr", web.Html)
        ' Posting with no number, no file, an empty time and an empty attempt count must show
        ' every listed label at once.
        web.Post(New Dictionary(Of String, String) From {{web.FieldName("txtTime"), ""}, {web.FieldName("txtAmount"), ""}, {web.FieldName("btnSend"), "Senden"}})
        For Each label In {"lblfaxnr", "lblmail", "lblTime", "lblwaehlen", "lblFax2send"}
            Assert.Contains("id=""ctl00_ContentPlaceHolder1_" & label & """", web.Html)
        Next
        ' The extension label stays hidden when no file is uploaded.
        Assert.DoesNotContain("lblExtension", web.Html)
        Send(web, "030123456", "virus.exe", {77, 90})
        Assert.Contains("id=""ctl00_ContentPlaceHolder1_lblExtension""", web.Html)
        ' A space inside the number is enough for it to be refused.
        Send(web, "030 123456", "fax.txt", {65})
        Assert.Contains("id=""ctl00_ContentPlaceHolder1_lblfaxnr""", web.Html)
        ' None of the rejected posts may leave a job file.
        Assert.Empty(Directory.GetFiles(Jobs))
    End Sub

    <Fact>
    Public Sub SendError_FromTheClientLibrary_ShowsInLblerror()
        Directory.Delete(Jobs, True)
        ' A plain file with the folder's name makes queuing fail, so the error label has to show
        ' text; Finally removes the file and creates the folder again.
        File.WriteAllText(Jobs, "not a folder")
        Try
            Dim web As New Browser
            Send(web, "030123456", "fax.txt", {65})
            Assert.Matches("id=""ctl00_ContentPlaceHolder1_lblerror""[^>]*>[^<]+<", web.Html)
        Finally
            File.Delete(Jobs)
            ClearQueue()
        End Try
    End Sub

    <Fact>
    Public Sub Cancel_ClearsTheNumber_AndTheAddressBookNumbersStayAway()
        Dim web As New Browser
        web.Open("Collaboration/Adressbuch.aspx")
        Dim box = web.FieldName("GVAdresses$ctl02$CheckBox1")
        web.Post(New Dictionary(Of String, String) From {{box, "on"}, {web.FieldName("Button7"), "An Faxnummer übergeben"}})
        Assert.EndsWith("/Client/FaxSender.aspx", web.Url)
        ' ctl02 is the first address book row; its number is carried over to the sender form.
        Assert.Equal("030111222", web.InputValue("txtNumber"))
        web.Post(New Dictionary(Of String, String) From {{web.FieldName("btnCancel"), "Abbrechen"}})
        ' Cancel clears the number, and opening the page again does not bring it back.
        Assert.Equal("", web.InputValue("txtNumber"))
        web.Open("Client/FaxSender.aspx")
        Assert.Equal("", web.InputValue("txtNumber"))
    End Sub

    <Fact>
    Public Sub Queue_ListsEveryJobLine_ShowsTheZeroRowWhenEmpty_AndRefusesNamesOutsideJobs()
        ' With no folder at all, and then with an empty folder, the queue shows a single row with
        ' "0" and empty cells.
        Directory.Delete(Jobs, True)
        Dim web As New Browser
        Assert.Equal(New String() {"0||||||"}, QueueRows(web))
        ClearQueue()
        Assert.Equal(New String() {"0||||||"}, QueueRows(web))
        ' One job file can hold several lines, and each line becomes its own row; the second
        ' line's file name points outside the queue folder.
        File.WriteAllText(Path.Combine(Jobs, "7.Job"), "7 anna a@example.com 0301 2026-12-01 10:00:00 3 Fehler 7.tiff" & vbLf &
                                                      "8 bert b@example.com 0302 2026-12-01 11:00:00 1 Wartend ..\VisendoFaxServer.xml" & vbLf)
        ' This file adds no row, as the assertion below shows.
        File.WriteAllText(Path.Combine(Jobs, "ignored.job"), "9 x x 1 2 3 4 5 x.pdf")
        ' Menu item "0" reloads the list so it picks up the files just written.
        web.PostBack(web.FieldName("Menu1"), "0")
        ' The extension is shown in capitals whatever its length: "7.tiff" shows as "TIFF", and
        ' "..\VisendoFaxServer.xml" shows as "XML".
        Assert.Equal(New String() {"7|anna|a@example.com|0301|3|Fehler|TIFF", "8|bert|b@example.com|0302|1|Wartend|XML"}, web.Rows("GVJobs").Select(Function(r) String.Join("|", r.Take(8).Where(Function(c, i) i <> 4))).ToArray())

        Dim button = web.FieldName("GVJobs$ctl03$ImageButton1")
        ' ctl03 is the row whose file lies outside the queue folder; no download is sent, and the
        ' page is rendered again.
        web.Post(New Dictionary(Of String, String) From {{button & ".x", "1"}, {button & ".y", "1"}})
        Assert.Null(web.Headers("Content-Disposition"))
        Assert.Contains("GVJobs", web.Html)
        ClearQueue()
    End Sub
End Class
