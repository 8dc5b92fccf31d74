' Shows the telephony hardware that CHardwareInfo finds and lets the user switch between detail
' views of it. On the first request, Page_Load reads the device list and copies each entry into
' Global_Settings.StoredData.Devices and into CurrentDeviceCollection. It then keeps the
' collection in the session and binds the device grid through CreateDeviceList, while later
' postbacks only restore the collection. Menu clicks and the row buttons set MultiView1's active
' view and then call changeview, which rebuilds the grid for that view, so the view index and the
' changeview case must agree. One checkbox handler toggles which activation list can be edited.
Imports BrireNia

Partial Class Hardware
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Each first load fills it and keeps it in the user's session, and postbacks read what that
    ''' user's first load left.
    ''' </summary>
    Private CurrentDeviceCollection As DeviceinfoCollection = New DeviceinfoCollection


    Private Sub LoadSettings()

    End Sub

    Private Sub SaveSettings()

    End Sub


    ''' <summary>
    ''' Both branches run before any event handler, which matters because changeview and
    ''' CreateDeviceList read CurrentDeviceCollection, and a new page instance starts with that
    ''' collection empty on every request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then

            Dim cHWInfo As New CHardwareInfo

            CurrentDeviceCollection.Clear()

            ' The array is typed as ValueType, and the For Each casts each element to DeviceInfo,
            ' so an element of another type throws InvalidCastException and stops the load.
            Dim devices As System.ValueType() = cHWInfo.GetDeviceList("test")
            For Each device As DeviceInfo In devices

                ' Each device is mirrored into a TelleVan.cDevices record: Channels gets the
                ' channel count, while cChannels gets DeviceNumber.
                Dim dc As New TelleVan.cDevices
                dc.Channels = device.Channels
                dc.Description = device.Description
                dc.cChannels = device.DeviceNumber
                dc.IsSelected = device.bIsSelected
                dc.Status = device.State

                ' The shared Devices list is only appended to here and never cleared, so every
                ' first load of this page adds its devices to it again.
                Global_Settings.StoredData.Devices.Add(dc)

                CurrentDeviceCollection.Add(device)

            Next
            ' Storing the collection object lets later postbacks reach what this load found;
            ' without it they would see an empty collection and show no devices.
            Session("CurrentDeviceCollection") = CurrentDeviceCollection


            ' Menu1_MenuItemClick turns the value "2" into the view index, so this item opens the
            ' ISDN and analog activation lists.
            Menu1.Items.Add(New MenuItem("Neu laden", "2", "", ""))

            Call CreateDeviceList()

        Else
            ' If the session entry is missing, for example after the session expired, If falls
            ' back to the new empty collection instead of Nothing, so loops over it simply run
            ' zero times.
            CurrentDeviceCollection = If(Session("CurrentDeviceCollection"), CurrentDeviceCollection)
        End If

    End Sub



    ''' <summary>
    ''' index selects the view whose grid is rebuilt: 0 is the fixed capability table, 1 the fixed
    ''' channel table and 2 the activation lists. Any other value changes nothing.
    ''' </summary>
    Public Sub changeview(ByVal index As SByte, Optional ByVal DeviceNr As SByte = -1)

        Select Case (index)
            ' Splits the devices by nType: 0 goes to the ISDN list, 1 goes to the analog list, and
            ' a device with any other nType appears in neither.
            Case 2

                Dim ds4 As New DataSet

                Dim table4 As New DataTable
                Dim dc As DataColumn

                dc = New DataColumn
                dc.ColumnName = "Aktiv"
                table4.Columns.Add(dc)

                dc = New DataColumn
                dc.ColumnName = "Geräte"
                table4.Columns.Add(dc)

                Dim Row4 As DataRow

                For Each device2 As DeviceInfo In CurrentDeviceCollection

                    If device2.nType = 0 Then

                        Row4 = table4.NewRow
                        ' bIsSelected fills the Aktiv column and Description fills the Geräte
                        ' column, the same two-column layout the analog table uses below.
                        Row4(0) = device2.bIsSelected
                        Row4(1) = device2.Description

                        table4.Rows.Add(Row4)

                    End If


                Next


                ds4.Tables.Add(table4)

                GVISDNAktiv.DataSource = ds4

                GVISDNAktiv.DataBind()


                'Analog

                table4 = New DataTable

                table4.Rows.Clear()

                ' A new DataSet is needed because adding the analog table to ds4 would make it the
                ' second table, and a GridView bound to a DataSet without a DataMember shows only
                ' the first table, which would be the ISDN rows again.
                ds4 = New DataSet

                dc = New DataColumn
                dc.ColumnName = "Aktiv"
                table4.Columns.Add(dc)

                dc = New DataColumn
                dc.ColumnName = "Geräte"
                table4.Columns.Add(dc)


                For Each device4 As DeviceInfo In CurrentDeviceCollection


                    If device4.nType = 1 Then

                        Row4 = table4.NewRow
                        Row4(0) = device4.bIsSelected
                        Row4(1) = device4.Description

                        table4.Rows.Add(Row4)

                    End If
                Next

                ds4.Tables.Add(table4)

                gvAnalogAktiv.DataSource = ds4
                gvAnalogAktiv.DataBind()
                ' The analog list starts disabled and the ISDN list enabled after each rebind.
                ' CheckBox2_CheckedChanged swaps which of the two lists can be edited.
                gvAnalogAktiv.Enabled = False
                GVISDNAktiv.Enabled = True

                ' gvDevices is set visible in each of the three cases.
                gvDevices.Visible = True


            ' The capability rows are constants that depend on no device, and the rows with an
            ' empty status act as section headings.
            Case 0

                Dim ds2 As New DataSet

                'General
                Dim table2 As New DataTable
                Dim dc As DataColumn

                dc = New DataColumn
                dc.ColumnName = "Info"
                table2.Columns.Add(dc)

                dc = New DataColumn
                dc.ColumnName = "Status"
                table2.Columns.Add(dc)

                Dim Row As DataRow
                Row = table2.NewRow
                Row.Item(0) = "B Channels Supported: "
                Row.Item(1) = "X"
                table2.Rows.Add(Row)


                Row = table2.NewRow
                Row.Item(0) = "Global Options:"
                Row.Item(1) = ""
                table2.Rows.Add(Row)


                Row = table2.NewRow
                Row.Item(0) = "Internal Controller Supported: "
                Row.Item(1) = "Yes"
                table2.Rows.Add(Row)

                Row = table2.NewRow
                Row.Item(0) = "External Device Supported: "
                Row.Item(1) = "No"
                table2.Rows.Add(Row)

                Row = table2.NewRow
                Row.Item(0) = "Handset Supported: "
                Row.Item(1) = "No"
                table2.Rows.Add(Row)

                Row = table2.NewRow
                Row.Item(0) = "DTMF Supported: "
                Row.Item(1) = "Yes"
                table2.Rows.Add(Row)

                Row = table2.NewRow
                Row.Item(0) = "B1 Protocol Options:"
                Row.Item(1) = ""
                table2.Rows.Add(Row)


                Row = table2.NewRow
                Row.Item(0) = "64 kBit/s with HDLC framing Supported: "
                Row.Item(1) = "Yes"
                table2.Rows.Add(Row)


                Row = table2.NewRow
                Row.Item(0) = "T.30 modem for fax Grop 3 Supported: "
                Row.Item(1) = "Yes"
                table2.Rows.Add(Row)


                Row = table2.NewRow
                Row.Item(0) = "64 kBit/s inverted with HDLC framing Supported: "
                Row.Item(1) = "Yes"
                table2.Rows.Add(Row)

                Row = table2.NewRow
                Row.Item(0) = "64 kBit/s bit transparent operation with byte framing from network Supported: "
                Row.Item(1) = "Yes"
                table2.Rows.Add(Row)


                Row = table2.NewRow
                Row.Item(0) = "V.110 syncronous op. with HDLC Supported: "
                Row.Item(1) = "No"
                table2.Rows.Add(Row)

                Row = table2.NewRow
                Row.Item(0) = "56 kBit/s bit transparent operation with byte faming from network Supported: "
                Row.Item(1) = "Yes"
                table2.Rows.Add(Row)


                ds2.Tables.Add(table2)

                gvinfo.DataSource = ds2
                gvinfo.DataBind()


                'Show Global Options

                gvinfo.Visible = True
                gvDevices.Visible = True
            ' Lists one sender row and one receiver row with fixed channel labels, whatever
            ' devices were found.
            Case 1

                'Show Channel
                Dim ds3 As New DataSet

                Dim table3 As New DataTable
                Dim dc As DataColumn


                dc = New DataColumn
                dc.ColumnName = "Typ"
                table3.Columns.Add(dc)

                dc = New DataColumn
                dc.ColumnName = "Kanal"
                table3.Columns.Add(dc)


                Dim Row3 As DataRow


                Row3 = table3.NewRow
                Row3.Item(0) = "Sender"
                Row3.Item(1) = "Kanal 0"
                table3.Rows.Add(Row3)

                Row3 = table3.NewRow
                Row3.Item(0) = "Receiver"
                Row3.Item(1) = "Kanal 1"
                table3.Rows.Add(Row3)

                ds3.Tables.Add(table3)

                gvKanal.DataSource = ds3

                gvKanal.DataBind()

                gvDevices.Visible = True
                gvKanal.Visible = True

        End Select

    End Sub


    ''' <summary>
    ''' Builds one row per device with nine string columns: number, channels, state, description,
    ''' image file, a checked flag, the device number twice in bt1 and bt2, and a visibility flag.
    ''' </summary>
    Public Sub CreateDeviceList()
        Dim ds4 As New DataSet

        Dim table4 As New DataTable
        Dim dc As DataColumn

        dc = New DataColumn
        dc.ColumnName = "Device"
        table4.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "Kanal"
        table4.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "Status"
        table4.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "Beschreibung"
        table4.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "Image"
        table4.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "checked"
        table4.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "bt1"
        table4.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "bt2"
        table4.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "visible"
        table4.Columns.Add(dc)

        Dim Row4 As DataRow

        For Each device As DeviceInfo In CurrentDeviceCollection


            Row4 = table4.NewRow
            ' For a device with DeviceNumber 3 this gives "Device 3" here, and "3" in both bt1 and
            ' bt2.
            Row4(0) = "Device " + device.DeviceNumber.ToString
            Row4(1) = device.Channels
            Row4(2) = device.State
            Row4(3) = device.Description

            ' Only the exact, case-sensitive State "Active" gets the green image and checked
            ' "true"; any other state, including "active", gets the red image and "false".
            If device.State = "Active" Then
                Row4(4) = "ball_greenS.gif"
            Else
                Row4(4) = "ball_glass_redS.gif"
            End If

            If device.State = "Active" Then
                Row4(5) = "true"
            Else
                Row4(5) = "false"
            End If
            Row4(6) = device.DeviceNumber.ToString
            Row4(7) = device.DeviceNumber.ToString
            ' Row4(8) is set after Rows.Add, and the value still reaches the table because the
            ' added row and Row4 are the same object.
            table4.Rows.Add(Row4)

            ' nType 1, which changeview treats as analog, gives visible "false", and every other
            ' type gives "true".
            If device.nType = 1 Then
                Row4(8) = "false"
            Else
                Row4(8) = "true"
            End If

        Next

        ' With no devices, a placeholder row with a blue image and both flags "false" is shown
        ' instead of an empty grid.
        If CurrentDeviceCollection.Count = 0 Then
            Row4 = table4.NewRow
            Row4(0) = "Device 0"
            Row4(1) = "2"
            Row4(2) = "Active"
            Row4(3) = "Unknown Device..."
            Row4(4) = "ball_glass_blueS.gif"
            Row4(5) = "false"
            Row4(6) = "0"
            Row4(7) = "0"
            Row4(8) = "false"
            table4.Rows.Add(Row4)
        End If

        ' The table is bound directly, unlike changeview, which binds DataSets.
        gvDevices.DataSource = table4
        gvDevices.DataBind()
    End Sub




    Protected Sub DropDownList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


    ''' <summary>
    ''' Makes exactly one activation list editable: the analog list when cbAnalog is checked,
    ''' otherwise the ISDN list, which matches the state changeview leaves after a rebind.
    ''' </summary>
    Protected Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If cbAnalog.Checked Then
            GVISDNAktiv.Enabled = False
            gvAnalogAktiv.Enabled = True
        Else
            GVISDNAktiv.Enabled = True
            gvAnalogAktiv.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' An index of -1 leaves MultiView1 with no active view, so every detail view is hidden.
    ''' </summary>
    Protected Sub Button1_Click1(ByVal sender As Object, ByVal e As EventArgs)
        MultiView1.ActiveViewIndex = -1

    End Sub


    ''' <summary>
    ''' Finds the grid row whose first cell has the same UniqueID as the sender, comparing through a
    ''' late-bound call on the Object parameter, and takes the CheckBox1 control from that cell.
    ''' </summary>
    Protected Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        Dim r As GridViewRow
        Dim cb As CheckBox


        For Each r In gvDevices.Rows
            If r.Cells(0).UniqueID = (sender.uniqueId).ToString Then : cb = r.Cells(0).FindControl("CheckBox1") : End If

        Next

    End Sub

    ''' <summary>
    ''' SelectedValue must be a number that is a valid view index; CInt throws on a value that is
    ''' not numeric.
    ''' </summary>
    Protected Sub Menu1_MenuItemClick(ByVal sender As Object, ByVal e As MenuEventArgs)
        MultiView1.ActiveViewIndex = CInt(Me.Menu1.SelectedValue)
        changeview(CSByte(MultiView1.ActiveViewIndex))
    End Sub

    Protected Sub gvDevices_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' CommandArgument is converted with CSByte, so a device number above 127 or a non-numeric
    ''' argument throws before changeview runs.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn As Button = DirectCast(sender, Button)

        MultiView1.ActiveViewIndex = 0
        changeview(CSByte(MultiView1.ActiveViewIndex), CSByte(btn.CommandArgument))
    End Sub

    ''' <summary>
    ''' Works like Button2_Click but opens view 1, the channel table.
    ''' </summary>
    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn As Button = DirectCast(sender, Button)

        MultiView1.ActiveViewIndex = 1
        changeview(CSByte(MultiView1.ActiveViewIndex), CSByte(btn.CommandArgument))

    End Sub
End Class
