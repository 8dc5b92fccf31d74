Imports System.Threading

''' <summary>The start: Application_Start finds the installation, and the navigation on every page.</summary>
Public Class StartTests
    ''' <summary>
    ''' Relies on the registry folder under the run directory holding the service key, so that
    ''' Application_Start finds the installation and the start page forwards to Server.aspx.
    ''' </summary>
    <Fact>
    Public Sub Default_RedirectsToServer_WhenTheServiceKeyNamesTheInstallation()
        Dim web As New Browser
        web.Open("Default.aspx")
        Assert.EndsWith("/Server.aspx", web.Url)
    End Sub

    <Fact>
    Public Sub Default_ShowsLabel3_WhenNoServiceKeyIsFoundAtStart()
        ' The registry here is a folder tree under the run directory, so moving this folder aside
        ' removes the service key from the site's view.
        Dim key = Path.Combine(Browser.RunDir, "registry/LocalMachine/system/currentcontrolset/services/visendofaxservice")
        Dim aside = key & ".aside"
        Directory.Move(key, aside)
        Try
            ' The site must restart for Application_Start to run again without the key. The
            ' Finally block moves the key back and restarts once more, so later tests see the
            ' installation again.
            RestartSite()
            Dim web As New Browser
            web.Open("Default.aspx")
            Assert.EndsWith("/Default.aspx", web.Url)
            Assert.Contains("No fax server installation was found", web.Text())
        Finally
            Directory.Move(aside, key)
            RestartSite()
        End Try
        ' A fresh browser after the restore shows that the forwarding is back.
        Dim web2 As New Browser
        web2.Open("Default.aspx")
        Assert.EndsWith("/Server.aspx", web2.Url)
    End Sub

    <Theory>
    <InlineData("Hardware.aspx", "Hardware")>
    <InlineData("Client/GesendeteFaxe.aspx", "Gesendet")>
    <InlineData("Support/Support.aspx", "Support")>
    Public Sub ContentPages_ShowTreeAndBreadcrumb_WithNavigationTitles(page As String, title As String)
        Dim web As New Browser
        web.Open(page)
        ' Cuts the breadcrumb's markup from its own id up to its skip link, so the title checks
        ' cannot match text elsewhere on the page.
        Dim breadcrumb = Between(web.Html, "id=""ctl00_SiteMapPath1""", "id=""ctl00_SiteMapPath1_SkipLink""")
        Assert.Contains(">Fax Server Web Admin</a>", breadcrumb)
        Assert.Contains("<span>" & title & "</span>", breadcrumb)
        Dim tree = Between(web.Html, "id=""ctl00_TreeView2""", "id=""ctl00_TreeView2_SkipLink""")
        ' Every content page must show the whole tree, whichever page is open.
        For Each node In {"Server", "Hardware", "Warteschlange", "Statistik", "Sender", "Gesendet", "Empfangen", "Adressbuch", "Support", "Fehlerbericht"}
            Assert.Contains(">" & node & "</a>", tree)
        Next
    End Sub

    ''' <summary>
    ''' Returns the text from the first marker up to, but not including, the next occurrence of the
    ''' second marker after it.
    ''' </summary>
    Private Shared Function Between(html As String, first As String, last As String) As String
        Dim start = html.IndexOf(first)
        Return html.Substring(start, html.IndexOf(last, start) - start)
    End Function

    ''' <summary>Touching Web.config makes the site start anew, running Application_Start again.</summary>
    Public Shared Sub RestartSite()
        Dim config = Path.Combine(Browser.Install, "WebAdmin", "Web.config")
        ' A newer write time on Web.config makes ASP.NET recycle the application.
        File.SetLastWriteTime(config, DateTime.Now)
        Thread.Sleep(3000)
        Dim web As New Browser
        ' Polls once a second, up to 60 times, until the support page answers 200.
        For i = 1 To 60
            web.Open("Support/Support.aspx")
            If web.Status = 200 Then Return
            Thread.Sleep(1000)
        Next
    End Sub
End Class
