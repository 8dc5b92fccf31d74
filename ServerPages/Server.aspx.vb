Imports System
Imports System.Runtime.InteropServices.Marshal
Imports System.Net.Sockets
Imports System.Threading
Imports BrireNia.Client.Service.VFXSL
Imports BrireNia.Client.Service.Configuration
Imports BrireNia.Configuration
Imports BrireNia.Client.Service
Imports Microsoft.VisualBasic
Imports BrireNia
Imports BrireNia.Client
Imports System.Security.Cryptography.RSACryptoServiceProvider
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.IO
Imports System.Xml
Imports System.ServiceProcess
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class Server
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Keeps a list of fax service host computers in an XML file under the installation path and
    ''' shows the service state of each one in the GVServers grid. Each entry is a Computers element
    ''' with name and port attributes under a VisendoFax root. Adding appends an entry, deleting
    ''' rewrites the file from the grid rows minus the clicked one, and both then rebuild the grid
    ''' through loadServerlist. Status comes from GetServiceStatus, which reads the page's single
    ''' ServiceController. Ticking a row's checkbox stores that server and port in
    ''' Global_Settings.StoredData, and the row's button starts or stops the service on that
    ''' machine.
    ''' </summary>
    Private Shared ds As DataSet = New DataSet()
    Private Shared table As DataTable = New DataTable()

    ''' <summary>
    ''' As a Shared initializer this path is computed once, when the class is first used, so later
    ''' changes to Installationpath are not seen by this page.
    ''' </summary>
    Private Shared _computersxml As String = Global_Settings.Installationpath & "/VisendoFaxServerComputers.xml"



    Protected Sub GVAdresses_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the XML file on every call, reading the live service status for each
    ''' entry. If the file does not exist, this call binds nothing.
    ''' </summary>
    Public Sub loadServerlist()

        Dim Serverxml As New System.Xml.XmlDocument


        If System.IO.File.Exists(_computersxml) Then
            Serverxml.Load(_computersxml)


            Dim _ds As New DataSet
            Dim _dt As New DataTable

            ' Column names come from localized resources, so every cell below is set by position:
            ' 0 active flag, 1 name, 2 port, 3 status image, 4 button text, 5 status value.
            Dim col As DataColumn
            col = New DataColumn
            col.ColumnName = GetLocalResourceObject("colAktiv")
            _dt.Columns.Add(col)

            col = New DataColumn
            col.ColumnName = GetLocalResourceObject("colServername")
            _dt.Columns.Add(col)

            col = New DataColumn
            col.ColumnName = GetLocalResourceObject("colPort")
            _dt.Columns.Add(col)

            col = New DataColumn
            col.ColumnName = GetLocalResourceObject("colStatus")
            _dt.Columns.Add(col)

            col = New DataColumn
            col.ColumnName = GetLocalResourceObject("colAktion")
            _dt.Columns.Add(col)

            'status
            col = New DataColumn
            col.ColumnName = GetLocalResourceObject("colStatusText")
            _dt.Columns.Add(col)

            Dim FirstCheckOK As Boolean = False
            Dim hasContent As Boolean = False

            For Each Servercomputer As XmlNode In Serverxml.SelectNodes("//Computers")

                If Servercomputer.LocalName = "Computers" Then

                    hasContent = True
                    Dim row As DataRow = _dt.NewRow()

                    ' When a current server is already stored, the matching entry is marked active
                    ' and its status is copied into StoredData. With none stored, the else branch
                    ' marks only the first entry active, using FirstCheckOK as a one-shot flag.
                    If Global_Settings.StoredData.CurrentServer <> String.Empty Then

                        Dim CurrentServerStatus As ServiceControllerStatus = GetServiceStatus(Servercomputer.Attributes(0).InnerText)
                        If Servercomputer.Attributes(0).InnerText = Global_Settings.StoredData.CurrentServer Then
                            row.Item(0) = "True"
                            FirstCheckOK = True
                            Global_Settings.StoredData.CurrentServerStatus = CurrentServerStatus
                        Else
                            row.Item(0) = "False"
                        End If

                        ' Running offers Stop. Stopped offers Start with a red image. Any pending
                        ' or paused state gets a yellow image and also offers Start.
                        If CurrentServerStatus = ServiceControllerStatus.Running Then
                            row.Item(3) = "ball_glass_greenS.gif"
                            row.Item(4) = "Stop"
                        ElseIf CurrentServerStatus = ServiceControllerStatus.Stopped Then
                            row.Item(3) = "ball_glass_redS.gif"
                            row.Item(4) = "Start"
                        Else
                            row.Item(3) = "ball_glass_yellowS.gif"
                            row.Item(4) = "Start"
                        End If
                        row.Item(5) = CurrentServerStatus
                    Else

                        If Not FirstCheckOK = True Then
                            row.Item(0) = "True"
                            FirstCheckOK = True
                        Else
                            row.Item(0) = "False"
                        End If

                        Dim CurrentServerStatus As ServiceControllerStatus = GetServiceStatus(Servercomputer.Attributes(0).InnerText)

                        If CurrentServerStatus = ServiceControllerStatus.Running Then
                            row.Item(3) = "ball_glass_greenS.gif"
                            row.Item(4) = "Stop"
                        ElseIf CurrentServerStatus = ServiceControllerStatus.Stopped Then
                            row.Item(3) = "ball_glass_redS.gif"
                            row.Item(4) = "Start"
                        Else
                            row.Item(3) = "ball_glass_yellowS.gif"
                            row.Item(4) = "Start"
                        End If

                        row.Item(5) = CurrentServerStatus
                    End If


                    ' Attributes are read by position, so this relies on name being written before
                    ' port, as both writers in this class do.
                    row.Item(1) = Servercomputer.Attributes(0).InnerText
                    row.Item(2) = Servercomputer.Attributes(1).InnerText

                    _dt.Rows.Add(row)
                End If

            Next

            ' An empty file still produces one inactive placeholder row with port "0000", so the
            ' grid is never bound empty.
            If Not hasContent Then
                Dim row As DataRow = _dt.NewRow()
                row.Item(0) = "False"
                row.Item(1) = "--" & GetLocalResourceObject("tblNoServer") & "--"
                row.Item(2) = "0000"
                _dt.Rows.Add(row)
            End If

            _ds.Tables.Add(_dt)

            GVServers.DataSource = _ds
            GVServers.DataBind()


        End If

    End Sub

    ''' <summary>
    ''' Overwrites the file with a bare root element. Callers only use it when the file is missing.
    ''' </summary>
    Public Sub create_computersxml()

        Dim xmldoc As New System.Xml.XmlDocument()

        xmldoc.LoadXml("<VisendoFax></VisendoFax>")

        xmldoc.Save(_computersxml)

    End Sub



    ''' <summary>
    ''' ServiceController with only a service name targets the local computer. It is replaced in
    ''' Page_Load and again in ChangeServiceStatus.
    ''' </summary>
    Protected _CurrentService As New ServiceController("Visendo Fax Service")


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each request disposes the field-initialized controller and starts from a fresh local
        ' one, so a machine chosen on an earlier request does not carry over.
        _CurrentService.Dispose()
        _CurrentService = New ServiceController("Visendo Fax Service")

        If Not Page.IsPostBack Then
            loadServerlist()
            MultiView1.ActiveViewIndex = 1
        End If


    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' ActiveViewIndex -1 hides every view of the MultiView.
        MultiView1.ActiveViewIndex = -1
    End Sub

    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The validator checks are repeated here in code. The file is created on demand before it
        ' is loaded below.
        If RegularExpressionValidator1.IsValid = True AndAlso RequiredFieldValidator1.IsValid = True AndAlso RequiredFieldValidator2.IsValid = True Then
            If Not System.IO.File.Exists(_computersxml) Then
                create_computersxml()
            End If

            ' A port outside 0 to 16000, or a non-numeric port, makes the click do nothing, with
            ' no message.
            If IsNumeric(txtport.Text) AndAlso CInt(txtport.Text) >= 0 AndAlso CInt(txtport.Text) <= 16000 Then

                Dim XmlDoc As XmlDocument
                XmlDoc = New XmlDocument
                XmlDoc.Load(_computersxml)

                Dim XmlNode As XmlNode
                ' Appended under DocumentElement, so the file must already have a root, which
                ' create_computersxml guarantees.
                XmlNode = XmlDoc.CreateNode(XmlNodeType.Element, "", "Computers", "")


                Dim attribute As XmlAttribute
                attribute = XmlDoc.CreateAttribute("name")
                attribute.Value = txtIP.Text
                XmlNode.Attributes.Append(attribute)

                attribute = XmlDoc.CreateAttribute("port")
                attribute.Value = txtport.Text
                XmlNode.Attributes.Append(attribute)

                XmlDoc.DocumentElement.AppendChild(XmlNode)
                XmlDoc.Save(_computersxml)

                loadServerlist()

                MultiView1.ActiveViewIndex = 1
            End If
        End If


    End Sub


    ''' <summary>
    ''' Menu value "0" shows view 0 as is. Value "1" reloads the list first so the statuses are
    ''' current.
    ''' </summary>
    Protected Sub Menu1_MenuItemClick(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.MenuEventArgs) Handles Menu1.MenuItemClick

        Dim index As String = e.Item.Value
        If index = "0" Then

            MultiView1.ActiveViewIndex = 0

        ElseIf index = "1" Then

            loadServerlist()
            MultiView1.ActiveViewIndex = 1

        End If

    End Sub


    Protected Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim senderCheckBox As CheckBox = sender
        For Each Zeile As GridViewRow In GVServers.Rows

            ' Rows are matched by the checkbox's UniqueID. The clicked row becomes the current
            ' server, and every other row is unticked, so at most one stays checked.
            If Zeile.FindControl("CheckBox1").UniqueID = senderCheckBox.UniqueID Then
                Global_Settings.StoredData.CurrentServer = Zeile.Cells(1).Text
                ' The port comes from the displayed cell text. For example, the placeholder's
                ' "0000" becomes 0.
                Global_Settings.StoredData.CurrentServerport = CInt(Zeile.Cells(2).Text)
            Else

                Dim Deactivationcheck As CheckBox = CType(Zeile.Cells(0).FindControl("Checkbox1"), CheckBox)
                Deactivationcheck.Checked = False

            End If
        Next

        ' The master page's tree is rebound, then its first child node gets " - servername"
        ' appended to show the selection.
        Dim Tree As TreeView = Master.FindControl("TreeView2")
        Tree.DataBind()
        Dim knoten As TreeNode = Tree.Nodes(0).ChildNodes(0)
        knoten.Text = knoten.Text & " - " & Global_Settings.StoredData.CurrentServer

    End Sub

    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)


        Dim Button As ImageButton = sender

        Dim xmlDoc As XmlDocument
        Dim rootNode As XmlNode
        Dim computerNode As XmlNode
        Dim attribute As XmlAttribute

        xmlDoc = New XmlDocument
        rootNode = xmlDoc.CreateNode(XmlNodeType.Element, "", "VisendoFax", "")

        ' The file is rebuilt from the grid's displayed rows, not from the file itself. Any entry
        ' not shown in the grid is dropped when the file is saved.
        For Each Zeile As GridViewRow In GVServers.Rows

            If Zeile.FindControl("ImageButton1").UniqueID <> Button.UniqueID Then

                computerNode = xmlDoc.CreateNode(XmlNodeType.Element, "", "Computers", "")

                attribute = xmlDoc.CreateNode(XmlNodeType.Attribute, "", "name", "")
                attribute.Value = Zeile.Cells(1).Text
                attribute = computerNode.Attributes.Append(attribute)

                attribute = xmlDoc.CreateNode(XmlNodeType.Attribute, "", "port", "")
                attribute.Value = Zeile.Cells(2).Text
                attribute = computerNode.Attributes.Append(attribute)

                rootNode.AppendChild(computerNode)

            End If

        Next

        xmlDoc.AppendChild(rootNode)
        xmlDoc.Save(_computersxml)
        loadServerlist()

    End Sub


    ''' <summary>
    ''' Toggles the fax service on the machine of the row whose button was clicked. Running is
    ''' stopped, Stopped is started, and pending or paused states are left alone.
    ''' </summary>
    Protected Sub ChangeServiceStatus(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Startbutton As Button = sender

        For Each Zeile As GridViewRow In GVServers.Rows

            If Zeile.FindControl("Button1").UniqueID = Startbutton.UniqueID Then

                _CurrentService.MachineName = Zeile.Cells(1).Text
                _CurrentService.Dispose()
                ' After this, _CurrentService targets the row's machine for the rest of the
                ' request, including the status reads in the loadServerlist calls below.
                _CurrentService = New ServiceController("Visendo Fax Service", Zeile.Cells(1).Text)

                Try

                    Dim MyStartbutton As Button = Zeile.FindControl("Button1")

                    Select Case _CurrentService.Status
                        Case ServiceControllerStatus.ContinuePending

                        Case ServiceControllerStatus.Paused

                        Case ServiceControllerStatus.PausePending

                        Case ServiceControllerStatus.Running
                            _CurrentService.Stop()
                            MyStartbutton.Text = "Start"

                        Case ServiceControllerStatus.StartPending

                        Case ServiceControllerStatus.Stopped
                            _CurrentService.Start()
                            ' Start returns before the service is up. The one-second pause gives
                            ' it time before the button text changes.
                            System.Threading.Thread.Sleep(1000)
                            MyStartbutton.Text = "Stop"

                    End Select

                Catch ex As Exception
                    ' Failures such as an unreachable machine or missing rights are shown in
                    ' lblerror instead of ending the request.
                    lblerror.Text = ex.Message
                    lblerror.Visible = True
                End Try
                Exit For
            End If
        Next

        ' The list is reloaded twice, with pauses, so a service still in a pending state has a
        ' chance to show its settled status. A start therefore waits about 3.5 seconds in total.
        Threading.Thread.Sleep(1000)
        loadServerlist()
        Threading.Thread.Sleep(1500)
        loadServerlist()

    End Sub

    ''' <summary>
    ''' Refreshes and returns the status of whatever machine _CurrentService targets at the moment.
    ''' That is the local computer unless ChangeServiceStatus has switched it during this request.
    ''' </summary>
    Private Function GetServiceStatus(ByVal MachineName As String) As ServiceControllerStatus
        _CurrentService.Refresh()
        Return _CurrentService.Status
    End Function


End Class
