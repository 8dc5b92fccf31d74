' Shows a fax address book stored in an XML file and lets the user add entries, delete checked
' entries, and pass checked fax numbers on to the fax sender page. Each file operation first loads
' the server settings XML under _app_path into cSettingsGlobal and then uses its
' AddressbookListPath to find LanmetorFaxAddressbook.xml. The grid GVAdresses is both the display
' and a data source: adding reads existing IDs from its cells, and deleting rebuilds the file from
' its rows. The grid must therefore be bound before those handlers run. MultiView1 switches views,
' and the handlers return to view 0 after adding or cancelling.
Imports System.Xml
Imports Global_Settings
Imports System.IO
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Text

Partial Public Class Adressen
    Inherits System.Web.UI.Page
    Private Shared _lastCSVused As String
    ''' <summary>
    ''' Shared, so one instance serves every request and user of the page. Button5_Click replaces it
    ''' each time it runs.
    ''' </summary>
    Private Shared table As DataTable
    ''' <summary>
    ''' The grid is bound only on the first request. When the file yields no rows, a single blank
    ''' row is bound so the grid's columns and checkboxes still render.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            MultiView1.ActiveViewIndex = 0
            CreateAddresslist()
            If GVAdresses.Rows.Count = 0 Then
                createEmptyTable()
            End If
        End If

    End Sub
    ''' <summary>
    ''' If the settings file is missing, this exits without rebinding, so the grid keeps what it
    ''' showed before. If loading the settings throws, the error text is written into the response
    ''' and the method carries on with whatever AddressbookListPath then holds.
    ''' </summary>
    Sub CreateAddresslist()
        Dim xmlfile As String
        Dim xmldoc As New XmlDocument
        Dim sysglobal As New TelleVan.cSettingsGlobal

        xmlfile = _app_path & "\VisendoFaxServer.xml"

        If Not System.IO.File.Exists(xmlfile) Then Exit Sub

        Try
            xmldoc.Load(xmlfile)
            If Not IsNothing(xmldoc) Then sysglobal.loadsettings(xmldoc)

        Catch ex As Exception
            Response.Write(ex.ToString & xmlfile)

        End Try

        XmlDataSource1.DataFile = sysglobal.AddressbookListPath & "\LanmetorFaxAddressbook.xml"

        ' A missing address book file falls back to the blank placeholder row instead of an empty
        ' grid.
        If System.IO.File.Exists(XmlDataSource1.DataFile) Then
            XmlDataSource1.DataBind()
            GVAdresses.DataSource = XmlDataSource1

            GVAdresses.DataBind()
        Else : createEmptyTable()
        End If

    End Sub
    ''' <summary>
    ''' Builds a one-row table with columns Name, Email, FaxNr and Firma, all set to empty strings.
    ''' The local table hides the shared field of the same name, which this method leaves untouched.
    ''' </summary>
    Public Sub createEmptyTable()
        Dim ds As New Data.DataSet
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim table As New DataTable
        dc = New DataColumn
        dc.ColumnName = "Name"
        table.Columns.Add(dc)
        ' Create second column.
        dc = New Data.DataColumn
        dc.ColumnName = "Email"
        table.Columns.Add(dc)
        dc = New Data.DataColumn
        dc.ColumnName = "FaxNr"
        table.Columns.Add(dc)
        dc = New Data.DataColumn
        dc.ColumnName = "Firma"
        table.Columns.Add(dc)
        dr = table.NewRow()
        dr.Item(0) = ""
        dr.Item(1) = ""
        dr.Item(2) = ""
        dr.Item(3) = ""
        table.Rows.Add(dr)
        ds.Tables.Add(table)
        GVAdresses.DataSource = ds
        GVAdresses.DataBind()
    End Sub
    Protected Sub MultiView1_ActiveViewChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MultiView1.ActiveViewIndex = 0
    End Sub

    ''' <summary>
    ''' An entry is saved only when both name and email are filled. In either case the page returns
    ''' to view 0 and reloads the list, so a new entry shows at once.
    ''' </summary>
    Protected Sub Button1_Click1(sender As Object, e As System.EventArgs)


        If txtName.Text = "" Or txtmail.Text = "" Then

        Else 'then update xmlfile
            Add_AddressEntry()

        End If

        MultiView1.ActiveViewIndex = 0
        Menu1.Items(0).Selected = True
        CreateAddresslist()
    End Sub

    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MultiView1.ActiveViewIndex = 0
        Menu1.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' The document first holds the settings and is then reloaded with the address book. The new
    ''' Address element gets the attributes ID, Name, Email, FaxNr and Company, and is appended to
    ''' the document's first child node. That node must therefore be the address book root.
    ''' </summary>
    Sub Add_AddressEntry()
        Dim xmlfile As String
        Dim xmldoc As New XmlDocument
        Dim sysglobal As New TelleVan.cSettingsGlobal

        xmlfile = _app_path & "\VisendoFaxServer.xml"

        If Not System.IO.File.Exists(xmlfile) Then Exit Sub

        xmldoc.Load(xmlfile)

        If Not System.IO.File.Exists(xmlfile) Then Exit Sub
        sysglobal.loadsettings(xmldoc)
        xmldoc.Load(sysglobal.AddressbookListPath & "\LanmetorFaxAddressbook.xml")
        ''get the id

        Dim xmladdress As System.Xml.XmlNode
        Dim xmlAtt As XmlAttribute
        ''create a new node
        xmladdress = xmldoc.CreateNode(XmlNodeType.Element, "", "Address", "")
        xmlAtt = xmldoc.CreateAttribute("ID")
        Dim NextID As Int16 = -1

        ' An address book with no Address nodes starts at 0, so the first entry gets ID 1.
        If xmldoc.SelectNodes("//Address").Count = 0 Then
            NextID = 0
        Else
            ''get highest ID in grid
            For Each row As GridViewRow In GVAdresses.Rows
                ' IDs come from grid column 1, not from the file. For example, rows with IDs 3 and
                ' 7 leave NextID at 7, and the new entry gets 8. CInt throws on any cell that is
                ' not a number, and CShort overflows above 32767.
                If CInt(row.Cells(1).Text) > NextID Then NextID = CShort(CInt(row.Cells(1).Text))

            Next
        End If
        xmlAtt.InnerText = CStr(NextID + 1)
        xmladdress.Attributes.Append(xmlAtt)
        xmlAtt = xmldoc.CreateAttribute("Name")
        xmlAtt.InnerText = txtName.Text
        xmladdress.Attributes.Append(xmlAtt)
        xmlAtt = xmldoc.CreateAttribute("Email")
        xmlAtt.InnerText = txtmail.Text
        xmladdress.Attributes.Append(xmlAtt)

        xmlAtt = xmldoc.CreateAttribute("FaxNr")
        xmlAtt.InnerText = txtfxnumber.Text
        xmladdress.Attributes.Append(xmlAtt)

        xmlAtt = xmldoc.CreateAttribute("Company")
        xmlAtt.InnerText = txtcompany.Text
        xmladdress.Attributes.Append(xmlAtt)

        ''save new node to adressbook
        xmldoc.ChildNodes(0).AppendChild(xmladdress)
        xmldoc.Save(sysglobal.AddressbookListPath & "\LanmetorFaxAddressbook.xml")
    End Sub

    ''' <summary>
    ''' To get the current used view to get our spec data.
    ''' This is general method because of futher implementations
    ''' </summary>
    ''' <param name="index"></param>
    ''' <remarks></remarks>
    ''' 
    Sub getCurrentView(ByVal index As Byte)
        Dim Item As XmlNode
        ' Index 0 reloads the list, with the blank row as a fallback. Index 1 looks up the Address
        ' named by the AdrId query string and holds it in Item. Index 2 does nothing.
        Select Case index

            Case 0
                CreateAddresslist()
                If GVAdresses.Rows.Count = 0 Then
                    createEmptyTable()
                End If
            Case 1

                If Request.QueryString("AdrId") <> "" Then 'also check if session is necessary
                    Dim xmlfile As String
                    Dim xmldoc As New XmlDocument
                    Dim sysglobal As New TelleVan.cSettingsGlobal

                    xmlfile = _app_path & "\VisendoFaxServer.xml"

                    If Not System.IO.File.Exists(xmlfile) Then Exit Sub

                    xmldoc.Load(xmlfile)
                    If IsNothing(xmldoc) Then Exit Sub
                    sysglobal.loadsettings(xmldoc)
                    If Not System.IO.File.Exists(sysglobal.AddressbookListPath & "\LanmetorFaxAddressbook.xml") Then Exit Sub
                    xmldoc.Load(sysglobal.AddressbookListPath & "\LanmetorFaxAddressbook.xml")
                    Dim adrId As Integer
                    ' TryParse admits only whole numbers into the XPath text. For example, AdrId=5
                    ' gives "//Address [@ID=5]", which matches an Address whose ID attribute
                    ' equals 5.
                    If Integer.TryParse(Request.QueryString("AdrId"), adrId) Then
                        Item = xmldoc.SelectSingleNode("//Address [@ID=" & adrId & "]")
                    End If

                End If
            Case 2
        End Select

    End Sub

    Protected Sub Menu1_MenuItemClick(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.MenuEventArgs)
        ' Menu item values must be numeric view indexes. CByte throws on any value above 255.
        MultiView1.ActiveViewIndex = CInt(Menu1.SelectedValue)
        getCurrentView(CByte(MultiView1.ActiveViewIndex))
    End Sub

    ''' <summary>
    ''' To get FaxNumber from adressbook, via checkbox and add them to the faxsender box
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Gathers the fax numbers in column 4 of the checked rows into one semicolon-separated
        ' string. For example, checked rows with 111 and 222 give "111;222".
        Dim SBCheckedFaxNr As StringBuilder = New StringBuilder
        Dim rowCheckBox As CheckBox
        For Each row As GridViewRow In GVAdresses.Rows
            rowCheckBox = DirectCast(row.FindControl("CheckBox1"), CheckBox)
            ' "&nbsp;" is what GridView renders for an empty cell, so such rows are skipped like
            ' empty ones.
            If rowCheckBox.Checked AndAlso row.Cells(4).Text <> String.Empty AndAlso row.Cells(4).Text <> "&nbsp;" Then
                ' A separator is added only before the second and later numbers, so the string has
                ' no leading or trailing semicolon.
                If SBCheckedFaxNr.ToString <> String.Empty Then SBCheckedFaxNr.Append(";")
                SBCheckedFaxNr.Append(row.Cells(4).Text)
            End If
        Next

        ' The list is handed over through Global_Settings, and the redirect then ends processing
        ' of this request.
        Global_Settings._FaxNumbersOutofAddressbook = SBCheckedFaxNr.ToString
        Response.Redirect("~/Client/FaxSender.aspx")

    End Sub

    ''' <summary>
    ''' This runs for Button8's click, whatever its name suggests.
    ''' </summary>
    Protected Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        Response.Redirect("Import.aspx")
    End Sub
    Protected Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit

    End Sub
    Protected Sub ADImport(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Protected Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        table = New DataTable
        If Not IsNothing(table) Then
            GridView1.DataSource = table
            GridView1.DataBind()
            ' Each column of the shared table becomes an item in CheckBoxList1 that is selected
            ' from the start.
            For Each col As DataColumn In table.Columns
                CheckBoxList1.Items.Add(col.ColumnName)
                CheckBoxList1.Items(CheckBoxList1.Items.Count - 1).Selected = True
            Next
        End If
    End Sub

    Protected Sub btImportFields_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Deletes the checked rows by rewriting the whole address book from the unchecked ones. Grid
    ''' columns 1 to 5 map to ID, Name, Email, FaxNr and Company.
    ''' </summary>
    Protected Sub Button10_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim xmlfile As String
        Dim xmldoc As New XmlDocument
        Dim sysglobal As New TelleVan.cSettingsGlobal

        xmlfile = _app_path & "\VisendoFaxServer.xml"

        If Not System.IO.File.Exists(xmlfile) Then Exit Sub

        xmldoc.Load(xmlfile)

        If IsNothing(xmldoc) Then Exit Sub
        sysglobal.loadsettings(xmldoc)
        ' A new document ensures the saved file holds only the AddressBook root, not the settings
        ' just loaded. The grid's cells are HTML-encoded and show an empty value as "&nbsp;", so
        ' each is decoded back to the text it shows.
        xmldoc = New XmlDocument

        Dim xmlRoot As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, "", "AddressBook", "")
        For Each row As GridViewRow In GVAdresses.Rows
            Dim Checkbox1 As CheckBox = DirectCast(row.FindControl("checkbox1"), CheckBox)

            ' Checked rows are left out, which is how they are removed from the file.
            If Not Checkbox1.Checked Then
                Dim xmlAddress As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, "", "Address", "")
                Dim xmlAtt As XmlAttribute = DirectCast(xmldoc.CreateNode(XmlNodeType.Attribute, "", "ID", ""), XmlAttribute)
                xmlAtt.Value = Server.HtmlDecode(row.Cells(1).Text.Replace("&nbsp;", ""))
                xmlAtt = xmlAddress.Attributes.Append(xmlAtt)
                xmlAtt = DirectCast(xmldoc.CreateNode(XmlNodeType.Attribute, "", "Name", ""), XmlAttribute)
                xmlAtt.Value = Server.HtmlDecode(row.Cells(2).Text.Replace("&nbsp;", ""))
                xmlAtt = xmlAddress.Attributes.Append(xmlAtt)
                xmlAtt = DirectCast(xmldoc.CreateNode(XmlNodeType.Attribute, "", "Email", ""), XmlAttribute)
                xmlAtt.Value = Server.HtmlDecode(row.Cells(3).Text.Replace("&nbsp;", ""))
                xmlAtt = xmlAddress.Attributes.Append(xmlAtt)
                xmlAtt = DirectCast(xmldoc.CreateNode(XmlNodeType.Attribute, "", "FaxNr", ""), XmlAttribute)
                xmlAtt.Value = Server.HtmlDecode(row.Cells(4).Text.Replace("&nbsp;", ""))
                xmlAtt = xmlAddress.Attributes.Append(xmlAtt)
                xmlAtt = DirectCast(xmldoc.CreateNode(XmlNodeType.Attribute, "", "Company", ""), XmlAttribute)
                xmlAtt.Value = Server.HtmlDecode(row.Cells(5).Text.Replace("&nbsp;", ""))
                xmlAtt = xmlAddress.Attributes.Append(xmlAtt)
                xmlRoot.AppendChild(xmlAddress)
            End If
        Next

        ' The root is attached only after all rows are added. Saving then replaces the whole file,
        ' so an unchecked blank placeholder row is written as an Address with empty attributes.
        xmldoc.AppendChild(xmlRoot)
        xmldoc.Save(sysglobal.AddressbookListPath & "\LanmetorFaxAddressbook.xml")
        ' Reloading rebinds the grid from the saved file, so the deleted rows disappear.
        CreateAddresslist()

    End Sub

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)

    End Sub

End Class
