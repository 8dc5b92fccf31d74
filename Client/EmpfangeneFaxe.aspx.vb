Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Net.Mail
Imports System.Net.Configuration
Imports System.IO

Partial Public Class EmpfangeneFaxe
    Inherits System.Web.UI.Page

    Shared cmd As System.Data.SqlClient.SqlCommand
    Shared da As System.Data.SqlClient.SqlDataAdapter
    Private Shared ds As New System.Data.DataSet

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)


        ' The settings file beside the application decides everything. If it is missing, no
        ' database is queried and only the placeholder table is shown in GridView1.
        Dim xmlsettingsfilepath As String = Global_Settings._app_path & "\VisendoFaxServer.xml"
        If System.IO.File.Exists(xmlsettingsfilepath) Then
            ' GridView1 starts hidden and is made visible only when a placeholder table is bound
            ' to it, so it never shows next to real rows in GVSendFaxes.
            GridView1.Visible = False
            Dim xmlserversettings As New System.Xml.XmlDocument
            Dim settings As New TelleVan.cSettingsGlobal
            ' If loading or parsing fails, the exception text and path are written to the response
            ' and execution continues, so the Select Case still runs with whatever the settings
            ' object holds.
            Try
                xmlserversettings.Load(xmlsettingsfilepath)
                If Not IsNothing(xmlserversettings) Then
                    settings.loadsettings(xmlserversettings)
                End If
            Catch exp As System.Exception

                Response.Write(exp.ToString & xmlsettingsfilepath)
            Finally

            End Try


            Dim usr_und_dom() As String = User.Identity.Name.Split(New Char() {"\"c})
            Dim group1 As String = "Administrator"
            Dim viscustomer As String = String.Empty

            ' DatabaseType selects the data source. Any value other than the two cases binds
            ' nothing, so GVSendFaxes has zero rows and the placeholder appears at the row-count
            ' check below.
            Select Case settings.DatabaseType
                Case "ACCESDB"
                    ' The Access file path is assigned only when Database is non-empty; otherwise
                    ' the data source keeps its existing DataFile.
                    If Not (settings.Database = String.Empty) Then
                        Me.Access_SentFaxes.DataFile = settings.Database
                        Me.Access_SentFaxes.DataBind()

                    End If

                    ' An empty group1 shows the message row and leaves early. A non-empty
                    ' viscustomer limits the rows to that UserEmail, and an empty one selects
                    ' every received fax.
                    If group1 <> String.Empty Then

                        If viscustomer <> String.Empty Then
                            ' Access uses the positional "?" marker. The parameter list is cleared
                            ' first so exactly one value is bound to that single placeholder.
                            Me.Access_SentFaxes.SelectCommand = "Select * From ReceivedFaxes where UserEmail=?"
                            Me.Access_SentFaxes.SelectParameters.Clear()
                            Me.Access_SentFaxes.SelectParameters.Add("UserEmail", viscustomer)
                        Else
                            Me.Access_SentFaxes.SelectCommand = "Select * From ReceivedFaxes"
                        End If

                    Else
                        ' Exit Sub is needed here, because the row-count check at the end would
                        ' otherwise overwrite this message with the blank placeholder row.
                        NoEntriesForUser()
                        GridView1.Visible = True

                        Exit Sub
                    End If
                    ' A binding failure is shown in lblerror instead of failing the page;
                    ' GVSendFaxes then has no rows and the placeholder is shown.
                    Try
                        Me.GVSendFaxes.DataSource = Me.Access_SentFaxes
                        Me.GVSendFaxes.DataBind()

                    Catch exp As System.Exception
                        lblerror.Text = exp.Message
                        lblerror.Visible = True
                    End Try

                Case "SQL_SERVER"
                    Dim cmd As System.Data.SqlClient.SqlCommand
                    Dim da As System.Data.SqlClient.SqlDataAdapter
                    ' cn is created before the Try so the Finally block always has a non-null
                    ' connection to close, even if building the real connection on the next line
                    ' throws.
                    Dim cn As New System.Data.SqlClient.SqlConnection

                    Try
                        cn = New System.Data.SqlClient.SqlConnection("server=" & settings.SQLServerName & ";Initial Catalog=" & settings.Database & ";User ID=" & settings.SQLServerUser & ";Password=" & settings.SQLServerPassword)

                        Dim cSentFax As New System.Data.DataSet
                        If group1 <> String.Empty Then

                            If viscustomer <> String.Empty Then
                                ' SqlClient uses the named @UserEmail parameter, unlike the
                                ' positional marker in the Access branch.
                                cmd = New System.Data.SqlClient.SqlCommand("Select * From ReceivedFaxes where UserEmail=@UserEmail")
                                cmd.Parameters.AddWithValue("@UserEmail", viscustomer)
                            Else
                                cmd = New System.Data.SqlClient.SqlCommand("Select * From ReceivedFaxes")
                            End If

                        Else
                            ' The Exit Sub below still runs the Finally block, which closes the
                            ' connection that was created but never opened.
                            NoEntriesForUser()
                            GridView1.Visible = True

                            Exit Sub
                        End If

                        cn.Open()
                        cmd.Connection = cn
                        da = New System.Data.SqlClient.SqlDataAdapter(cmd)
                        ' Fill loads every matching row into the new DataSet, which becomes the
                        ' grid's data source.
                        da.Fill(cSentFax)
                        Me.GVSendFaxes.DataSource = cSentFax
                        Me.GVSendFaxes.DataBind()

                    Catch exp As System.Exception
                        lblerror.Text = exp.Message
                        lblerror.Visible = True
                    Finally
                        ' The connection is closed on success, on error and on the early exit
                        ' alike.
                        If Not IsNothing(cn) Then
                            cn.Close()
                        End If

                    End Try

            End Select

            ' Rows.Count counts the grid's rendered rows. For example, a query that returns no
            ' records gives 0, so the one-row placeholder with ID "0" is bound to GridView1 and
            ' shown.
            If GVSendFaxes.Rows.Count = 0 Then
                createemptytable()
                GridView1.Visible = True
            Else
                GridView1.Visible = False
            End If
        Else
            'Datei existiert nicht.
            createemptytable()
            GridView1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Builds an eight-column untyped table whose column names follow the received-fax fields, and
    ''' binds it to GridView1 with one row so the grid still renders.
    ''' </summary>
    Sub createemptytable()
        Dim table As New System.Data.DataTable()

        Dim column As System.Data.DataColumn
        Dim row As System.Data.DataRow
        ' Create first column
        column = New System.Data.DataColumn()
        column.ColumnName = "ID"
        ' Add column to the DataColumnCollection.
        table.Columns.Add(column)

        ' Create second column.
        column = New System.Data.DataColumn()
        column.ColumnName = "SenderNr"
        table.Columns.Add(column)

        ' Create third column.
        column = New System.Data.DataColumn()
        column.ColumnName = "ReceivingTime"
        table.Columns.Add(column)

        ' Create fourth column
        column = New System.Data.DataColumn()
        column.ColumnName = "NumberOfPages."
        table.Columns.Add(column)

        ' Create fifth column
        column = New System.Data.DataColumn()
        column.ColumnName = "Status"
        table.Columns.Add(column)

        ' Create sixth column
        column = New System.Data.DataColumn()
        column.ColumnName = "UserEmail"
        table.Columns.Add(column)

        ' Create seventh column
        column = New System.Data.DataColumn()
        column.ColumnName = "ReceiverNr"
        table.Columns.Add(column)

        ' Create eighth column
        column = New System.Data.DataColumn()
        column.ColumnName = "ConnectionTime"
        table.Columns.Add(column)

        ' Only ID and SenderNr are filled; the other six columns of the row stay DBNull.
        row = table.NewRow()
        row(0) = "0"
        row(1) = ""
        table.Rows.Add(row)

        Me.GridView1.DataSource = table
        Me.GridView1.DataBind()
    End Sub
    ''' <summary>
    ''' Builds the same eight-column schema as createemptytable. Its single row puts the German
    ''' message "user is not authenticated" in SenderNr instead of an empty string.
    ''' </summary>
    Sub NoEntriesForUser()
        Dim table As New System.Data.DataTable()

        Dim column As System.Data.DataColumn
        Dim row As System.Data.DataRow
        ' Create first column
        column = New System.Data.DataColumn()
        column.ColumnName = "ID"
        ' Add column to the DataColumnCollection.
        table.Columns.Add(column)

        ' Create second column.
        column = New System.Data.DataColumn()
        column.ColumnName = "SenderNr"
        table.Columns.Add(column)

        ' Create third column.
        column = New System.Data.DataColumn()
        column.ColumnName = "ReceivingTime"
        table.Columns.Add(column)

        ' Create fourth column
        column = New System.Data.DataColumn()
        column.ColumnName = "NumberOfPages."
        table.Columns.Add(column)

        ' Create fifth column
        column = New System.Data.DataColumn()
        column.ColumnName = "Status"
        table.Columns.Add(column)

        ' Create sixth column
        column = New System.Data.DataColumn()
        column.ColumnName = "UserEmail"
        table.Columns.Add(column)

        ' Create seventh column
        column = New System.Data.DataColumn()
        column.ColumnName = "ReceiverNr"
        table.Columns.Add(column)

        ' Create eighth column
        column = New System.Data.DataColumn()
        column.ColumnName = "ConnectionTime"
        table.Columns.Add(column)

        row = table.NewRow()
        row(0) = "0"
        ' The message goes in the second column so it appears where a sender number would normally
        ' show.
        row(1) = "User ist nicht authentifiziert"
        table.Rows.Add(row)

        Me.GridView1.DataSource = table
        Me.GridView1.DataBind()
    End Sub

    Protected Sub GVSendFaxes_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)

    End Sub

    Protected Sub GVSendFaxes_PageIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Protected Sub GVSendFaxes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
