' Counts why inbound messages were filtered on the current day and shows the totals in a grid. On
' load the page sizes three labels and calls RenderGV. RenderGV opens the report XML named after
' today's day and month and splits the REASON attribute of each selected element into its
' semicolon-separated reasons. It tallies those reasons per category and binds one row per
' category, with a display color, to gvheute. The two methods share no fields: all counts are
' locals in RenderGV and are rebuilt on every request.
Partial Class cPageStatistik
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Label1.Width = "50"
        Label2.Width = "20"
        Label3.Width = "10"

        Dim dsUsers As New DataSet
        Dim table As New DataTable


        Dim column As DataColumn = New DataColumn()
        column.ColumnName = "Color"
        table.Columns.Add(column)

        column = New DataColumn()
        column.ColumnName = "Amount"
        table.Columns.Add(column)

        Dim dr As DataRow
        dr = table.NewRow
        dr(0) = "#FFFFFF"
        dr(1) = 40
        table.Rows.Add(dr)


        dsUsers.Tables.Add(table)

        ' RenderGV runs on every load, postbacks included, because nothing here checks IsPostBack.
        RenderGV()


    End Sub

    Public Sub RenderGV()


        ' Each counter is a 16-bit local that starts at zero, so a category can hold at most 32767
        ' hits per report.
        Dim iAnzahlWhiteListFilter As Int16
        Dim iAnzahlBlackListFilter As Int16
        Dim iAnzahlCharacterSetFilter As Int16
        Dim iAnzahlAttachmentFilter As Int16
        Dim iAnzahlLearningFilter As Int16
        Dim iAnzahlSpamWordsFilter As Int16
        Dim iAnzahlDNSMXEntryFilter As Int16
        Dim iAnzahlDNSBlacKlist As Int16
        Dim iAnzahlLink As Int16
        Dim iAnzahlRegExpFilter As Int16
        Dim iAnzahlothers As Int16

        ' Day and month are zero-padded to two digits to form a DDMM file name; for example, 5
        ' March gives 0503.xml. The year is not part of the name, so the same name comes round
        ' again each year.
        Dim iTag As String = Now.Day.ToString
        Dim iMonat As String = Now.Month.ToString
        Dim strbox As String
        If Now.Day < 10 Then
            iTag = "0" & iTag
        End If

        If Now.Month < 10 Then
            iMonat = "0" & iMonat
        End If

        Dim fiZiel As New System.IO.FileInfo(Global_Settings._app_path & "\Reports\" & iTag & iMonat & ".xml")

        ' When today's report does not exist, the method ends without binding or showing the grid.
        If System.IO.File.Exists(fiZiel.FullName) = False Then
        Else
            Dim xDocC As New Xml.XmlDocument
            ' Clearing the resolver stops the loader from fetching external DTDs or entities that
            ' the report refers to.
            xDocC.XmlResolver = Nothing
            xDocC.Load(fiZiel.FullName)

            strbox = "inboundusers"

            Dim xNodeCA As Xml.XmlNodeList
            xNodeCA = xDocC.SelectNodes("//users/daldarexLINUX/" & strbox & "/support_daldarex.de//*")

            For Each xNode As Xml.XmlNode In xNodeCA
                ' Every selected element needs a REASON attribute; without it the lookup yields
                ' Nothing and reading InnerText throws. One element can carry several reasons, and
                ' each adds to its own counter.
                For Each Part As String In xNode.Attributes("REASON").InnerText.Split(";")

                    ' Empty pieces, such as one after a trailing semicolon, are skipped before
                    ' trimming. A piece made only of spaces still reaches the Select as empty text
                    ' and is counted in others.
                    If Part <> "" Then
                        Part = LTrim(Part)
                        Part = RTrim(Part)
                        ' Case labels must match the trimmed text exactly; for example, "
                        ' BlackList Filter" becomes "BlackList Filter" and counts as a blacklist
                        ' hit.
                        Select Case Part
                            Case "WhiteList Filter"
                                iAnzahlWhiteListFilter += 1
                            Case "BlackList Filter"
                                iAnzahlBlackListFilter += 1
                            Case "Learning Filter"
                                iAnzahlLearningFilter += 1
                            Case "SpamWords Filter"
                                iAnzahlSpamWordsFilter += 1

                            Case "RegExp Filter"
                                iAnzahlRegExpFilter += 1

                            Case "DNS MX Entry Filter"
                                iAnzahlDNSMXEntryFilter += 1

                            Case "DNSBlackList Filter"
                                iAnzahlDNSBlacKlist += 1

                            Case "CharacterSet Filter"
                                iAnzahlCharacterSetFilter += 1
                            Case "Attachment Filter"
                                iAnzahlAttachmentFilter += 1
                            Case Else
                                ' Reasons not matched above are sorted by substring: any text
                                ' containing Links, such as "Links found", counts as a link hit,
                                ' and everything else falls into others.
                                If Part.Contains("Links") Then
                                    iAnzahlLink += 1
                                Else
                                    iAnzahlothers += 1
                                End If

                        End Select
                    End If
                Next
            Next

            Dim dsUsers As New DataSet
            Dim table As New DataTable
            Dim DataRow As DataRow

            ' The columns are given no DataType, so they hold strings and the counts are stored as
            ' text.
            Dim column As DataColumn = New DataColumn()

            column.ColumnName = "Kategorie"
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "Menge"
            table.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "Color"
            table.Columns.Add(column)

            ' Eleven rows are added in this fixed order, zero counts included, and each pairs a
            ' category label with the hex color shown for it.
            DataRow = table.NewRow
            DataRow.Item(0) = "WhitelistFilter"
            DataRow.Item(1) = iAnzahlWhiteListFilter
            DataRow.Item(2) = "#FFFFFF"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "BlacklistFilter"
            DataRow.Item(1) = iAnzahlBlackListFilter
            DataRow.Item(2) = "#000000"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "LearningFilter"
            DataRow.Item(1) = iAnzahlLearningFilter
            DataRow.Item(2) = "#FFA500"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "SpamWordsFilter"
            DataRow.Item(1) = iAnzahlSpamWordsFilter
            DataRow.Item(2) = "#800080"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "RegExpFilter"
            DataRow.Item(1) = iAnzahlRegExpFilter
            DataRow.Item(2) = "#32CD32"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "DNSMXEntryFilter"
            DataRow.Item(1) = iAnzahlDNSMXEntryFilter
            DataRow.Item(2) = "#808080"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "DNSBlacklistFilter"
            DataRow.Item(1) = iAnzahlDNSBlacKlist
            DataRow.Item(2) = "#0000FF"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "Links"
            DataRow.Item(1) = iAnzahlLink
            DataRow.Item(2) = "#FF0000"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "CharactersetFilter"
            DataRow.Item(1) = iAnzahlCharacterSetFilter
            DataRow.Item(2) = "#FFFF00"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "AttachmentFilter"
            DataRow.Item(1) = iAnzahlAttachmentFilter
            DataRow.Item(2) = "#008000"
            table.Rows.Add(DataRow)

            DataRow = table.NewRow
            DataRow.Item(0) = "others"
            DataRow.Item(1) = iAnzahlothers
            DataRow.Item(2) = "#DEB887"
            table.Rows.Add(DataRow)
            dsUsers.Tables.Add(table)

            ' Binding the DataSet makes the grid read its first and only table.
            gvheute.DataSource = dsUsers
            gvheute.DataBind()
            gvheute.Visible = True

        End If

    End Sub


End Class
