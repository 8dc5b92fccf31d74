''' <summary>
''' SettingsManagerClient against the fax server's configuration port (the stand-in the start runs)
''' at the current server.
''' </summary>
Public Class SettingsExchangeTests
    ''' <summary>
    ''' The port on which the test run serves the fax server's configuration.
    ''' </summary>
    Private Shared ReadOnly ConfigPort As Integer = CInt(Environment.GetEnvironmentVariable("CONFIG_PORT"))

    <Fact>
    Public Sub GetAndSet_OverHttpAndTcp_ReadAndWriteTheSettingsFile()
        ' Global_Settings.StoredData is shared state, and the client connects to the server and
        ' port set here.
        Global_Settings.StoredData.CurrentServer = "127.0.0.1"
        Global_Settings.StoredData.CurrentServerport = ConfigPort
        Dim client As New SettingsManagerClient
        ' A request is queued first; connect sends it, and getExactValue reads the named value
        ' from the reply.
        client.AddParameter("GET", "LogLevel")
        Assert.True(client.connect())
        Assert.Equal("1", client.getExactValue("LogLevel"))

        ' A SET sent through tcpConnect has to reach the settings file on disk, which is checked
        ' next.
        client.AddParameter("SET", "CompanyName", "Neue Firma")
        Assert.True(client.tcpConnect(), client.GetLastError())
        Assert.Equal("Neue Firma", client.getExactValue("CompanyName"))
        Dim settings As New Xml.XmlDocument
        settings.Load(Path.Combine(Browser.Install, "VisendoFaxServer.xml"))
        Assert.Equal("Neue Firma", settings.SelectSingleNode("//CompanyName").InnerText)
        ' Non-ASCII text has to come back unchanged through both connect and tcpConnect.
        client.AddParameter("SET", "CompanyName", "Müller Söhne")
        Assert.True(client.connect(), client.GetLastError())
        Assert.Equal("Müller Söhne", client.getExactValue("CompanyName"))
        Assert.True(client.tcpConnect(), client.GetLastError())
        Assert.Equal("Müller Söhne", client.getExactValue("CompanyName"))
        ' Another client's request leaves this one's reply alone.
        Dim other As New SettingsManagerClient
        other.AddParameter("GET", "LogLevel")
        Assert.True(other.connect())
        ' The reply is kept per client instance, so the other client's call leaves this client's
        ' value as it was.
        Assert.Equal("Müller Söhne", client.getExactValue("CompanyName"))
        ' Writes the earlier company name back for the tests that come after.
        client.AddParameter("SET", "CompanyName", "Example Company")
        Assert.True(client.connect())

        client.AddParameter("GET", "NoSuchSetting")
        Assert.True(client.connect())
        ' A setting the server does not know gives an empty string, not an exception.
        Assert.Equal("", client.getExactValue("NoSuchSetting"))
    End Sub

    <Fact>
    Public Sub WithNothingListening_ConnectFails_AndTcpConnectSaysWhy()
        Global_Settings.StoredData.CurrentServer = "127.0.0.1"
        ' Nothing listens on port 1, so connect returns False instead of throwing.
        Global_Settings.StoredData.CurrentServerport = 1
        Dim client As New SettingsManagerClient
        client.AddParameter("GET", "LogLevel")
        Assert.False(client.connect())
        Assert.False(client.tcpConnect())
        ' tcpConnect records the exception type in its last error.
        Assert.Contains("SocketException", client.GetLastError())
    End Sub

    <Fact>
    Public Sub TcpConnect_ReadsAReplyThatComesInParts()
        ' Port 0 lets the system pick a free port, which is read back below.
        Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        server.Start()
        Dim reply = Threading.Tasks.Task.Run(
            Sub()
                Using connection = server.AcceptTcpClient(), stream = connection.GetStream()
                    ' The request is read once and not checked; only the reply matters here.
                    stream.Read(New Byte(4095) {}, 0, 4096)
                    ' The reply is written in two parts, 200 ms apart, so tcpConnect has to keep
                    ' reading until the value arrives.
                    For Each part In {"HTTP/1.1 200 OK" & vbCrLf & vbCrLf & "<?xml version=""1.0""?><methodResponse><name>LogLevel</name>", "<value>3</value></methodResponse>"}
                        Dim bytes = Text.Encoding.UTF8.GetBytes(part)
                        stream.Write(bytes, 0, bytes.Length)
                        Threading.Thread.Sleep(200)
                    Next
                End Using
            End Sub)
        Global_Settings.StoredData.CurrentServer = "127.0.0.1"
        Global_Settings.StoredData.CurrentServerport = CType(server.LocalEndpoint, Net.IPEndPoint).Port
        Dim client As New SettingsManagerClient
        client.AddParameter("GET", "LogLevel")
        Assert.True(client.tcpConnect(), client.GetLastError())
        Assert.Equal("3", client.getExactValue("LogLevel"))
        ' Waiting lets any error in the server task surface before the listener stops.
        reply.Wait()
        server.Stop()
    End Sub
End Class
