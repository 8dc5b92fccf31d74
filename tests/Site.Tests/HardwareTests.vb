''' <summary>Hardware.aspx: the device list, a device's views and the active-device view.</summary>
Public Class HardwareTests
    ''' <summary>
    ''' Emptying this file changes the device list the page shows, so the tests that empty it
    ''' restore it in Finally.
    ''' </summary>
    Private Shared ReadOnly DeviceFile As String = Path.Combine(Browser.RunDir, "devices.txt")

    <Fact>
    Public Sub DeviceList_ShowsEachDevice_GreenWhenActive_OrTheSingleDevice0Row()
        Dim web As New Browser
        web.Open("Hardware.aspx")
        Dim rows = web.Rows("gvDevices")
        ' Compares the first four cells of each row: name, number, state and description.
        Assert.Equal(New String() {"Device 0|2|Active|ISDN controller 1", "Device 1|1|Inactive|Analog modem 1"}, rows.Select(Function(r) String.Join("|", r.Take(4))).ToArray())
        ' The green ball has to appear before the red ball, in row order.
        Assert.Matches("src=""images/ball_greenS.gif""[\s\S]*src=""images/ball_glass_redS.gif""", web.Html)
        Assert.Matches("gvDevices_ctl02_CheckBox1[^>]*checked=""checked""", web.Html)
        ' The Info and channel buttons appear only in the first row, the active device.
        For Each button In {"Button2", "Button3"}
            Assert.Contains("gvDevices$ctl02$" & button, web.Html)
            Assert.DoesNotContain("gvDevices$ctl03$" & button, web.Html)
        Next

        Dim devices = File.ReadAllText(DeviceFile)
        File.WriteAllText(DeviceFile, "")
        Try
            web.Open("Hardware.aspx")
            ' With no devices, the list falls back to a single Device 0 row described as "Unknown
            ' Device...".
            Assert.Equal(New String() {"Device 0|2|Active|Unknown Device..."}, web.Rows("gvDevices").Select(Function(r) String.Join("|", r.Take(4))).ToArray())
        Finally
            File.WriteAllText(DeviceFile, devices)
        End Try
    End Sub

    <Fact>
    Public Sub DeviceButtons_OpenTheInfoAndChannelViews_AndButton1ClosesTheViews()
        Dim web As New Browser
        web.Open("Hardware.aspx")
        web.Post(New Dictionary(Of String, String) From {{web.FieldName("gvDevices$ctl02$Button2"), "Info"}})
        ' The text is compared exactly as the page renders it.
        Assert.Contains("T.30 modem for fax Grop 3 Supported:", web.Rows("gvinfo").Select(Function(r) r(0)))
        web.Post(New Dictionary(Of String, String) From {{web.FieldName("gvDevices$ctl02$Button3"), "Kanäle"}})
        Assert.Equal(New String() {"Sender|Kanal 0", "Receiver|Kanal 1"}, web.Rows("gvKanal").Select(Function(r) String.Join("|", r)).ToArray())
        ' Opening the channel view hides the info grid, so only one device view shows at a time.
        Assert.DoesNotContain("id=""ctl00_ContentPlaceHolder1_gvinfo""", web.Html)

        ' Menu item "2" opens the active-device view; Button1 closes it again.
        web.PostBack(web.FieldName("Menu1"), "2")
        web.Post(New Dictionary(Of String, String) From {{web.FieldName("Button1"), "Schließen"}})
        Assert.DoesNotContain("id=""ctl00_ContentPlaceHolder1_GVISDNAktiv""", web.Html)
        ' Closing the views leaves the device list itself with both devices.
        Assert.Equal(2, web.Rows("gvDevices").Count)
    End Sub

    <Fact>
    Public Sub ActiveDeviceView_ListsIsdnAndAnalogApart_AndCbAnalogSwitchesWhichIsEnabled()
        Dim web As New Browser
        web.Open("Hardware.aspx")
        ' Another user's first load, while the machine has no devices, leaves this user's lists alone.
        Dim devices = File.ReadAllText(DeviceFile)
        File.WriteAllText(DeviceFile, "")
        Try
            ' A second Browser has its own cookies and so its own session; its first load while
            ' the file is empty must not change the first session's lists.
            Call New Browser("faxuser", "faxuser").Open("Hardware.aspx")
        Finally
            File.WriteAllText(DeviceFile, devices)
        End Try
        web.PostBack(web.FieldName("Menu1"), "2")
        ' ISDN and analog devices are listed in separate grids, each row showing whether it is
        ' enabled.
        Assert.Equal(New String() {"True|ISDN controller 1"}, web.Rows("GVISDNAktiv").Select(Function(r) String.Join("|", r)).ToArray())
        Assert.Equal(New String() {"False|Analog modem 1"}, web.Rows("gvAnalogAktiv").Select(Function(r) String.Join("|", r)).ToArray())
        ' WebForms marks a disabled control with the class aspNetDisabled, so this is how the test
        ' sees which grid is switched off.
        Assert.Matches("<table class=""aspNetDisabled""[^>]*id=""[^""]*gvAnalogAktiv""", web.Html)
        Assert.DoesNotMatch("<table class=""aspNetDisabled""[^>]*id=""[^""]*GVISDNAktiv""", web.Html)

        Dim analog = web.FieldName("cbAnalog")
        ' Sending the box as checked makes the analog grid the enabled one and disables the ISDN
        ' grid.
        web.PostBack(analog, "", New Dictionary(Of String, String) From {{analog, "on"}})
        Assert.Matches("<table class=""aspNetDisabled""[^>]*id=""[^""]*GVISDNAktiv""", web.Html)
        Assert.DoesNotMatch("<table class=""aspNetDisabled""[^>]*id=""[^""]*gvAnalogAktiv""", web.Html)
    End Sub
End Class
