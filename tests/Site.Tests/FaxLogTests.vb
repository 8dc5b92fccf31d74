''' <summary>GesendeteFaxe.aspx and EmpfangeneFaxe.aspx read the fax log database (the stand-in SQL Server).</summary>
Public Class FaxLogTests
    ''' <summary>
    ''' The site reads its fax log database settings from this file; the third test rewrites it and
    ''' then restores it.
    ''' </summary>
    Private Shared ReadOnly Settings As String = Path.Combine(Browser.Install, "VisendoFaxServer.xml")

    Private Shared Function SentIds(web As Browser, choice As Integer) As String()
        web.Open("Client/GesendeteFaxe.aspx")
        Dim list = web.FieldName("rblFaxes")
        ' The postback target is the list name plus "$" and the item index, and the list's value
        ' is the status at that index; for example, choice 1 posts target "…rblFaxes$1" and value
        ' "BadFax".
        web.PostBack(list & "$" & choice, "", New Dictionary(Of String, String) From {{list, {"FaxOK", "BadFax", "PollFax"}(choice)}})
        ' Each row becomes its first cell and its seventh cell, e.g. "3:BadFax".
        Return web.Rows("GVSendFaxes").Select(Function(r) r(0) & ":" & r(6)).ToArray()
    End Function

    Private Shared Function Placeholder(web As Browser) As String()
        Return web.Rows("GridView1").Select(Function(r) String.Join("|", r)).ToArray()
    End Function

    <Fact>
    Public Sub SentFaxes_Administrator_SeesEachStatusOfEveryUser()
        Dim web As New Browser
        Assert.Equal(New String() {"1:FaxOK", "2:FaxOK"}, SentIds(web, 0))
        Assert.Equal(New String() {"3:BadFax", "4:BadFax"}, SentIds(web, 1))
        Assert.Equal(New String() {"5:PollFax"}, SentIds(web, 2))
        ' When the chosen status has rows, the placeholder grid renders no rows.
        Assert.Empty(Placeholder(web))
    End Sub

    <Fact>
    Public Sub SentFaxes_AUser_SeesOnlyTheirOwn_AndAnEmptyChoiceShowsThePlaceholder()
        Dim web As New Browser("faxuser", "faxuser")
        Assert.Equal(New String() {"2:FaxOK"}, SentIds(web, 0))
        Assert.Equal(New String() {"3:BadFax"}, SentIds(web, 1))
        ' This user has no faxes with the third status, so the list is empty.
        Assert.Empty(SentIds(web, 2))
        ' The placeholder row is "0" followed by eight empty cells.
        Assert.Equal(New String() {"0||||||||"}, Placeholder(web))
    End Sub

    <Fact>
    Public Sub FaxLists_ShowThePlaceholder_WithNoDatabaseListening_AccessWithoutOleDb_OrNoSettingsFile()
        Dim original = File.ReadAllText(Settings)
        Dim web As New Browser
        web.Open("Client/EmpfangeneFaxe.aspx")
        ' The page is checked first against the working database, so the later failures can be
        ' told apart from a page that never lists anything.
        Assert.Equal(New String() {"1", "2"}, web.Rows("GVSendFaxes").Select(Function(r) r(0)).ToArray())
        Try
            File.WriteAllText(Settings, original.Replace("<SqlServerName>127.0.0.1," & Environment.GetEnvironmentVariable("SQL_PORT"), "<SqlServerName>127.0.0.1,1"))
            web.Open("Client/GesendeteFaxe.aspx")
            Assert.Equal(200, web.Status)
            Assert.Empty(web.Rows("GVSendFaxes"))
            Assert.Single(Placeholder(web))
            ' The error label has to hold some non-empty text, while the page still answers 200.
            Assert.Matches("id=""ctl00_ContentPlaceHolder1_lblerror""[^>]*>[^<]+<", web.Html)

            ' Switching the database type shows a different fallback: the placeholder row plus a
            ' fixed message.
            File.WriteAllText(Settings, original.Replace(">SQL_SERVER<", ">ACCESDB<"))
            web.Open("Client/GesendeteFaxe.aspx")
            Assert.Equal(200, web.Status)
            Assert.Single(Placeholder(web))
            Assert.Contains(">OleDb is not implemented.<", web.Html)

            ' With no settings file at all, the placeholder row starts with "0"; Finally writes
            ' the file back in every case.
            File.Delete(Settings)
            web.Open("Client/EmpfangeneFaxe.aspx")
            Assert.Equal(200, web.Status)
            Assert.Empty(web.Rows("GVSendFaxes"))
            Assert.StartsWith("0|", Assert.Single(Placeholder(web)))
        Finally
            File.WriteAllText(Settings, original)
        End Try
    End Sub
End Class
