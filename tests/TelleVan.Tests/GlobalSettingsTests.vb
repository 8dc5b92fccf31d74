Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.Win32

''' <summary>
''' Global_Settings' encodings, the installation found through the service key, the licence state,
''' Config's database settings and the log archive. The registry is Mono's, in the folder that
''' MONO_REGISTRY_PATH names for this run.
''' </summary>
<Collection("registry")>
Public Class GlobalSettingsTests
    Implements IClassFixture(Of Install)
    ''' <summary>
    ''' getApplicationPath reads ImagePath from this key under LocalMachine.
    ''' </summary>
    Private Const ServiceKey As String = "SYSTEM\CurrentControlSet\Services\VisendoFaxService"
    Private ReadOnly install As Install

    Public Sub New(install As Install)
        Me.install = install
    End Sub

    <Fact>
    Public Sub Encodings_RoundTrip()
        Assert.Equal("Grüße;1", Global_Settings.DecodeBase64(Global_Settings.EncodeBase64("Grüße;1")))
        Assert.Equal("hgf", Global_Settings.EncodeRegistryValue("abc"))
        Assert.Equal("2026-12-31", Global_Settings.DecodeRegistryValue(Global_Settings.EncodeRegistryValue("2026-12-31")))
        Assert.Throws(Of FormatException)(Function() Global_Settings.DecodeBase64("not base64!"))
    End Sub

    <Fact>
    Public Sub GetApplicationPath_FollowsTheQuotedImagePath_AndKeepsThePathWithoutTheSettingsFile()
        ' A folder without the settings file, used as the second ImagePath.
        Dim empty = Directory.CreateDirectory(Path.Combine(install.Folder, "empty")).FullName
        Try
            Using key = Registry.LocalMachine.CreateSubKey(ServiceKey)
                ' ImagePath as a service records it: quoted and with backslashes. The expected
                ' result has no quotes and no executable name.
                key.SetValue("ImagePath", """" & install.Folder.Replace("/", "\") & "\VisendoFaxService.exe""")
            End Using
            ' Clears the cached path, so getApplicationPath reads the registry again.
            Global_Settings._app_path = Nothing
            Assert.Equal(install.Folder.Replace("/", "\"), Global_Settings.getApplicationPath())

            Using key = Registry.LocalMachine.CreateSubKey(ServiceKey)
                ' The cache is not cleared this time. The key now names the folder without the
                ' settings file, and the installation folder must still come back.
                key.SetValue("ImagePath", empty & "/VisendoFaxService.exe")
            End Using
            Assert.Equal(install.Folder.Replace("/", "\"), Global_Settings.getApplicationPath())
        Finally
            ' False lets the delete pass when the key is already gone.
            Registry.LocalMachine.DeleteSubKeyTree(ServiceKey, False)
        End Try
    End Sub

    <Fact>
    Public Sub GetLicenseInfo_WithoutLicenceData_IsNotRegistered_AndReadsATrialsDates()
        ' Runs before any licence key exists in this registry.
        Dim none = Global_Settings.getLicenseInfo()
        Assert.False(none.Registered)
        Assert.Null(none.Expiredate)

        ' A trial window of ten days past and twenty ahead. Daysleft may come out as 19 or 20, so
        ' the range allows either.
        Dim installed = Date.Today.AddDays(-10), expires = Date.Today.AddDays(20)
        Try
            Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\DALDAREX\VISENDOFAX\V4")
                ' Each date is stored as the eight bytes of its OLE Automation double, the form
                ' getLicenseInfo reads back.
                key.SetValue("1", BitConverter.GetBytes(installed.ToOADate()))
                key.SetValue("3", BitConverter.GetBytes(expires.ToOADate()))
            End Using
            Dim trial = Global_Settings.getLicenseInfo()
            Assert.False(trial.Registered)
            ' Compared through CStr, so the expected text follows the current culture's date
            ' format.
            Assert.Equal(CStr(installed), trial.Installationsdatum)
            Assert.Equal(CStr(expires), trial.Expiredate)
            Assert.InRange(trial.Daysleft, 19, 20)
        Finally
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\DALDAREX", False)
        End Try
    End Sub

    <Fact>
    Public Sub Config_GivesTheConnectionStringsOfTheInstalledDatabase()
        ' Points Config at the copy, whose settings the fixture filled with SQL port 14330.
        Global_Settings._app_path = install.Folder
        Assert.Equal("SQL_SERVER", Config.getDatabaseType())
        Assert.Equal("server=127.0.0.1,14330;Initial Catalog=FaxLog;User ID=faxlog;Password=faxlog", Config.getConnectionString())
        ' Parsed with SqlConnectionStringBuilder, so the checks do not depend on key order or
        ' spelling.
        Dim ado As New Data.SqlClient.SqlConnectionStringBuilder(Config.getADOConnectionstring())
        Assert.Equal("127.0.0.1,14330", ado.DataSource)
        Assert.Equal("FaxLog", ado.InitialCatalog)
        ' The ADO string uses integrated security, unlike the plain string with its user and
        ' password.
        Assert.True(ado.IntegratedSecurity)
    End Sub

    <Fact>
    Public Sub Archive_MovesEveryLogIntoANewZip_AndASecondTakesTheNextFreeName()
        ' As getApplicationPath finds it: the service key's path, written with backslashes.
        Global_Settings._app_path = install.Folder.Replace("/", "\")
        ' The fixture's Logs folder already holds one log. So the first archive gets that log plus
        ' second.log, 2 entries, and the second archive gets third.log, 1 entry.
        Dim logs = Path.Combine(install.Folder, "Logs")
        File.WriteAllText(Path.Combine(logs, "second.log"), "two")
        File.WriteAllText(Path.Combine(logs, "notes.txt"), "kept")
        Dim archiver As New CreateZipFile.MainForm
        archiver.Archive()
        File.WriteAllText(Path.Combine(logs, "third.log"), "three")
        archiver.Archive()

        ' Only notes.txt remains, because each .log file was moved into an archive and other files
        ' stay.
        Assert.Equal(New String() {"notes.txt"}, Directory.GetFiles(logs).Select(Function(f) Path.GetFileName(f)).ToArray())
        ' Sorting by path length puts the shorter name, ending in _1, first. So archives(0) is the
        ' second archive made, and archives(1) is the first.
        Dim archives = Directory.GetFiles(Path.Combine(install.Folder, "Archives")).OrderBy(Function(f) f.Length).ToArray()
        Assert.Equal(2, archives.Length)
        Assert.EndsWith("LanmetorFaxServer_Logs_1.zip", archives(0))
        Using first As New ZipFile(archives(1)), second As New ZipFile(archives(0))
            Assert.Equal(2L, first.Count)
            Assert.Equal(1L, second.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Extract_UnpacksTheZipIntoItsFolder()
        ' The zip lies inside the target folder, so its entries must land beside it.
        Dim folder = Directory.CreateDirectory(Path.Combine(install.Folder, "unpack")).FullName
        Dim zipPath = Path.Combine(folder, "faxes.zip")
        Using zip As New ZipOutputStream(File.Create(zipPath))
            zip.PutNextEntry(New ZipEntry("fax.txt"))
            Dim content = Text.Encoding.ASCII.GetBytes("a fax")
            zip.Write(content, 0, content.Length)
        End Using
        Dim extractor As New CreateZipFile.MainForm
        extractor.extract(zipPath)
        Assert.Equal("a fax", File.ReadAllText(Path.Combine(folder, "fax.txt")))
    End Sub
End Class
