''' <summary>PageStatistik.aspx: today's report counted by reason.</summary>
Public Class StatistikTests
    <Fact>
    Public Sub TodaysReport_IsCountedByCategory_AndWithoutOneTheGridStaysHidden()
        ' The report's file name is the day and the month, formatted as ddMM.
        Dim report = Path.Combine(Browser.Install, "Reports", Date.Now.ToString("ddMM") & ".xml")
        ' Four mails. The first names two reasons, and the third names an unknown reason beside
        ' SpamWords. That gives WhiteList 2, BlackList 1, Links 1, SpamWords 1, others 1 and
        ' Attachment 0.
        File.WriteAllText(report, "<users><daldarexLINUX><inboundusers><support_daldarex.de>" &
            "<mail REASON=""WhiteList Filter;BlackList Filter"" /><mail REASON=""Links Filter"" />" &
            "<mail REASON=""Unknown; SpamWords Filter;"" /><mail REASON=""WhiteList Filter"" />" &
            "</support_daldarex.de></inboundusers></daldarexLINUX></users>")
        Dim web As New Browser
        Try
            web.Open("PageStatistik.aspx")
            ' Maps each grid row's first cell, the reason, to its second cell, the count.
            Dim counts = web.Rows("gvheute").ToDictionary(Function(r) r(0), Function(r) r(1))
            Assert.Equal("2", counts("WhitelistFilter"))
            Assert.Equal("1", counts("BlacklistFilter"))
            Assert.Equal("1", counts("SpamWordsFilter"))
            Assert.Equal("1", counts("Links"))
            Assert.Equal("1", counts("others"))
            Assert.Equal("0", counts("AttachmentFilter"))
            ' The third cell holds the row's colour.
            Assert.Equal("#FF0000", web.Rows("gvheute").First(Function(r) r(0) = "Links")(2))
        Finally
            ' The report is deleted even on failure, so the next open sees a day without a report,
            ' and the grid is not rendered at all.
            File.Delete(report)
        End Try
        web.Open("PageStatistik.aspx")
        Assert.DoesNotContain("gvheute", web.Html)
    End Sub
End Class
