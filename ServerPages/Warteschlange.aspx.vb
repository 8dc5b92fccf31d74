' Lists the queued send jobs stored as .Job text files and lets the user download a job's file.
' FuelleGV rebuilds the job table from the .Job files in the jobs folder under
' Global_Settings._app_path and binds it to GVJobs. The first load and every menu click call
' FuelleGV, and the first load also builds a one-row table of localized column captions.
' ImageButton1_Click streams a file named by the clicked button's ToolTip from a jobs folder next
' to the application folder.
Imports System.IO

Partial Class Warteschlange

    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each request works on its own DataSet and tables; FuelleGV replaces the job table on each
    ''' call.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' FuelleGV replaces table on each call, and headertable holds one row of captions whose
    ''' columns h0 to h7 follow the order of the first eight job columns.
    ''' </summary>
    Private table As New DataTable
    Private headertable As New DataTable

    Protected Sub GVAdresses_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Return
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The captions come from the page's local resources, and the keys match the job column
        ' names except for empfaengern, which is the key for the empfaengernummer column.
        If page.IsPostBack = False Then
            FuelleGV()

            headertable = New DataTable
            Dim dc As New DataColumn
            dc.ColumnName = "h0"
            headertable.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "h1"
            headertable.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "h2"
            headertable.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "h3"
            headertable.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "h4"
            headertable.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "h5"
            headertable.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "h6"
            headertable.Columns.Add(dc)
            dc = New DataColumn
            dc.ColumnName = "h7"
            headertable.Columns.Add(dc)
            dc = New DataColumn
            Dim newRow As DataRow = headertable.NewRow
            newRow.Item(0) = Me.GetLocalResourceObject("nr")
            newRow.Item(1) = Me.GetLocalResourceObject("benutzer")
            newRow.Item(2) = Me.GetLocalResourceObject("email")
            newRow.Item(3) = Me.GetLocalResourceObject("empfaengern")
            newRow.Item(4) = Me.GetLocalResourceObject("gesendet")
            newRow.Item(5) = Me.GetLocalResourceObject("versuche")
            newRow.Item(6) = Me.GetLocalResourceObject("status")
            newRow.Item(7) = Me.GetLocalResourceObject("dateityp")
            headertable.Rows.Add(newRow)

        End If

    End Sub

    ''' <summary>
    ''' Each line of a .Job file is split at single spaces. Fields 0 to 3, 6 and 7 map straight to
    ''' columns, fields 4 and 5 are joined with "_" for gesendet, and every field from 8 on is
    ''' concatenated into datei.
    ''' </summary>
    Public Sub FuelleGV()
        Dim jobsPath As String = Global_Settings._app_path + "\jobs"
        ' Clearing first keeps the new table as the only one, so ds.Tables(0) below and the grid's
        ' default first table both refer to it.
        ds.Tables.Clear()
        table = New DataTable
        Dim dc As New DataColumn
        dc.ColumnName = "nr"
        table.Columns.Add(dc)
        dc = New DataColumn
        dc.ColumnName = "benutzer"
        table.Columns.Add(dc)
        dc = New DataColumn
        dc.ColumnName = "email"
        table.Columns.Add(dc)
        dc = New DataColumn
        dc.ColumnName = "empfaengernummer"
        table.Columns.Add(dc)
        dc = New DataColumn
        dc.ColumnName = "gesendet"
        table.Columns.Add(dc)
        dc = New DataColumn
        dc.ColumnName = "versuche"
        table.Columns.Add(dc)
        dc = New DataColumn
        dc.ColumnName = "status"
        table.Columns.Add(dc)
        dc = New DataColumn
        dc.ColumnName = "dateityp"
        table.Columns.Add(dc)
        dc = New DataColumn
        dc.ColumnName = "datei"
        table.Columns.Add(dc)
        Dim newRow As DataRow
        ds.Tables.Add(table)

        ' A missing folder still yields one placeholder row, so the grid is not empty, the same as
        ' for a folder without .Job files.
        If Not System.IO.Directory.Exists(jobsPath) Then
            newRow = table.NewRow
            newRow = setemptyrow(newRow)
            ds.Tables(0).Rows.Add(newRow)
        Else
            Dim LogExists As Boolean = False
            Dim arrFiles() As String = System.IO.Directory.GetFiles(jobsPath)
            Dim strlist As String
            For Each strlist In arrFiles
                ' The extension check is case-sensitive, so ".job" files are skipped. Any matching
                ' file sets LogExists, even one that yields no rows, and that suppresses the
                ' placeholder row.
                If System.IO.Path.GetFileName(strlist).EndsWith(".Job") = True Then
                    LogExists = True
                    Dim logparts As String()
                    'read logfile
                    Dim logpath As String = strlist
                    Dim delimiter As String = " "
                    ' Each single space is a delimiter, so two adjacent spaces produce an empty
                    ' field and shift every later field by one.
                    Dim parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(logpath)
                    ' Any exception, such as a line with fewer than eight fields, ends the reading
                    ' of this file. Rows already added from it stay in the table, and the loop
                    ' moves on to the next file.
                    Try
                        parser.SetDelimiters(delimiter)

                        Do While parser.EndOfData = False
                            logparts = parser.ReadFields()
                            newRow = table.NewRow
                            newRow("nr") = logparts(0)
                            newRow("benutzer") = logparts(1)
                            newRow("email") = logparts(2)
                            newRow("empfaengernummer") = logparts(3)
                            newRow("gesendet") = logparts(4) + "_" + logparts(5)
                            newRow("versuche") = logparts(6)
                            newRow("status") = logparts(7)
                            Dim i8 As Int16
                            Dim datei As String = String.Empty
                            ' The joined parts lose the spaces between them, and a line with
                            ' exactly eight fields leaves datei empty.
                            For i8 = 8 To UBound(logparts)
                                datei = datei & logparts(i8)
                            Next
                            ' Takes the last four characters in upper case. "report.pdf" gives
                            ' ".PDF", which starts with "." and is cut to "PDF"; "scan.tiff" gives
                            ' "TIFF" unchanged; "a.gz" gives "A.GZ".
                            newRow("dateityp") = UCase(Microsoft.VisualBasic.Right(datei, 4))
                            If (CStr(newRow("dateityp"))).StartsWith(".") Then
                                newRow("dateityp") = UCase(Microsoft.VisualBasic.Right(CStr(newRow("dateityp")), 3))
                            End If
                            newRow("datei") = datei
                            ds.Tables(0).Rows.Add(newRow)
                        Loop
                    Catch ex As Exception
                    Finally
                        If parser IsNot Nothing Then
                            parser.Dispose()
                        End If
                    End Try

                End If
            Next
            If LogExists = False Then
                newRow = table.NewRow
                newRow = setemptyrow(newRow)
                ds.Tables(0).Rows.Add(newRow)
            End If
        End If
        GVJobs.DataSource = ds
        GVJobs.DataBind()
        Dim row As GridViewRow
        For Each row In GVJobs.Rows

        Next

    End Sub

    ''' <summary>
    ''' Fills the given row in place, with nr "0" and every other column empty, and returns that
    ''' same row.
    ''' </summary>
    Public Function setemptyrow(ByVal row As DataRow) As DataRow
        row("nr") = "0"
        row("benutzer") = ""
        row("email") = ""
        row("empfaengernummer") = ""
        row("gesendet") = ""
        row("versuche") = ""
        row("status") = ""
        row("dateityp") = ""
        row("datei") = ""
        Return row
    End Function

    Protected Sub asdf(ByVal sender As Object, ByVal e As EventArgs)
        Return
    End Sub

    ''' <summary>
    ''' Every menu item re-reads the jobs folder, so the grid shows files added or removed since the
    ''' last load.
    ''' </summary>
    Protected Sub Menu1_MenuItemClick(ByVal sender As Object, ByVal e As MenuEventArgs)
        FuelleGV()
    End Sub

    ''' <summary>
    ''' The ToolTip holds a file name relative to a jobs folder that is resolved from the parent of
    ''' the physical application path, not from Global_Settings._app_path.
    ''' </summary>
    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)

        Dim imgb As ImageButton = DirectCast(sender, ImageButton)
        Dim filePath As String
        Dim root As String = Request.PhysicalApplicationPath
        Dim jobsDir As String = System.IO.Path.GetFullPath(root + "..\jobs\")
        ' GetFullPath resolves ".." parts, so a ToolTip that climbs out of jobsDir ends up outside
        ' it, and the request returns without writing anything.
        filePath = System.IO.Path.GetFullPath(jobsDir + imgb.ToolTip)
        If Not filePath.StartsWith(jobsDir, StringComparison.OrdinalIgnoreCase) Then
            Return
        End If
        Dim file As System.IO.FileInfo = New System.IO.FileInfo(filePath)

        ' Clear drops any buffered page output, so the response carries only the file, sent as an
        ' attachment under its own name.
        Response.Clear()
        Response.AddHeader("Content-Disposition", "attachment; filename=" + file.Name)
        Response.AddHeader("Content-Length", file.Length.ToString())
        Response.ContentType = "application/octet-stream"

        Response.WriteFile(file.FullName)
        ' End stops page processing after the file, so no page markup follows it. If the file does
        ' not exist, FileInfo.Length above throws FileNotFoundException.
        Response.End()

    End Sub

End Class
