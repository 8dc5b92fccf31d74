Imports TelleVan

''' <summary>The settings classes, loaded from the stand-in installation's files.</summary>
Public Class SettingsTests
    Implements IClassFixture(Of Install)
    ''' <summary>
    ''' One copy per class. Most tests here change only the XmlDocument they loaded; the last one
    ''' writes a file into the folder.
    ''' </summary>
    Private ReadOnly install As Install

    Public Sub New(install As Install)
        Me.install = install
    End Sub

    <Fact>
    Public Sub cSettingsGlobal_LoadsTheWholeFile_AndEachSection()
        Dim whole As New cSettingsGlobal
        ' Without a section name, every section is loaded.
        whole.loadsettings(install.Settings())
        Assert.Equal(install.Folder, whole.AddressbookListPath)
        Assert.Equal(1, whole.LogLevel)
        Assert.Equal("SQL_SERVER", whole.DatabaseType)
        Assert.Equal("127.0.0.1,14330", whole.SQLServerName)
        Assert.True(whole.UseAllDevices)
        Assert.Equal(CShort(1), whole.ISDNProtocol)

        Dim sections As New cSettingsGlobal
        ' With a section name, only that section's fields are filled. DatabaseType stays Nothing
        ' until the Database section is loaded.
        sections.loadsettings(install.Settings(), "Global")
        Assert.Equal(8701, sections.ConfigPort)
        Assert.Null(sections.DatabaseType)
        sections.loadsettings(install.Settings(), "Logging")
        Assert.True(sections.LogLevel_1)
        sections.loadsettings(install.Settings(), "Database")
        Assert.Equal("FaxLog", sections.Database)
        sections.loadsettings(install.Settings(), "Devices")
        Assert.Equal("CAPI", sections.ControllersType)
        ' After an unknown section name, ServerBalanceValue must equal the value the full load
        ' gave.
        sections.loadsettings(install.Settings(), "Unknown")
        Assert.Equal(whole.ServerBalanceValue, sections.ServerBalanceValue)
    End Sub

    <Fact>
    Public Sub cSettingsGlobal_MissingRequiredElement_Throws_AndKeepsWhatWasLoadedBefore()
        Dim doc = install.Settings()
        ' CompanyName is required, so removing it makes loadsettings throw partway through.
        Dim node = doc.SelectSingleNode("//CompanyName")
        node.ParentNode.RemoveChild(node)
        Dim settings As New cSettingsGlobal
        Assert.Throws(Of NullReferenceException)(Sub() settings.loadsettings(doc))
        ' Fields read before the failing element keep their values, like AdminMail. Those after it
        ' stay Nothing, like AddressbookListPath. So the order of reads decides what survives.
        Assert.Equal("admin@faxserver.example", settings.AdminMail)
        Assert.Null(settings.AddressbookListPath)
    End Sub

    <Fact>
    Public Sub SenderAndReceiver_Load_AndTheirOptionalElementsKeepTheirValue()
        Dim doc = install.Settings()
        Dim sender As New cSettingsSender
        sender.loadSettings(doc)
        Assert.Equal("127.0.0.1", sender.SMTPName)
        Assert.Equal(2525, sender.SMTPPort)
        Assert.Equal("49", sender.CountryCode)

        Dim receiver As New cSettingsReceiver
        receiver.loadsettings(doc)
        Assert.Equal("Sales", receiver.MSNAllAccount)
        Assert.Equal(CShort(200), receiver.ImageDPI)

        ' UseSSL and MSNAllAccount are optional, and when absent the object keeps its prior value.
        ' That is why UseSSL is set to True beforehand and MSNAllAccount is still Sales from the
        ' first load.
        For Each name In {"UseSSL", "MSNAllAccount"}
            Dim node = doc.SelectSingleNode("//" & name)
            node.ParentNode.RemoveChild(node)
        Next
        sender.UseSSL = True
        sender.loadSettings(doc)
        Assert.True(sender.UseSSL)
        receiver.loadsettings(doc)
        Assert.Equal("Sales", receiver.MSNAllAccount)

        ' SMTPName is required, so without it loadSettings throws.
        Dim required = doc.SelectSingleNode("//SMTPName")
        required.ParentNode.RemoveChild(required)
        Assert.Throws(Of NullReferenceException)(Sub() sender.loadSettings(doc))
    End Sub

    <Fact>
    Public Sub SenderReceiverAndDeviceData_Load()
        Dim doc = install.Settings()
        ' Known values, so the outside-line digit parses to 9 and the prefix comes back as "+".
        doc.SelectSingleNode("//OutsideCallNr").InnerText = "9"
        doc.SelectSingleNode("//AppendChar").InnerText = "+"
        Dim sender As New cSenderSettings
        sender.loadData(doc)
        Assert.Equal(49, sender.Countrycode)
        ' Comparing arrays lets one failure show all three values.
        Assert.Equal(New Object() {9, 123456, "+"}, New Object() {sender.Amtsholung, sender.Sendernumber, sender.ReceiverNumber_Präfix})
        Assert.Equal(CByte(1), sender.Uebermittlungstyp)
        Dim receiver As New cReceiverSettings
        receiver.loadData(doc)
        Assert.False(receiver.DisableReceiving)
        Assert.Equal("received@faxserver.example", receiver.email)
        Dim device As New cDevices
        device.loadData(doc)
        Assert.Equal(New Object() {True, 2, "Active", "ISDN controller"}, New Object() {device.IsSelected, device.Channels, device.Status, device.Description})
    End Sub

    <Fact>
    Public Sub cAccounts_LoadsAnAccount_WithItsMsnEntriesAndRouting()
        Dim accounts = install.Load("VisendoFaxAccounts.xml")
        ' A Services element with four attributes under Sales gives that account exactly one
        ' service.
        Dim service = accounts.CreateElement("Services")
        For Each attribute In {"Type=2", "Active=True", "Name=Mail2Fax", "Description=Mail"}
            ' Each text is split at "=" into the attribute's name and value.
            service.SetAttribute(attribute.Split("="c)(0), attribute.Split("="c)(1))
        Next
        accounts.SelectSingleNode("//Sales").AppendChild(service)
        Dim account As New cAccounts
        account.loadsettings(accounts, "Sales")
        Assert.Equal("Mail2Fax", Assert.Single(account.Services).Name)
        Dim support As New cAccounts
        support.loadsettings(accounts, "Support")
        ' Support has no Services element and gets an empty list, not Nothing.
        Assert.Empty(support.Services)
        Assert.Equal("0", account.DeviceIndex)
        Assert.Equal(4711, account.senderNr)
        Dim msn = Assert.Single(account.MSN)
        Assert.Equal(New Object() {"Administrator", 4711, True, "Sales"}, New Object() {msn.Username, msn.PrivateMSN, msn.UseHeadline, msn.Headline})
        Dim route = Assert.Single(msn.Routing)
        Assert.Equal(New Object() {"sales@faxserver.example", CByte(1), CByte(0), True}, New Object() {route.Data, route.Type, route.Direction, route.Active})

        ' DeviceIndex is set before loading an account that does not exist. loadsettings then
        ' takes the name and leaves DeviceIndex as it was.
        Dim missing As New cAccounts
        missing.DeviceIndex = "7"
        missing.loadsettings(install.Load("VisendoFaxAccounts.xml"), "Nobody")
        Assert.Equal("Nobody", missing.Name)
        Assert.Equal("7", missing.DeviceIndex)
    End Sub

    <Fact>
    Public Sub GlobalSettings_ListsAccounts_AndTakesTheFirstServer()
        ' Both paths point at the copy, whose accounts file lists Sales and Support.
        Global_Settings._app_path = install.Folder
        Global_Settings.Installationpath = install.Folder
        Global_Settings._getAccountsListForTreeView()
        Assert.Equal(New String() {"Sales", "Support"}, Global_Settings.StoredData.Accounts.ConvertAll(Function(a) a.Name).ToArray())
        ' Each account must have exactly one MSN entry, and its user name is taken from it.
        Assert.Equal(New String() {"Administrator", "faxuser"}, Global_Settings.StoredData.Accounts.ConvertAll(Function(a) Assert.Single(a.MSN).Username).ToArray())

        ' With two servers listed, only the first becomes the current one, together with its port.
        File.WriteAllText(Path.Combine(install.Folder, "VisendoFaxServerComputers.xml"),
            "<VisendoFax><Computers name=""first"" port=""1001"" /><Computers name=""second"" port=""1002"" /></VisendoFax>")
        Global_Settings._GetActiveServer()
        Assert.Equal("first", Global_Settings.StoredData.CurrentServer)
        Assert.Equal(1001, Global_Settings.StoredData.CurrentServerport)
    End Sub
End Class
