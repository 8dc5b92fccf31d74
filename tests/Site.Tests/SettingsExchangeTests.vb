''' <summary>
''' SettingsManagerClient against the fax server's configuration port (the stand-in the start runs)
''' at the current server.
''' </summary>
Public Class SettingsExchangeTests
    Private Shared ReadOnly ConfigPort As Integer = CInt(Environment.GetEnvironmentVariable("CONFIG_PORT"))

    <Fact>
    Public Sub GetAndSet_OverHttpAndTcp_ReadAndWriteTheSettingsFile()
        Global_Settings.StoredData.CurrentServer = "127.0.0.1"
        Global_Settings.StoredData.CurrentServerport = ConfigPort
        Dim client As New SettingsManagerClient
        client.AddParameter("GET", "LogLevel")
        Assert.True(client.connect())
        Assert.Equal("1", client.getExactValue("LogLevel"))

        client.AddParameter("SET", "CompanyName", "Neue Firma")
        Assert.True(client.tcpConnect(), client.GetLastError())
        Assert.Equal("Neue Firma", client.getExactValue("CompanyName"))
        Dim settings As New Xml.XmlDocument
        settings.Load(Path.Combine(Browser.Install, "VisendoFaxServer.xml"))
        Assert.Equal("Neue Firma", settings.SelectSingleNode("//CompanyName").InnerText)
        client.AddParameter("SET", "CompanyName", "Example Company")
        Assert.True(client.connect())

        client.AddParameter("GET", "NoSuchSetting")
        Assert.True(client.connect())
        Assert.Equal("", client.getExactValue("NoSuchSetting"))
    End Sub

    <Fact>
    Public Sub WithNothingListening_ConnectFails_AndTcpConnectSaysWhy()
        Global_Settings.StoredData.CurrentServer = "127.0.0.1"
        Global_Settings.StoredData.CurrentServerport = 1
        Dim client As New SettingsManagerClient
        client.AddParameter("GET", "LogLevel")
        Assert.False(client.connect())
        Assert.False(client.tcpConnect())
        Assert.Contains("SocketException", client.GetLastError())
    End Sub
End Class
