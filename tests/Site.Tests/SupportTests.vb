Imports System.Text.RegularExpressions
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>Support/SupportReport.aspx mails the report with Support.zip to the mail server (the stand-in).</summary>
Public Class SupportTests
    ''' <summary>
    ''' The mail server writes each message it receives here as one file.
    ''' </summary>
    Private Shared ReadOnly Mail As String = Path.Combine(Browser.RunDir, "mail")
    Private Shared ReadOnly Settings As String = Path.Combine(Browser.Install, "VisendoFaxServer.xml")

    ''' <summary>
    ''' Opens the form before posting, so the post carries the page's state. FieldName turns each
    ''' control id into its posted name.
    ''' </summary>
    Private Shared Function Report(web As Browser) As String
        web.Open("Support/SupportReport.aspx")
        Return web.Post(New Dictionary(Of String, String) From {
            {web.FieldName("txtfrom"), "kunde@example.com"}, {web.FieldName("txtZeit"), "15.12.2026 10:30"},
            {web.FieldName("txtMessagetext"), "Faxe bleiben in der Warteschlange."}, {web.FieldName("Button1"), "Senden"}})
    End Function

    <Fact>
    Public Sub Report_MailsTheDescriptionWithSupportZip_AndShowsLabel2()
        ' Empties the mail folder, so the single-file check below sees only this report's message.
        For Each old In Directory.GetFiles(Mail)
            File.Delete(old)
        Next
        Dim web As New Browser
        Report(web)
        ' The page fills txtSupportID with a GUID in its 36-character dashed form.
        Dim supportId = web.InputValue("txtSupportID")
        Assert.Matches("^[0-9a-f-]{36}$", supportId)
        Assert.Contains("id=""ctl00_ContentPlaceHolder1_Label2""", web.Html)

        Dim message = File.ReadAllText(Assert.Single(Directory.GetFiles(Mail)))
        Assert.Contains("From: kunde@example.com", message)
        Assert.Contains("SupportID: " & supportId, message)
        Assert.Contains("Datum & Zeit des Fehlers: 15.12.2026 10:30", message)
        Assert.Contains("Logging-Level Detail: Detail", message)
        Assert.Contains("Faxe bleiben in der Warteschlange.", message)

        ' Takes the base64 body that follows the blank line after the Support.zip headers. The
        ' name may be quoted or not, and the line breaks inside the body are part of the match.
        Dim zip = Convert.FromBase64String(Regex.Match(message, "name=""?Support.zip""?[\s\S]*?\r\n\r\n([A-Za-z0-9+/=\r\n]+)").Groups(1).Value)
        Using archive As New ZipFile(New MemoryStream(zip))
            ' Compares entries by file name only, after turning backslashes into slashes, so
            ' folders inside the archive do not matter.
            Dim names = archive.Cast(Of ZipEntry)().Select(Function(e) Path.GetFileName(e.Name.Replace("\", "/"))).ToArray()
            Assert.Contains("VisendoFaxServer.xml", names)
            Assert.Contains("VisendoFaxAccounts.xml", names)
            Assert.Contains("VisendoFaxServer.log", names)
        End Using
    End Sub

    <Fact>
    Public Sub Report_WithTheMailServerDown_SendsNothing_AndLblerrorSaysWhy()
        Dim original = File.ReadAllText(Settings)
        Dim before = Directory.GetFiles(Mail).Length
        ' Points SMTPPort at port 1 by replacing the value the run took from SMTP_PORT. This works
        ' only if the file holds exactly that value.
        File.WriteAllText(Settings, original.Replace("<SMTPPort>" & Environment.GetEnvironmentVariable("SMTP_PORT"), "<SMTPPort>1"))
        Try
            Dim web As New Browser
            Report(web)
            Assert.Equal(200, web.Status)
            Assert.DoesNotContain("Label2", web.Html)
            ' The error label must hold some text, not be empty.
            Assert.Matches("id=""ctl00_ContentPlaceHolder1_lblerror""[^>]*>[^<]+<", web.Html)
            ' An unchanged mail count shows that nothing was delivered.
            Assert.Equal(before, Directory.GetFiles(Mail).Length)
        Finally
            ' Restores the settings, so later tests can mail again.
            File.WriteAllText(Settings, original)
        End Try
    End Sub

    <Fact>
    Public Sub SupportPage_OpensWithTheNavigation()
        Dim web As New Browser
        web.Open("Support/Support.aspx")
        Assert.Equal(200, web.Status)
        Assert.Contains(">Fehlerbericht</a>", web.Html)
        Assert.Contains("<span>Support</span>", web.Html)
    End Sub
End Class
