' Gathers server configuration into one object that an XmlDocument fills through loadsettings;
' callers then read or change it through plain properties, each wrapping one private field. One
' loadsettings overload assigns only the group named by a category string, and the other assigns
' all four groups in one pass. Both find each value by element name anywhere in the document, so
' the XML nesting around an element does not matter. Text reaches Boolean, Integer, Short and Byte
' properties either by implicit conversion, which throws on bad text, or by TryParse, which stores
' 0 or False instead. A few properties are never set by either loader and keep whatever a caller
' assigns.
Imports System.Xml

Namespace TelleVan
''' <summary>
''' A new instance starts with every field at its type default: Nothing for strings and Controllers,
''' False for flags, 0 for numbers. Values only change through loadsettings or the property setters.
''' </summary>
Public Class cSettingsGlobal
    Private _UseAsPrimary As Boolean
    Private _PrimaryServer As String
    Private _PrimaryServerPort As Integer
    Private _ServerBalanceValue As Integer
    Private _AdminMail As String
    Private _CompanyName As String
    Private _FaxNr As Integer
    Private _AddressbookListPath As String
    Private _PollingListPath As String
    Private _ClusterListPath As String
    Private _FaxAccountsPath As String
    Private _Domainname As String
    Private _UsedIP As String
    Private _UseAllIPs As Boolean
    Private _ClientsPort As Integer
    Private _AllowAnonymousAccess As Boolean
    Private _ConfigPort As Integer
    Private _DailyFolders As Boolean
    Private _DirectPrint As Boolean
    Private _DefaultPrinter As String
    ''' <summary>
    ''' Byte, so only 0 to 255 can be stored; loadsettings throws on text outside that range rather
    ''' than clamping it.
    ''' </summary>
    Private _LogLevel As Byte
    Private _LogLevel_1 As Boolean
    Private _LogLevel_2 As Boolean
    Private _UseShortLog As Boolean
    Private _LogFileMinSize As Integer
    Private _FaxArchiving As Boolean
    Private _FaxArchivingPeriod As Integer
    Private _FaxArchivingFolder As String
    Private _FaxArchivingDelete As Boolean
    Private _FaxArchivingKeepResult As Boolean

    Private _DatabaseType As String
    Private _SQLServerName As String
    Private _Database As String
    Private _SQLServerUser As String
    Private _SQLServerPassword As String

    Private _UseAllDevices As Boolean
    Private _ControllersType As String
    Private _ISDNProtocol As Short
    Private _ConnectionType As Short
    ''' <summary>
    ''' No loader assigns this field; it stays Nothing until a caller sets Controllers.
    ''' </summary>
    Private _Controllers As cDevices

    ''' <summary>
    ''' Fills only the group whose name matches kategorie exactly. Under the default Option Compare
    ''' Binary the match is case-sensitive, so "global" or any unknown name falls through the Select
    ''' Case and changes nothing. A Nothing document also returns with nothing changed.
    ''' </summary>
    Sub loadsettings(ByVal xmldoc As XmlDocument, ByVal kategorie As String)
        If IsNothing(xmldoc) Then
            Exit Sub
        End If
        Select Case kategorie
            ' Each "//Name" lookup returns the first element with that name anywhere in the
            ' document, so the category only decides which properties are assigned, not which part
            ' of the XML is read. If the element is missing, SelectSingleNode returns Nothing and
            ' reading InnerText throws NullReferenceException; properties assigned on earlier
            ' lines keep their new values, because nothing is rolled back.
            Case "Global"
                ' Putting text into a Boolean property uses implicit conversion: "True" or "false"
                ' convert, numeric text such as "1" gives True, and other text, including an empty
                ' element, throws InvalidCastException.
                UseAsPrimary = xmldoc.SelectSingleNode("//UseAsPrimary").InnerText
                PrimaryServer = xmldoc.SelectSingleNode("//PrimaryServer").InnerText
                ' Implicit conversion to Integer: "8080" becomes 8080, while "" or "abc" throws
                ' InvalidCastException, and a value above 2147483647 throws OverflowException.
                PrimaryServerPort = xmldoc.SelectSingleNode("//PrimaryServerPort").InnerText
                ServerBalanceValue = xmldoc.SelectSingleNode("//ServerBalanceValue").InnerText
                AdminMail = xmldoc.SelectSingleNode("//AdminMail").InnerText
                CompanyName = xmldoc.SelectSingleNode("//CompanyName").InnerText
                ' FaxNr is a property passed ByRef, so VB passes a copy and calls the setter with
                ' TryParse's result afterwards. A failed parse writes 0 instead of throwing:
                ' "4930123456789" exceeds 2147483647 and "030 1234" contains a space, so both give
                ' FaxNr = 0. The element itself must still exist.
                Integer.TryParse(xmldoc.SelectSingleNode("//FaxNr").InnerText, FaxNr)
                AddressbookListPath = xmldoc.SelectSingleNode("//AddressbookListPath").InnerText
                PollingListPath = xmldoc.SelectSingleNode("//PollingListPath").InnerText
                ClusterListPath = xmldoc.SelectSingleNode("//ClusterListPath").InnerText
                ' Reads the element "DomainName", but the property stores it in the field
                ' _Domainname.
                DomainName = xmldoc.SelectSingleNode("//DomainName").InnerText
                UsedIP = xmldoc.SelectSingleNode("//UsedIP").InnerText
                UseAllIPs = xmldoc.SelectSingleNode("//UseAllIPs").InnerText
                ClientsPort = xmldoc.SelectSingleNode("//ClientsPort").InnerText
                AllowAnonymousAccess = xmldoc.SelectSingleNode("//AllowAnonymousAccess").InnerText
                ConfigPort = xmldoc.SelectSingleNode("//ConfigPort").InnerText
                DailyFolders = xmldoc.SelectSingleNode("//DailyFolders").InnerText
            Case "Logging"
                ' Text to Byte: "3" becomes 3, but "300" or "-1" throws OverflowException and
                ' stops the rest of the Logging group.
                LogLevel = xmldoc.SelectSingleNode("//LogLevel").InnerText
                LogLevel_1 = xmldoc.SelectSingleNode("//LogLevel_1").InnerText
                ' The element LogLevel_2 goes into the property LogLevel2, which writes the field
                ' _LogLevel_2.
                LogLevel2 = xmldoc.SelectSingleNode("//LogLevel_2").InnerText
                UseShortLog = xmldoc.SelectSingleNode("//UseShortLog").InnerText
                LogFileMinSize = xmldoc.SelectSingleNode("//LogFileMinSize").InnerText
                FaxArchiving = xmldoc.SelectSingleNode("//FaxArchiving").InnerText
                FaxArchivingPeriod = xmldoc.SelectSingleNode("//FaxArchivingPeriod").InnerText
                FaxArchivingFolder = xmldoc.SelectSingleNode("//FaxArchivingFolder").InnerText
                FaxArchivingDelete = xmldoc.SelectSingleNode("//FaxArchivingDelete").InnerText
                FaxArchivingKeepResult = xmldoc.SelectSingleNode("//FaxArchivingKeepResult").InnerText
            Case "Database"
                DatabaseType = xmldoc.SelectSingleNode("//DatabaseType").InnerText
                ' XPath names are case-sensitive, so the XML must spell these elements
                ' SqlServerName, SqlServerUser and SqlServerPassword even though the properties
                ' use SQL.
                SQLServerName = xmldoc.SelectSingleNode("//SqlServerName").InnerText
                ' "//Database" matches only elements named exactly Database; it does not match
                ' DatabaseType.
                Database = xmldoc.SelectSingleNode("//Database").InnerText
                SQLServerUser = xmldoc.SelectSingleNode("//SqlServerUser").InnerText
                SQLServerPassword = xmldoc.SelectSingleNode("//SqlServerPassword").InnerText
            Case "Devices"
                ' Boolean.TryParse accepts only "True" or "False", ignoring case and surrounding
                ' whitespace. Here "1" or empty text gives False, unlike the implicit Boolean
                ' conversions in the other groups, where "1" gives True.
                Boolean.TryParse(xmldoc.SelectSingleNode("//UseAllDevices").InnerText, UseAllDevices)
                ControllersType = xmldoc.SelectSingleNode("//ControllersType").InnerText
                ' A Short holds -32768 to 32767, so text like "70000" or "abc" makes TryParse
                ' store 0 in ISDNProtocol instead of throwing.
                Short.TryParse(xmldoc.SelectSingleNode("//ISDNProtocol").InnerText, ISDNProtocol)
                Short.TryParse(xmldoc.SelectSingleNode("//ConnectionType").InnerText, ConnectionType)
        End Select


    End Sub

    ''' <summary>
    ''' Loads every group in one call, in the order Global, Logging, Database, Devices. It uses the
    ''' same lookups and conversions as the category overload, so the document must contain every
    ''' element. The first missing element or bad converted value stops the load, and the groups
    ''' before it stay assigned.
    ''' </summary>
    Sub loadsettings(ByVal xmldoc As XmlDocument)
        If IsNothing(xmldoc) Then
            Exit Sub
        End If
        UseAsPrimary = xmldoc.SelectSingleNode("//UseAsPrimary").InnerText
        PrimaryServer = xmldoc.SelectSingleNode("//PrimaryServer").InnerText
        PrimaryServerPort = xmldoc.SelectSingleNode("//PrimaryServerPort").InnerText
        ServerBalanceValue = xmldoc.SelectSingleNode("//ServerBalanceValue").InnerText
        AdminMail = xmldoc.SelectSingleNode("//AdminMail").InnerText
        CompanyName = xmldoc.SelectSingleNode("//CompanyName").InnerText
        Integer.TryParse(xmldoc.SelectSingleNode("//FaxNr").InnerText, FaxNr)
        AddressbookListPath = xmldoc.SelectSingleNode("//AddressbookListPath").InnerText
        PollingListPath = xmldoc.SelectSingleNode("//PollingListPath").InnerText
        ClusterListPath = xmldoc.SelectSingleNode("//ClusterListPath").InnerText
        DomainName = xmldoc.SelectSingleNode("//DomainName").InnerText
        UsedIP = xmldoc.SelectSingleNode("//UsedIP").InnerText
        UseAllIPs = xmldoc.SelectSingleNode("//UseAllIPs").InnerText
        ClientsPort = xmldoc.SelectSingleNode("//ClientsPort").InnerText
        AllowAnonymousAccess = xmldoc.SelectSingleNode("//AllowAnonymousAccess").InnerText
        ConfigPort = xmldoc.SelectSingleNode("//ConfigPort").InnerText
        DailyFolders = xmldoc.SelectSingleNode("//DailyFolders").InnerText

        ' Logging values are read from the same document as the Global ones; the element names are
        ' searched document-wide, so they may sit anywhere in the XML.
        LogLevel = xmldoc.SelectSingleNode("//LogLevel").InnerText
        LogLevel_1 = xmldoc.SelectSingleNode("//LogLevel_1").InnerText
        LogLevel2 = xmldoc.SelectSingleNode("//LogLevel_2").InnerText
        UseShortLog = xmldoc.SelectSingleNode("//UseShortLog").InnerText
        LogFileMinSize = xmldoc.SelectSingleNode("//LogFileMinSize").InnerText
        FaxArchiving = xmldoc.SelectSingleNode("//FaxArchiving").InnerText
        FaxArchivingPeriod = xmldoc.SelectSingleNode("//FaxArchivingPeriod").InnerText
        FaxArchivingFolder = xmldoc.SelectSingleNode("//FaxArchivingFolder").InnerText
        FaxArchivingDelete = xmldoc.SelectSingleNode("//FaxArchivingDelete").InnerText
        FaxArchivingKeepResult = xmldoc.SelectSingleNode("//FaxArchivingKeepResult").InnerText


        ' Database element names here also use the Sql spelling, matched case-sensitively.
        DatabaseType = xmldoc.SelectSingleNode("//DatabaseType").InnerText
        SQLServerName = xmldoc.SelectSingleNode("//SqlServerName").InnerText
        Database = xmldoc.SelectSingleNode("//Database").InnerText
        SQLServerUser = xmldoc.SelectSingleNode("//SqlServerUser").InnerText
        SQLServerPassword = xmldoc.SelectSingleNode("//SqlServerPassword").InnerText
        ' The Devices values use TryParse as in the category overload, so bad text gives False or
        ' 0 rather than stopping the load; a missing element still throws.
        Boolean.TryParse(xmldoc.SelectSingleNode("//UseAllDevices").InnerText, UseAllDevices)
        ControllersType = xmldoc.SelectSingleNode("//ControllersType").InnerText
        Short.TryParse(xmldoc.SelectSingleNode("//ISDNProtocol").InnerText, ISDNProtocol)

        Short.TryParse(xmldoc.SelectSingleNode("//ConnectionType").InnerText, ConnectionType)


    End Sub

    Public Property UseAsPrimary() As Boolean
        Get
            Return _UseAsPrimary
        End Get
        Set(ByVal Value As Boolean)
            _UseAsPrimary = Value
        End Set
    End Property

    Public Property PrimaryServer() As String
        Get
            Return _PrimaryServer
        End Get
        Set(ByVal Value As String)
            _PrimaryServer = Value
        End Set
    End Property
    Public Property PrimaryServerPort() As Integer
        Get
            Return _PrimaryServerPort
        End Get
        Set(ByVal Value As Integer)
            _PrimaryServerPort = Value
        End Set
    End Property

    Public Property ServerBalanceValue() As Integer
        Get
            Return _ServerBalanceValue
        End Get
        Set(ByVal Value As Integer)
            _ServerBalanceValue = Value
        End Set
    End Property

    Public Property AdminMail() As String
        Get
            Return _AdminMail
        End Get
        Set(ByVal Value As String)
            _AdminMail = Value
        End Set
    End Property

    Public Property CompanyName() As String
        Get
            Return _CompanyName
        End Get
        Set(ByVal Value As String)
            _CompanyName = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as a number, so leading zeros in the XML text are lost: "0301234" is kept as 301234.
    ''' </summary>
    Public Property FaxNr() As Integer
        Get
            Return _FaxNr
        End Get
        Set(ByVal Value As Integer)
            _FaxNr = Value
        End Set
    End Property

    Public Property AddressbookListPath() As String
        Get
            Return _AddressbookListPath
        End Get
        Set(ByVal Value As String)
            _AddressbookListPath = Value
        End Set
    End Property
    Public Property PollingListPath() As String
        Get
            Return _PollingListPath
        End Get
        Set(ByVal Value As String)
            _PollingListPath = Value
        End Set
    End Property
    Public Property ClusterListPath() As String
        Get
            Return _ClusterListPath
        End Get
        Set(ByVal Value As String)
            _ClusterListPath = Value
        End Set
    End Property
    ''' <summary>
    ''' Neither loadsettings overload assigns this property; it holds Nothing until a caller sets
    ''' it.
    ''' </summary>
    Public Property FaxAccountsPath() As String
        Get
            Return _FaxAccountsPath
        End Get
        Set(ByVal Value As String)
            _FaxAccountsPath = Value
        End Set
    End Property
    Public Property DomainName() As String
        Get
            Return _Domainname
        End Get
        Set(ByVal Value As String)
            _Domainname = Value
        End Set
    End Property

    Public Property UsedIP() As String
        Get
            Return _UsedIP
        End Get
        Set(ByVal Value As String)
            _UsedIP = Value
        End Set
    End Property

    Public Property UseAllIPs() As Boolean
        Get
            Return _UseAllIPs
        End Get
        Set(ByVal Value As Boolean)
            _UseAllIPs = Value
        End Set
    End Property

    Public Property ClientsPort() As Integer
        Get
            Return _ClientsPort
        End Get
        Set(ByVal Value As Integer)
            _ClientsPort = Value
        End Set
    End Property

    Public Property AllowAnonymousAccess() As Boolean
        Get
            Return _AllowAnonymousAccess
        End Get
        Set(ByVal Value As Boolean)
            _AllowAnonymousAccess = Value
        End Set
    End Property

    Public Property ConfigPort() As Integer
        Get
            Return _ConfigPort
        End Get
        Set(ByVal Value As Integer)
            _ConfigPort = Value
        End Set
    End Property

    Public Property DailyFolders() As Boolean
        Get
            Return _DailyFolders
        End Get
        Set(ByVal Value As Boolean)
            _DailyFolders = Value
        End Set
    End Property

    ''' <summary>
    ''' DirectPrint and DefaultPrinter are not read by either loader; they change only through their
    ''' setters.
    ''' </summary>
    Public Property DirectPrint() As Boolean
        Get
            Return _DirectPrint
        End Get
        Set(ByVal Value As Boolean)
            _DirectPrint = Value
        End Set
    End Property

    Public Property DefaultPrinter() As String
        Get
            Return _DefaultPrinter
        End Get
        Set(ByVal Value As String)
            _DefaultPrinter = Value
        End Set
    End Property

    ''' <summary>
    ''' Any value assigned directly must fit a Byte, 0 to 255.
    ''' </summary>
    Public Property LogLevel() As Byte
        Get
            Return _LogLevel
        End Get
        Set(ByVal Value As Byte)
            _LogLevel = Value
        End Set
    End Property

    Public Property LogLevel_1() As Boolean
        Get
            Return _LogLevel_1
        End Get
        Set(ByVal Value As Boolean)
            _LogLevel_1 = Value
        End Set
    End Property

    ''' <summary>
    ''' The property name lacks the underscore that both the backing field and the XML element use.
    ''' </summary>
    Public Property LogLevel2() As Boolean
        Get
            Return _LogLevel_2
        End Get
        Set(ByVal Value As Boolean)
            _LogLevel_2 = Value
        End Set
    End Property

    Public Property UseShortLog() As Boolean
        Get
            Return _UseShortLog
        End Get
        Set(ByVal Value As Boolean)
            _UseShortLog = Value
        End Set
    End Property

    Public Property LogFileMinSize() As Integer
        Get
            Return _LogFileMinSize
        End Get
        Set(ByVal Value As Integer)
            _LogFileMinSize = Value
        End Set
    End Property

    Public Property FaxArchiving() As Boolean
        Get
            Return _FaxArchiving
        End Get
        Set(ByVal Value As Boolean)
            _FaxArchiving = Value
        End Set
    End Property

    Public Property FaxArchivingPeriod() As Integer
        Get
            Return _FaxArchivingPeriod
        End Get
        Set(ByVal Value As Integer)
            _FaxArchivingPeriod = Value
        End Set
    End Property

    Public Property FaxArchivingFolder() As String
        Get
            Return _FaxArchivingFolder
        End Get
        Set(ByVal Value As String)
            _FaxArchivingFolder = Value
        End Set
    End Property

    Public Property FaxArchivingDelete() As Boolean
        Get
            Return _FaxArchivingDelete
        End Get
        Set(ByVal Value As Boolean)
            _FaxArchivingDelete = Value
        End Set
    End Property

    Public Property FaxArchivingKeepResult() As Boolean
        Get
            Return _FaxArchivingKeepResult
        End Get
        Set(ByVal Value As Boolean)
            _FaxArchivingKeepResult = Value
        End Set
    End Property

    Public Property DatabaseType() As String
        Get
            Return _DatabaseType
        End Get
        Set(ByVal Value As String)
            _DatabaseType = Value
        End Set
    End Property

    Public Property SQLServerName() As String
        Get
            Return _SQLServerName
        End Get
        Set(ByVal Value As String)
            _SQLServerName = Value
        End Set
    End Property

    Public Property Database() As String
        Get
            Return _Database
        End Get
        Set(ByVal Value As String)
            _Database = Value
        End Set
    End Property

    Public Property SQLServerUser() As String
        Get
            Return _SQLServerUser
        End Get
        Set(ByVal Value As String)
            _SQLServerUser = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the text exactly as read from the SqlServerPassword element.
    ''' </summary>
    Public Property SQLServerPassword() As String
        Get
            Return _SQLServerPassword
        End Get
        Set(ByVal Value As String)
            _SQLServerPassword = Value
        End Set
    End Property
    Public Property UseAllDevices() As Boolean
        Get
            Return _UseAllDevices
        End Get
        Set(ByVal Value As Boolean)
            _UseAllDevices = Value
        End Set
    End Property
    Public Property ControllersType() As String
        Get
            Return _ControllersType
        End Get
        Set(ByVal value As String)
            _ControllersType = value
        End Set
    End Property
    Public Property ISDNProtocol() As Short
        Get
            Return _ISDNProtocol
        End Get
        Set(ByVal Value As Short)
            _ISDNProtocol = Value
        End Set
    End Property

    Public Property ConnectionType() As Short
        Get
            Return _ConnectionType
        End Get
        Set(ByVal Value As Short)
            _ConnectionType = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the same cDevices reference that was last assigned, or Nothing if none was set; the
    ''' loaders never touch it.
    ''' </summary>
    Public Property Controllers() As cDevices
        Get
            Return _Controllers
        End Get
        Set(ByVal value As cDevices)
            _Controllers = value
        End Set
    End Property
End Class
End Namespace
