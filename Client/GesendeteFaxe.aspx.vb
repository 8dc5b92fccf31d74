' Shows the signed-in user's sent faxes in a grid, using an XML settings file in the application
' folder to pick the database. Page_Load reads those settings and takes the user name from the
' Windows identity. It builds a status filter from the rblFaxes radio list and binds GVSendFaxes,
' either through the Access_SentFaxes data source or through a SqlClient query. When the settings
' file is missing, the user name is empty or no rows come back, a one-row placeholder table is
' bound to GridView1 and that grid is shown instead. The exact name "Administrator" sees every
' user's faxes; any other user is filtered by a UserId parameter.
Imports System
Imports System.Data
Imports System.IO
Imports Microsoft.Win32.Registry
Imports System.Xml

Imports VisendoFaxLib

Partial Class GesendeteFaxe
    Inherits System.Web.UI.Page
    Private Shared cmd As SqlClient.SqlCommand
    Private Shared da As SqlClient.SqlDataAdapter
    Private Shared ds As New DataSet
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FSettings As New TelleVan.cSettingsGlobal
        Dim FSettingsFile As String
        FSettingsFile = Global_Settings._app_path & "\" & "VisendoFaxServer.xml"
        ' Without the settings file no query runs at all, so the page only ever shows the
        ' placeholder grid.
        If Not System.IO.File.Exists(FSettingsFile) Then
            createemptytable()
            GridView1.Visible = True

        Else
            GridView1.Visible = False
            Dim xdoc As New XmlDocument
            Dim loadsettings As New TelleVan.cSettingsGlobal
            ' If loading fails, the exception text and the path are written into the response and
            ' the page goes on with loadsettings as constructed.
            Try
                xdoc.Load(FSettingsFile)
                If Not IsNothing(xdoc) Then
                    loadsettings.loadsettings(xdoc)
                End If
            Catch ex As Exception
                Response.Write(ex.ToString & FSettingsFile)
            End Try
            Dim arrUser() As String
            Dim CurrentUser As String
            ' The name is split on backslash and the last segment is kept, e.g. "DOMAIN\jdoe"
            ' gives "jdoe". A name without a backslash is used whole, and an empty name gives an
            ' empty CurrentUser.
            arrUser = User.Identity.Name.Split("\"c)
            CurrentUser = arrUser(UBound(arrUser))

            Dim CurrentDBSelect As String
            ' Only "ACCESDB" and "SQL_SERVER" bind GVSendFaxes here; any other value binds nothing
            ' and goes straight to the row-count check below.
            Select Case loadsettings.DatabaseType
                Case "ACCESDB"
                    ' DataFile is set only when a database path is configured; otherwise the data
                    ' source keeps whatever DataFile it already has.
                    If loadsettings.Database <> String.Empty Then
                        Access_SentFaxes.DataFile = loadsettings.Database
                        Access_SentFaxes.DataBind()
                    End If


                    If Not CurrentUser = String.Empty Then
                        ' Index 0 means FaxOK, 1 BadFax and 2 PollFax. Any other index, such as -1
                        ' when nothing is selected, falls back to FaxOK and selects the first item
                        ' so the list matches the rows shown.
                        Select Case rblFaxes.SelectedIndex
                            Case 0
                                CurrentDBSelect = "Select * From SendFaxes where Status='FaxOK'"
                                rblFaxes.SelectedIndex = 0

                            Case 1
                                CurrentDBSelect = "Select * from SendFaxes where Status='BadFax'"
                            Case 2
                                CurrentDBSelect = "Select * From SendFaxes where Status='PollFax'"
                            Case Else
                                CurrentDBSelect = "Select * From SendFaxes where Status='FaxOK'"
                                rblFaxes.SelectedIndex = 0
                        End Select
                        ' The comparison is exact and case-sensitive, so only "Administrator" gets
                        ' the unfiltered query.
                        If CurrentUser = "Administrator" Then
                            Access_SentFaxes.SelectCommand = CurrentDBSelect
                        Else
                            ' The ? placeholder is positional, so the single parameter added here
                            ' supplies it. Clearing first keeps parameters from piling up when the
                            ' page loads again.
                            Access_SentFaxes.SelectCommand = CurrentDBSelect & "and " & "UserId=?"
                            Access_SentFaxes.SelectParameters.Clear()
                            Access_SentFaxes.SelectParameters.Add(New System.Web.UI.WebControls.Parameter("UserId", TypeCode.String, CurrentUser))
                        End If

                    Else
                        ' Exit Sub skips the row-count check at the end, so GridView1 keeps the
                        ' not-authenticated row.
                        NoEntriesforUSER()
                        GridView1.Visible = True
                        Exit Sub
                    End If
                    ' A binding failure is shown in lblerror instead of being raised.
                    Try
                        GVSendFaxes.DataSource = Access_SentFaxes
                        GVSendFaxes.DataBind()
                    Catch ex As Exception
                        lblerror.Text = ex.Message
                        lblerror.Visible = True
                    End Try

                Case "SQL_SERVER"

                    Dim cn As New SqlClient.SqlConnection
                    Try
                        ' The connection string is built from the settings and uses SQL Server
                        ' user and password authentication.
                        cn = New SqlClient.SqlConnection("server=" & loadsettings.SQLServerName & _
                                                              ";Initial Catalog=" & loadsettings.Database & _
                                                              ";User ID=" & loadsettings.SQLServerUser & _
                                                              ";Password=" & loadsettings.SQLServerPassword)
                        Dim ds As New DataSet()
                        Dim cmd As SqlClient.SqlCommand
                        If Not CurrentUser = String.Empty Then
                            Select Case rblFaxes.SelectedIndex
                                Case 0
                                    CurrentDBSelect = "Select * From SendFaxes where Status='FaxOK'"
                                    rblFaxes.SelectedIndex = 0
                                Case 1
                                    CurrentDBSelect = "Select * from SendFaxes where Status='BadFax'"
                                Case 2
                                    CurrentDBSelect = "Select * From SendFaxes where Status='PollFax'"
                                Case Else
                                    CurrentDBSelect = "Select * From SendFaxes where Status='FaxOK'"
                                    rblFaxes.SelectedIndex = 0
                            End Select
                            If CurrentUser = "Administrator" Then
                                cmd = New SqlClient.SqlCommand(CurrentDBSelect)
                            Else
                                ' Here the user filter is passed through the named @UserId
                                ' parameter rather than a positional one.
                                cmd = New SqlClient.SqlCommand(CurrentDBSelect & "and" & " (UserId=@UserId)")
                                cmd.Parameters.AddWithValue("@UserId", CurrentUser)
                            End If


                        Else
                            NoEntriesforUSER()
                            GridView1.Visible = True
                            Exit Sub
                        End If

                        ' The connection is opened only after the command is built. The Finally
                        ' block closes it whether Fill succeeds or throws, and it also runs after
                        ' the Exit Sub above.
                        cn.Open()
                        cmd.Connection = cn
                        Dim da As New SqlClient.SqlDataAdapter(cmd)
                        da.Fill(ds)
                        GVSendFaxes.DataSource = ds
                        GVSendFaxes.DataBind()
                    Catch ex As Exception
                        lblerror.Text = ex.Message
                        lblerror.Visible = True
                    Finally
                        If Not IsNothing(cn) Then
                            cn.Close()
                        End If
                    End Try

            End Select
            ' If either branch produced no grid rows, the placeholder grid replaces the empty
            ' result; otherwise the placeholder is hidden.
            If GVSendFaxes.Rows.Count = 0 Then
                createemptytable()
                GridView1.Visible = True
            Else
                GridView1.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a nine-column table with a single row whose ID is "0" and whose UserID is empty.
    ''' Binding it makes GridView1 render one row rather than nothing.
    ''' </summary>
    Sub createemptytable()
        Dim dt As New DataTable()
        Dim dc As DataColumn

        dc = New DataColumn()
        dc.ColumnName = "ID"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "UserID"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "UserEmail"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "ReceiverNr."
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "DeliveryTime"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "NrTry"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Status"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "NumberOfPages"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "ConnectionTime"
        dt.Columns.Add(dc)

        Dim dr As DataRow = dt.NewRow()
        dr(0) = "0"
        dr(1) = ""

        dt.Rows.Add(dr)

        GridView1.DataSource = dt
        GridView1.DataBind()
    End Sub
    ''' <summary>
    ''' Uses the same nine columns as createemptytable, but the single row carries a
    ''' not-authenticated message in the UserID column.
    ''' </summary>
    Sub NoEntriesforUSER()

        Dim dt As New DataTable()
        Dim dc As DataColumn

        dc = New DataColumn()
        dc.ColumnName = "ID"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "UserID"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "UserEmail"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "ReceiverNr."
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "DeliveryTime"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "NrTry"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "Status"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "NumberOfPages"
        dt.Columns.Add(dc)

        dc = New DataColumn()
        dc.ColumnName = "ConnectionTime"
        dt.Columns.Add(dc)

        Dim dr As DataRow = dt.NewRow()
        dr(0) = "0"
        dr(1) = "User ist nicht authentifiziert"
        dt.Rows.Add(dr)

        GridView1.DataSource = dt
        GridView1.DataBind()
    End Sub

    ''' <summary>
    ''' Both paging handlers are empty; all binding of GVSendFaxes happens in Page_Load.
    ''' </summary>
    Protected Sub GVSendFaxes_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)

    End Sub
    Protected Sub GVSendFaxes_PageIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
End Class
