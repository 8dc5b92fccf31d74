Imports System.Xml

''' <summary>Server.aspx: the server list, add, delete, choose, start and stop the fax service.</summary>
Public Class ServerTests
    ''' <summary>
    ''' The list of fax servers that Server.aspx shows and edits.
    ''' </summary>
    Private Shared ReadOnly ServerList As String = Path.Combine(Browser.Install, "VisendoFaxServerComputers.xml")
    ''' <summary>
    ''' Kept as text because it is only joined into server names and file contents.
    ''' </summary>
    Private Shared ReadOnly ConfigPort As String = Environment.GetEnvironmentVariable("CONFIG_PORT")

    Private Shared Sub WriteServers(ParamArray servers As String())
        Dim xml = "<VisendoFax>"
        For Each server In servers
            ' Each "host:port" entry is split on ":" into the name and port attributes.
            xml &= "<Computers name=""" & server.Split(":"c)(0) & """ port=""" & server.Split(":"c)(1) & """ />"
        Next
        ' Called with no servers, it writes an empty root element.
        File.WriteAllText(ServerList, xml & "</VisendoFax>")
    End Sub

    Private Shared Function ServersInFile() As String()
        Dim doc As New XmlDocument
        doc.Load(ServerList)
        Return doc.SelectNodes("//Computers").Cast(Of XmlNode)().Select(Function(n) n.Attributes("name").Value & ":" & n.Attributes("port").Value).ToArray()
    End Function

    Private Shared Function Names(web As Browser) As String()
        ' Cells 1 and 2 are the server's name and port.
        Return web.Rows("GVServers").Select(Function(r) r(1) & ":" & r(2)).ToArray()
    End Function

    <Fact>
    Public Sub List_ShowsEachServer_WithServiceState_AndTheActiveOneChecked()
        WriteServers("127.0.0.1:" & ConfigPort, "faxhost2:9999")
        Dim web As New Browser
        web.Open("Server.aspx")
        Assert.Equal(New String() {"127.0.0.1:" & ConfigPort, "faxhost2:9999"}, Names(web))
        ' The first row, the local server on the configuration port, is the current one, so only
        ' its box is checked.
        Assert.Matches("GVServers_ctl02_CheckBox1[^>]*checked=""checked""", web.Html)
        Assert.DoesNotMatch("GVServers_ctl03_CheckBox1[^>]*checked=""checked""", web.Html)
        Assert.Contains("src=""images/ball_glass_greenS.gif""", web.Html)
        ' A running service shows a green ball and offers Stop.
        Assert.Matches("value=""Stop"" id=""[^""]*GVServers_ctl02_Button1", web.Html)

        WriteServers()
        web.Open("Server.aspx")
        ' An empty list shows a single placeholder row, "--kein Server--" with port "0000".
        Assert.Equal(New String() {"--kein Server--:0000"}, Names(web))
    End Sub

    <Fact>
    Public Sub Add_ValidAddressAndPort_AddsAServer_AndBadInputAddsNothing()
        WriteServers("127.0.0.1:" & ConfigPort)
        Dim web As New Browser
        web.Open("Server.aspx")
        ' Menu item "0" opens the add form.
        web.PostBack(web.FieldName("Menu1"), "0")
        Dim add = Function(ip As String, port As String) web.Post(New Dictionary(Of String, String) From {
            {web.FieldName("txtIP"), ip}, {web.FieldName("txtport"), port}, {web.FieldName("btnAdd"), "Hinzufügen"}})
        ' Of the three tries, only the last is saved: port 16001 and an empty address add nothing.
        add("faxhost3", "16001")
        add("", "80")
        Assert.Equal(New String() {"127.0.0.1:" & ConfigPort}, ServersInFile())
        add("faxhost3", "8080")
        Assert.Equal(New String() {"127.0.0.1:" & ConfigPort, "faxhost3:8080"}, ServersInFile())
        Assert.Equal(ServersInFile(), Names(web))
    End Sub

    <Fact>
    Public Sub Delete_RemovesExactlyThatServer()
        WriteServers("127.0.0.1:" & ConfigPort, "faxhost2:9999", "faxhost3:8080")
        Dim web As New Browser
        web.Open("Server.aspx")
        Dim button = web.FieldName("GVServers$ctl03$ImageButton1")
        ' ctl03 is the second row; the click coordinates can be any numbers.
        web.Post(New Dictionary(Of String, String) From {{button & ".x", "3"}, {button & ".y", "4"}})
        ' Only faxhost2 goes, and the order of the rest is kept.
        Assert.Equal(New String() {"127.0.0.1:" & ConfigPort, "faxhost3:8080"}, ServersInFile())
        Assert.Equal(ServersInFile(), Names(web))
    End Sub

    <Fact>
    Public Sub Choose_MakesTheCheckedServerCurrent_AndNamesItInTheTree()
        WriteServers("127.0.0.1:" & ConfigPort, "faxhost2:9999")
        Dim web As New Browser
        Try
            web.Open("Server.aspx")
            Dim second = web.FieldName("GVServers$ctl03$CheckBox1")
            web.PostBack(second, "", New Dictionary(Of String, String) From {{second, "on"}})
            ' The tree's node names the chosen server, and reloading the page shows that the
            ' choice persists.
            Assert.Contains(">Server - faxhost2</a>", web.Html)
            web.Open("Server.aspx")
            Assert.Matches("GVServers_ctl03_CheckBox1[^>]*checked=""checked""", web.Html)
        Finally
            ' The current server outlives the test, so Finally checks the first row again for the
            ' tests that expect the local server.
            web.Open("Server.aspx")
            Dim first = web.FieldName("GVServers$ctl02$CheckBox1")
            web.PostBack(first, "", New Dictionary(Of String, String) From {{first, "on"}})
        End Try
        web.Open("Server.aspx")
        Assert.Matches("GVServers_ctl02_CheckBox1[^>]*checked=""checked""", web.Html)
    End Sub

    <Fact>
    Public Sub RowButton_StopsARunningService_AndStartsAStoppedOne()
        WriteServers("127.0.0.1:" & ConfigPort)
        Dim web As New Browser
        web.Open("Server.aspx")
        Dim button = web.FieldName("GVServers$ctl02$Button1")
        ' The button's value is what the site receives, so the test posts "Stop" and then "Start".
        web.Post(New Dictionary(Of String, String) From {{button, "Stop"}})
        Assert.Contains("src=""images/ball_glass_redS.gif""", web.Html)
        Assert.Matches("value=""Start"" id=""[^""]*GVServers_ctl02_Button1", web.Html)
        web.Post(New Dictionary(Of String, String) From {{button, "Start"}})
        Assert.Contains("src=""images/ball_glass_greenS.gif""", web.Html)
        Assert.Matches("value=""Stop"" id=""[^""]*GVServers_ctl02_Button1", web.Html)
    End Sub
End Class
