' Holds settings for SMTP and POP3 mail, fax, cover pages, banners, devices and accounts in plain
' property classes, and fills several of them from an XmlDocument through XPath lookups.
' cSettingsSender, cSettingsReceiver and cDevices read fixed element names with document-wide
' '//Name' paths, so the first match anywhere in the document wins. cAccounts scopes its lookups
' under an element named after the account. It builds its Services list from AccountServices items
' and its MSN list from cMsn items, handing each cMsn the same document. The other classes and the
' List-derived collections only carry values that callers assign.
Imports System.Xml
Namespace TelleVan
''' <summary>
''' Sender-side settings; every property is a get/set over its backing field, and loadSettings fills
''' most of them in one pass. Name, SMTPTimeout, SMTPInterval and Pop3Timeout are never read by
''' loadSettings, so they keep 0 or Nothing unless a caller assigns them.
''' </summary>
Public Class cSettingsSender
    Private _SMTPName As String
    Private _SMTPPort As Integer
    Private _Email As String
    Private _Name As String
    ''' <summary>
    ''' A Byte rather than a Boolean, so it can hold values other than 0 and 1; loadSettings parses
    ''' it as a number, not as True or False.
    ''' </summary>
    Private _UseSenderAuthentification As Byte
    ''' <summary>
    ''' Kept exactly as the string read from the SenderPassword element; nothing here transforms it.
    ''' </summary>
    Private _SenderPassword As String
    Private _SenderUserName As String
    Private _SMTPTimeout As Integer
    Private _SMTPInterval As Integer
    Private _POP3Timeout As Integer
    Private _POP3ServerName As String
    Private _POP3ServerPort As Integer
    Private _POP3Password As String
    Private _POP3UserName As String
    Private _POP3TimeCheck As Integer
    Private _POP3DomainCheck As Boolean
    Private _POP3Domain As String
    Private _UsePOP3Polling As Boolean
    Private _UseSSL As Boolean
    Private _AttachementType As String
    Private _EmailType As String
    Private _OutsideCallNr As String
    Private _CountryCode As String
    Private _MSN As Integer
    Private _Compose As Boolean
    Private _ComposeNumber As String
    Private _Append As Boolean
    Private _AppendChar As String
    Private _POP3IgnoreBody As Boolean
    Private _SenderEmailOnlyText As Boolean
    Private _FaxType As Byte
    Private _SenderMSNListPath As String
    Private _FaxDir As String
    Private _useCoverPage As Boolean
    Private _Coverpage As String
    Private _CoverpageDir As String
    Private _useBanner As Boolean
    Private _Banner As String
    Private _BannerAlignHorizontal As Integer
    Private _BannerAlignVertical As Integer
    Private _EmailBody As String
    Private _EmailSubjectSuccess As String
    Private _EmailSubjectError As String

    ''' <summary>
    ''' Each value comes from the first element of that name anywhere in xmldoc. A missing element
    ''' makes InnerText run on Nothing and throw NullReferenceException, which ends the method at
    ''' that point. Properties assigned before it hold new values and those after keep their old
    ''' ones. Only the UseSSL, SenderMSNListPath and FaxDir lookups sit inside Try blocks.
    ''' </summary>
    Public Sub loadSettings(ByVal xmldoc As XmlDocument)

        ' A Nothing document returns at once and leaves every property as it was.
        If IsNothing(xmldoc) = True Then Exit Sub


        ' String settings are copied verbatim, whitespace included; an empty element gives an
        ' empty string, not Nothing.
        SMTPName = xmldoc.SelectSingleNode("//SMTPName").InnerText
        Dim aSMTPPort As String = xmldoc.SelectSingleNode("//SMTPPort").InnerText
        ' VB passes the property through a temporary and writes it back through the setter after
        ' the call, so the setter always runs. TryParse stores 0 on failure: '587' gives 587,
        ' while '' or 'abc' gives 0 and the previous port is lost.
        Integer.TryParse(aSMTPPort, SMTPPort)
        Dim aSMTPPollingck As String = xmldoc.SelectSingleNode("//UsePOP3Polling").InnerText
        ' Boolean.TryParse accepts only True or False, ignoring case and surrounding whitespace;
        ' '1' or 'yes' fails and stores False.
        Boolean.TryParse(aSMTPPollingck, UsePOP3Polling)
        Email = xmldoc.SelectSingleNode("//Email").InnerText
        Dim aUseSenderAuthentification As String = xmldoc.SelectSingleNode("//UseSenderAuthentification").InnerText
        ' Parsed as a Byte: '1' gives 1, while 'True' or '256' fails and stores 0.
        Byte.TryParse(aUseSenderAuthentification, UseSenderAuthentification)
        SenderPassword = xmldoc.SelectSingleNode("//SenderPassword").InnerText
        SenderUserName = xmldoc.SelectSingleNode("//SenderUserName").InnerText
        POP3ServerName = xmldoc.SelectSingleNode("//POP3ServerName").InnerText
        Dim aPop3ServerPort As String = xmldoc.SelectSingleNode("//POP3ServerPort").InnerText
        Integer.TryParse(aPop3ServerPort, POP3ServerPort)
        POP3Password = xmldoc.SelectSingleNode("//POP3Password").InnerText
        POP3UserName = xmldoc.SelectSingleNode("//POP3UserName").InnerText
        Dim aPop3TimeCheck As String = xmldoc.SelectSingleNode("//POP3TimeCheck").InnerText
        ' Same fail-to-zero rule: ' 30 ' parses to 30 because surrounding whitespace is allowed,
        ' while '30s' gives 0.
        Integer.TryParse(aPop3TimeCheck, POP3TimeCheck)
        Dim aPop3Domain As String = xmldoc.SelectSingleNode("//POP3DomainCheck").InnerText
        Boolean.TryParse(aPop3Domain, POP3DomainCheck)
        POP3Domain = xmldoc.SelectSingleNode("//POP3Domain").InnerText

        Dim aPop3IgnoreBody As String = xmldoc.SelectSingleNode("//POP3IgnoreBody").InnerText
        Boolean.TryParse(aPop3IgnoreBody, POP3IgnoreBody)
        ' When no UseSSL element exists, the exception is caught before TryParse runs, so UseSSL
        ' keeps its previous value instead of becoming False.
        Try
            Dim aUseSSL As String = xmldoc.SelectSingleNode("//UseSSL").InnerText
            Boolean.TryParse(aUseSSL, UseSSL)
        Catch ex As Exception
        End Try

        AttachementType = xmldoc.SelectSingleNode("//AttachementType").InnerText
        EmailType = xmldoc.SelectSingleNode("//EmailType").InnerText
        OutsideCallNr = xmldoc.SelectSingleNode("//OutsideCallNr").InnerText
        ' The value comes from an element spelled CountyCode, so the XML must use that name for
        ' CountryCode to load.
        CountryCode = xmldoc.SelectSingleNode("//CountyCode").InnerText
        Dim aMsn As String = xmldoc.SelectSingleNode("//MSN").InnerText
        ' MSN is an Integer here, so non-digit text or a number beyond Int32 range stores 0.
        Integer.TryParse(aMsn, MSN)
        Dim aCompose As String = xmldoc.SelectSingleNode("//Compose").InnerText
        Boolean.TryParse(aCompose, Compose)
        ComposeNumber = xmldoc.SelectSingleNode("//ComposeNumber").InnerText
        Dim aAppend As String = xmldoc.SelectSingleNode("//Append").InnerText
        Boolean.TryParse(aAppend, Append)
        AppendChar = xmldoc.SelectSingleNode("//AppendChar").InnerText

        Dim aPopIgnoreBody As String = xmldoc.SelectSingleNode("//POP3IgnoreBody").InnerText
        Boolean.TryParse(aPopIgnoreBody, POP3IgnoreBody)

        Dim aEmailOnlyText As String = xmldoc.SelectSingleNode("//SenderEmailOnlyText").InnerText
        Boolean.TryParse(aEmailOnlyText, SenderEmailOnlyText)
        Dim aFaxType As String = xmldoc.SelectSingleNode("//FaxType").InnerText
        ' FaxType must fit a Byte, 0 to 255; '300' or '-1' fails and stores 0.
        Byte.TryParse(aFaxType, FaxType)

        ' Both reads share one Try. If SenderMSNListPath is missing, FaxDir is skipped as well and
        ' both keep their old values. If only FaxDir is missing, SenderMSNListPath is updated and
        ' FaxDir is not.
        Try
            SenderMSNListPath = xmldoc.SelectSingleNode("//SenderMSNListPath").InnerText
            FaxDir = xmldoc.SelectSingleNode("//FaxDir").InnerText
        Catch ex As Exception

        End Try

        Dim aUseCoverpage As String = xmldoc.SelectSingleNode("//UseCoverpage").InnerText
        ' UseCoverPage is read independently of CoverpageDir and Coverpage; nothing here checks
        ' that the paths are set when the flag is True.
        Boolean.TryParse(aUseCoverpage, UseCoverPage)
        CoverpageDir = xmldoc.SelectSingleNode("//CoverpageDir").InnerText
        Coverpage = xmldoc.SelectSingleNode("//Coverpage").InnerText

        Dim aUseBanner As String = xmldoc.SelectSingleNode("//UseBanner").InnerText
        Boolean.TryParse(aUseBanner, UseBanner)
        Banner = xmldoc.SelectSingleNode("//Banner").InnerText

        Dim aBannerAlignHorizontal As String = xmldoc.SelectSingleNode("//BannerAlignHorizontal").InnerText
        ' Alignment values are stored as raw integers with no range check; non-numeric text
        ' becomes 0.
        Integer.TryParse(aBannerAlignHorizontal, BannerAlignHorizontal)
        Dim aBannerAlignVertical As String = xmldoc.SelectSingleNode("//BannerAlignVertical").InnerText
        Integer.TryParse(aBannerAlignVertical, BannerAlignVertical)

        EmailBody = xmldoc.SelectSingleNode("//EmailBody").InnerText
        ' The element is named EmailSubjectSuccess, but the value is set through the property
        ' EmailSubjectSucess, whose backing field is _EmailSubjectSuccess.
        EmailSubjectSucess = xmldoc.SelectSingleNode("//EmailSubjectSuccess").InnerText
        EmailSubjectError = xmldoc.SelectSingleNode("//EmailSubjectError").InnerText
    End Sub


    Public Property SMTPName() As String
        Get
            Return _SMTPName
        End Get
        Set(ByVal value As String)
            _SMTPName = value
        End Set
    End Property

    ''' <summary>
    ''' No range check: any Int32 is stored, including the 0 written after a failed parse.
    ''' </summary>
    Public Property SMTPPort() As Integer
        Get
            Return _SMTPPort
        End Get
        Set(ByVal value As Integer)
            _SMTPPort = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal value As String)
            _Email = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property UseSenderAuthentification() As Byte
        Get
            Return _UseSenderAuthentification
        End Get
        Set(ByVal value As Byte)
            _UseSenderAuthentification = value
        End Set
    End Property

    Public Property SenderPassword() As String
        Get
            Return _SenderPassword
        End Get
        Set(ByVal value As String)
            _SenderPassword = value
        End Set
    End Property

    Public Property SenderUserName() As String
        Get
            Return _SenderUserName
        End Get
        Set(ByVal value As String)
            _SenderUserName = value
        End Set
    End Property

    Public Property SMTPTimeout() As Integer
        Get
            Return _SMTPTimeout
        End Get
        Set(ByVal value As Integer)
            _SMTPTimeout = value
        End Set
    End Property

    Public Property SMTPInterval() As Integer
        Get
            Return _SMTPInterval
        End Get
        Set(ByVal value As Integer)
            _SMTPInterval = value
        End Set
    End Property

    Public Property Pop3Timeout() As Integer
        Get
            Return _POP3Timeout
        End Get
        Set(ByVal value As Integer)
            _POP3Timeout = value
        End Set
    End Property

    Public Property POP3ServerName() As String
        Get
            Return _POP3ServerName
        End Get
        Set(ByVal value As String)
            _POP3ServerName = value
        End Set
    End Property

    Public Property POP3ServerPort() As Integer
        Get
            Return _POP3ServerPort
        End Get
        Set(ByVal value As Integer)
            _POP3ServerPort = value
        End Set
    End Property

    Public Property POP3Password() As String
        Get
            Return _POP3Password
        End Get
        Set(ByVal value As String)
            _POP3Password = value
        End Set
    End Property

    Public Property POP3UserName() As String
        Get
            Return _POP3UserName
        End Get
        Set(ByVal value As String)
            _POP3UserName = value
        End Set
    End Property

    Public Property POP3TimeCheck() As Integer
        Get
            Return _POP3TimeCheck
        End Get
        Set(ByVal value As Integer)
            _POP3TimeCheck = value
        End Set
    End Property

    Public Property POP3DomainCheck() As Boolean
        Get
            Return _POP3DomainCheck
        End Get
        Set(ByVal value As Boolean)
            _POP3DomainCheck = value
        End Set
    End Property

    Public Property POP3Domain() As String
        Get
            Return _POP3Domain
        End Get
        Set(ByVal value As String)
            _POP3Domain = value
        End Set
    End Property

    Public Property UsePOP3Polling() As Boolean
        Get
            Return _UsePOP3Polling
        End Get
        Set(ByVal value As Boolean)
            _UsePOP3Polling = value
        End Set
    End Property

    Public Property UseSSL() As Boolean
        Get
            Return _UseSSL
        End Get
        Set(ByVal value As Boolean)
            _UseSSL = value
        End Set
    End Property

    Public Property AttachementType() As String
        Get
            Return _AttachementType
        End Get
        Set(ByVal value As String)
            _AttachementType = value
        End Set
    End Property

    Public Property EmailType() As String
        Get
            Return _EmailType
        End Get
        Set(ByVal value As String)
            _EmailType = value
        End Set
    End Property

    Public Property OutsideCallNr() As String
        Get
            Return _OutsideCallNr
        End Get
        Set(ByVal value As String)
            _OutsideCallNr = value
        End Set
    End Property

    Public Property CountryCode() As String
        Get
            Return _CountryCode
        End Get
        Set(ByVal value As String)
            _CountryCode = value
        End Set
    End Property

    Public Property MSN() As Integer
        Get
            Return _MSN
        End Get
        Set(ByVal value As Integer)
            _MSN = value
        End Set
    End Property

    Public Property Compose() As Boolean
        Get
            Return _Compose
        End Get
        Set(ByVal value As Boolean)
            _Compose = value
        End Set
    End Property

    Public Property ComposeNumber() As String
        Get
            Return _ComposeNumber
        End Get
        Set(ByVal value As String)
            _ComposeNumber = value
        End Set
    End Property

    Public Property Append() As Boolean
        Get
            Return _Append
        End Get
        Set(ByVal value As Boolean)
            _Append = value
        End Set
    End Property

    Public Property AppendChar() As String
        Get
            Return _AppendChar
        End Get
        Set(ByVal value As String)
            _AppendChar = value
        End Set
    End Property

    Public Property POP3IgnoreBody() As Boolean
        Get
            Return _POP3IgnoreBody
        End Get
        Set(ByVal value As Boolean)
            _POP3IgnoreBody = value
        End Set
    End Property

    Public Property SenderEmailOnlyText() As Boolean
        Get
            Return _SenderEmailOnlyText
        End Get
        Set(ByVal value As Boolean)
            _SenderEmailOnlyText = value
        End Set
    End Property

    Public Property FaxType() As Byte
        Get
            Return _FaxType
        End Get
        Set(ByVal value As Byte)
            _FaxType = value
        End Set
    End Property

    Public Property SenderMSNListPath() As String
        Get
            Return _SenderMSNListPath
        End Get
        Set(ByVal value As String)
            _SenderMSNListPath = value
        End Set
    End Property

    Public Property FaxDir() As String
        Get
            Return _FaxDir
        End Get
        Set(ByVal value As String)
            _FaxDir = value
        End Set
    End Property

    Public Property UseCoverPage() As Boolean
        Get
            Return _useCoverPage
        End Get
        Set(ByVal value As Boolean)
            _useCoverPage = value
        End Set
    End Property

    Public Property Coverpage() As String
        Get
            Return _Coverpage
        End Get
        Set(ByVal value As String)
            _Coverpage = value
        End Set
    End Property

    Public Property CoverpageDir() As String
        Get
            Return _CoverpageDir
        End Get
        Set(ByVal value As String)
            _CoverpageDir = value
        End Set
    End Property

    Public Property UseBanner() As Boolean
        Get
            Return _useBanner
        End Get
        Set(ByVal value As Boolean)
            _useBanner = value
        End Set
    End Property

    Public Property Banner() As String
        Get
            Return _Banner
        End Get
        Set(ByVal value As String)
            _Banner = value
        End Set
    End Property
    Public Property BannerAlignHorizontal() As Integer
        Get
            Return _BannerAlignHorizontal
        End Get
        Set(ByVal value As Integer)
            _BannerAlignHorizontal = value
        End Set
    End Property

    Public Property BannerAlignVertical() As Integer
        Get
            Return _BannerAlignVertical
        End Get
        Set(ByVal value As Integer)
            _BannerAlignVertical = value
        End Set
    End Property
    Public Property EmailBody() As String
        Get
            Return _EmailBody
        End Get
        Set(ByVal value As String)
            _EmailBody = value
        End Set
    End Property

    Public Property EmailSubjectSucess() As String
        Get
            Return _EmailSubjectSuccess
        End Get
        Set(ByVal value As String)
            _EmailSubjectSuccess = value
        End Set
    End Property

    Public Property EmailSubjectError() As String
        Get
            Return _EmailSubjectError
        End Get
        Set(ByVal value As String)
            _EmailSubjectError = value
        End Set
    End Property
End Class
''' <summary>
''' Receiver-side settings, filled in one pass by loadsettings. Unlike the sender loader, it
''' converts with CBool, CByte and CShort, which throw on text they cannot convert instead of
''' falling back to a default.
''' </summary>
Public Class cSettingsReceiver
    Private _MSNAll As Boolean
    Private _MSNAllAccount As String
    Private _EmailAll As String
    Private _DisableReceiver As Boolean
    Private _useFaxPolling As Boolean
    Private _ImageFormat As Byte
    Private _ImageDPI As Int16
    Private _CallerIDFiltering As Boolean
    Private _SetUnknownCallerStationId As Boolean
    Private _MSNListPath As String
    Private _ForwardListPath As String
    Private _EmailType As String
    Private _emailHeader As String
    Private _EmailBody As String
    Private _DirectPrint As Boolean
    Private _DefaultPrinter As String
    Private _FaxDir As String


    ''' <summary>
    ''' Every lookup except MSNAllAccount is unguarded. A missing element throws
    ''' NullReferenceException, and unconvertible text throws InvalidCastException or
    ''' OverflowException. Either way the load ends midway with earlier properties already changed.
    ''' Paths are document-wide, so the first element of each name in xmldoc is used.
    ''' </summary>
    Public Sub loadsettings(ByVal xmldoc As XmlDocument)
        If IsNothing(xmldoc) = True Then Exit Sub
        ' CBool takes True or False in any case, or a number where 0 gives False and any other
        ' value gives True; '1' gives True, while 'yes' throws InvalidCastException.
        MSNAll = CBool(xmldoc.SelectSingleNode("//MSNAll").InnerText)
        Try
            ' A missing MSNAllAccount element is caught here and the previous value stays in
            ' place.
            MSNAllAccount = xmldoc.SelectSingleNode("//MSNAllAccount").InnerText
        Catch ex As Exception

        End Try

        EmailAll = xmldoc.SelectSingleNode("//EmailAll").InnerText
        DisableReceiver = CBool(xmldoc.SelectSingleNode("//DisableReceiver").InnerText)
        UseFaxPolling = CBool(xmldoc.SelectSingleNode("//UseFaxPolling").InnerText)
        ' CByte throws OverflowException outside 0 to 255, for example on '300', and
        ' InvalidCastException on non-numeric text.
        ImageFormat = CByte(xmldoc.SelectSingleNode("//ImageFormat").InnerText)
        ' CShort accepts -32768 to 32767, so '300' gives 300 and '40000' throws OverflowException.
        ImageDPI = CShort(xmldoc.SelectSingleNode("//ImageDPI").InnerText)
        CallerIDFiltering = CBool(xmldoc.SelectSingleNode("//CallerIDFiltering").InnerText)
        ' The element read is spelled SetUnknownCallerStaionID, which differs from the property
        ' name.
        SetUnknownCallerStationId = CBool(xmldoc.SelectSingleNode("//SetUnknownCallerStaionID").InnerText)
        MSNListPath = xmldoc.SelectSingleNode("//MSNListPath").InnerText
        ForwardListPath = xmldoc.SelectSingleNode("//ForwardListPath").InnerText
        EmailType = xmldoc.SelectSingleNode("//EmailType").InnerText
        EmailHeader = xmldoc.SelectSingleNode("//EmailHeader").InnerText
        EmailBody = xmldoc.SelectSingleNode("//EmailBody").InnerText
        DirectPrint = CBool(xmldoc.SelectSingleNode("//DirectPrint").InnerText)
        DefaultPrinter = xmldoc.SelectSingleNode("//DefaultPrinter").InnerText
        ' FaxDir, EmailType and EmailBody use the same element names as the cSettingsSender
        ' loader. Given the same document, both loaders pick up the same first match.
        FaxDir = xmldoc.SelectSingleNode("//FaxDir").InnerText
    End Sub


    Public Property MSNAll() As Boolean
        Get
            Return _MSNAll
        End Get
        Set(ByVal value As Boolean)
            _MSNAll = value
        End Set
    End Property

    Public Property MSNAllAccount() As String
        Get
            Return _MSNAllAccount
        End Get
        Set(ByVal value As String)
            _MSNAllAccount = value
        End Set
    End Property

    Public Property EmailAll() As String
        Get
            Return _EmailAll
        End Get
        Set(ByVal value As String)
            _EmailAll = value
        End Set
    End Property

    Public Property DisableReceiver() As Boolean
        Get
            Return _DisableReceiver
        End Get
        Set(ByVal value As Boolean)
            _DisableReceiver = value
        End Set
    End Property

    Public Property UseFaxPolling() As Boolean
        Get
            Return _useFaxPolling
        End Get
        Set(ByVal value As Boolean)
            _useFaxPolling = value
        End Set
    End Property

    Public Property ImageFormat() As Byte
        Get
            Return _ImageFormat
        End Get
        Set(ByVal value As Byte)
            _ImageFormat = value
        End Set
    End Property

    Public Property ImageDPI() As Int16
        Get
            Return _ImageDPI
        End Get
        Set(ByVal value As Int16)
            _ImageDPI = value
        End Set
    End Property

    Public Property CallerIDFiltering() As Boolean
        Get
            Return _CallerIDFiltering
        End Get
        Set(ByVal value As Boolean)
            _CallerIDFiltering = value
        End Set
    End Property

    Public Property SetUnknownCallerStationId() As Boolean
        Get
            Return _SetUnknownCallerStationId
        End Get
        Set(ByVal value As Boolean)
            _SetUnknownCallerStationId = value
        End Set
    End Property

    Public Property MSNListPath() As String
        Get
            Return _MSNListPath
        End Get
        Set(ByVal value As String)
            _MSNListPath = value
        End Set
    End Property

    Public Property ForwardListPath() As String
        Get
            Return _ForwardListPath
        End Get
        Set(ByVal value As String)
            _ForwardListPath = value
        End Set
    End Property

    Public Property EmailType() As String
        Get
            Return _EmailType
        End Get
        Set(ByVal value As String)
            _EmailType = value
        End Set
    End Property

    Public Property EmailHeader() As String
        Get
            Return _emailHeader
        End Get
        Set(ByVal value As String)
            _emailHeader = value
        End Set
    End Property

    Public Property EmailBody() As String
        Get
            Return _EmailBody
        End Get
        Set(ByVal value As String)
            _EmailBody = value
        End Set
    End Property

    Public Property DirectPrint() As Boolean
        Get
            Return _DirectPrint
        End Get
        Set(ByVal value As Boolean)
            _DirectPrint = value
        End Set
    End Property

    Public Property DefaultPrinter() As String
        Get
            Return _DefaultPrinter
        End Get
        Set(ByVal value As String)
            _DefaultPrinter = value
        End Set
    End Property

    Public Property FaxDir() As String
        Get
            Return _FaxDir
        End Get
        Set(ByVal value As String)
            _FaxDir = value
        End Set
    End Property
End Class
''' <summary>
''' Holder for licence data. Dates are kept as strings, and this class does not derive Daysleft from
''' Expiredate or Registered from any other field.
''' </summary>
Public Class LicenseInfo
    Private _registrationdate As String
    Private _licensekey As String
    Private _clients As Int16
    Private _registered As Boolean
    Private _expiredate As String
    Private _daysleft As Integer
    Private _Installationsdatum As String

    Public Property Registrationdate() As String
        Get
            Return _registrationdate
        End Get
        Set(ByVal value As String)
            _registrationdate = value
        End Set
    End Property

    Public Property Licensekey() As String
        Get
            Return _licensekey
        End Get
        Set(ByVal value As String)
            _licensekey = value
        End Set
    End Property

    Public Property Clients() As Int16
        Get
            Return _clients
        End Get
        Set(ByVal value As Int16)
            _clients = value
        End Set
    End Property

    Public Property Registered() As Boolean
        Get
            Return _registered
        End Get
        Set(ByVal value As Boolean)
            _registered = value
        End Set
    End Property

    Public Property Expiredate() As String
        Get
            Return _expiredate
        End Get
        Set(ByVal value As String)
            _expiredate = value
        End Set
    End Property

    Public Property Daysleft() As Integer
        Get
            Return _daysleft
        End Get
        Set(ByVal value As Integer)
            _daysleft = value
        End Set
    End Property

    Public Property Installationsdatum() As String
        Get
            Return _Installationsdatum
        End Get
        Set(ByVal value As String)
            _Installationsdatum = value
        End Set
    End Property
End Class
''' <summary>
''' Pairs a Service string with Short Controller and Index values; nothing here validates or links
''' them.
''' </summary>
Public Class cChannels
    Private _Service As String
    Private _Controller As Short
    Private _Index As Short

    Public Property Service() As String
        Get
            Return _Service
        End Get
        Set(ByVal value As String)
            _Service = value
        End Set
    End Property

    Public Property Controller() As Short
        Get
            Return _Controller
        End Get
        Set(ByVal value As Short)
            _Controller = value
        End Set
    End Property

    Public Property Index() As Short
        Get
            Return _Index
        End Get
        Set(ByVal value As Short)
            _Index = value
        End Set
    End Property
End Class
''' <summary>
''' Adds nothing to List(Of cChannels); adding, indexing and ordering all come from List.
''' </summary>
Public Class CChannelCollection
    Inherits List(Of cChannels)
End Class
''' <summary>
''' Describes one controller. loadData sets IsSelected, Channels, Status and Description; the
''' cChannels property is separate from Channels and is never set by loadData.
''' </summary>
Public Class cDevices
    Private _isSelected As Boolean
    Private _channels As Integer
    Private _Status As String
    Private _Description As String
    Private _cChannels As Integer

    ''' <summary>
    ''' Each path returns its first match in document order across all Controllers elements, so one
    ''' call cannot pick a later controller. There is no Nothing check on nodes, and a missing
    ''' attribute or element throws NullReferenceException.
    ''' </summary>
    Public Sub loadData(ByVal nodes As XmlDocument)
        Dim aSelected As String = nodes.SelectSingleNode("//Controllers/@Selected").InnerText
        ' Selected is an attribute of Controllers; text other than True or False stores False
        ' through the setter.
        Boolean.TryParse(aSelected, IsSelected)

        Dim aChannels As String = nodes.SelectSingleNode("//Controllers/@Channels").InnerText
        ' Channels is also an attribute; non-integer text stores 0.
        Integer.TryParse(aChannels, Channels)
        ' Status and Description are child elements of Controllers, not attributes.
        Status = nodes.SelectSingleNode("//Controllers/Status").InnerText
        Description = nodes.SelectSingleNode("//Controllers/Description").InnerText
    End Sub




    Public Property IsSelected() As Boolean
        Get
            Return _isSelected
        End Get
        Set(ByVal value As Boolean)
            _isSelected = value
        End Set
    End Property

    Public Property Channels() As Integer
        Get
            Return _channels
        End Get
        Set(ByVal value As Integer)
            _channels = value
        End Set
    End Property

    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property cChannels() As Integer
        Get
            Return _cChannels
        End Get
        Set(ByVal value As Integer)
            _cChannels = value
        End Set
    End Property
End Class
''' <summary>
''' Typed list of cDevices; loadData fills a single cDevices and never adds it to a list.
''' </summary>
Public Class DevicesCollection
    Inherits List(Of cDevices)

End Class
Public Class AccountServicesCollection
    Inherits List(Of AccountServices)

End Class
''' <summary>
''' One service entry of an account. cAccounts.loadsettings builds it from the Type, Active, Name
''' and Description attributes of a Services element.
''' </summary>
Public Class AccountServices
    Private _Type As Byte
    Private _Active As Boolean
    Private _Name As String
    Private _Description As String

    Public Property Type() As Byte
        Get
            Return _Type
        End Get
        Set(ByVal value As Byte)
            _Type = value
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return _Active
        End Get
        Set(ByVal value As Boolean)
            _Active = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property
End Class
''' <summary>
''' One account whose settings live under an XML element named after it. loadsettings assigns new
''' Services and MSN collections on every successful call, so reloading replaces entries rather than
''' appending them.
''' </summary>
Public Class cAccounts
    Private _Services As AccountServicesCollection
    Private _index As Integer
    Private _Name As String 'Accountname
    Private _deviceindex As String
    ''' <summary>
    ''' Held as an Integer, unlike the String OutsideCallNr of cSettingsSender, so '0' and '00' both
    ''' load as 0.
    ''' </summary>
    Private _outsideCallNr As Integer
    Private _compose As Boolean
    Private _composeNr As Integer
    Private _appendLine As Boolean
    Private _appendchar As String
    ''' <summary>
    ''' Initialised so MSN is an empty list rather than Nothing before loadsettings runs.
    ''' </summary>
    Private _Msn As MSN_Collection = New MSN_Collection
    Private _sendernr As Integer

    Public Sub savesettings(ByVal xmldoc As XmlDocument, ByVal acc As cAccounts)

    End Sub

    ''' <summary>
    ''' Accname is spliced into XPath expressions as an element name, so it must be a valid XML
    ''' name; a space or a leading digit makes SelectNodes throw XPathException. Lookups take the
    ''' form '//Accname//X', matching X at any depth under any element of that name anywhere in the
    ''' document.
    ''' </summary>
    Public Sub loadsettings(ByVal xmldoc As XmlDocument, ByVal Accname As String)

        If IsNothing(xmldoc) = True Then Exit Sub

        ' Name is set before the existence check, so an account absent from the document still
        ' gets its Name while every other property keeps its previous value.
        Name = Accname
        Dim nodes As XmlNodeList = xmldoc.SelectNodes("//" & Accname)
        ' No element carries this account's name, so Services and MSN are left untouched.
        If nodes.Count = 0 Then Exit Sub

        ' Once the account element exists, every scalar lookup below is unguarded, and a missing
        ' child element throws NullReferenceException and stops the load.
        Dim aDevidx As String = xmldoc.SelectSingleNode("//" & Accname & "//" & "DeviceIndex").InnerText
        Dim aIndex As Integer = DeviceIndex
        Integer.TryParse(aDevidx, aIndex)
        DeviceIndex = aIndex
        Dim s As AccountServices
        Dim t As XmlNode
        ' Each Services element of the account becomes one entry of Services. Each must carry
        ' Type, Active, Name and Description attributes. A missing attribute, or text that cannot
        ' convert to Byte or Boolean, throws and ends the load.
        Services = New AccountServicesCollection
        ' Services elements are visited in document order, and each match adds one entry, so two
        ' Services elements give two entries.
        For Each t In xmldoc.SelectNodes("//" & Accname & "//Services")
            s = New AccountServices
            s.Type = t.Attributes("Type").InnerText
            s.Active = t.Attributes("Active").InnerText
            s.Name = t.Attributes("Name").InnerText
            s.Description = t.Attributes("Description").InnerText
            Services.Add(s)
        Next
        ' DeviceIndex ends as the raw element text, replacing the value converted from the parsed
        ' integer above; for example, '02' stays '02' rather than becoming '2'.
        DeviceIndex = xmldoc.SelectSingleNode("//" & Accname & "//" & "DeviceIndex").InnerText
        Dim aOutside As String = xmldoc.SelectSingleNode("//" & Accname & "//" & "OutsideCallNr").InnerText
        ' Non-numeric text, including an empty element, stores 0 through the property setter.
        Integer.TryParse(aOutside, OutsideCallNr)
        Dim aCompose As String = xmldoc.SelectSingleNode("//" & Accname & "//" & "Compose").InnerText
        Boolean.TryParse(aCompose, Compose)
        Dim aComposeNr As String = xmldoc.SelectSingleNode("//" & Accname & "//" & "ComposeNumber").InnerText
        ' '123' gives 123; anything that does not parse as Int32 gives 0.
        Integer.TryParse(aComposeNr, ComposeNr)
        Dim aAppLine As String = xmldoc.SelectSingleNode("//" & Accname & "//" & "Append").InnerText
        ' The Append element feeds AppendLine; only True or False in any case sets it, and
        ' anything else leaves False.
        Boolean.TryParse(aAppLine, AppendLine)
        AppendChar = xmldoc.SelectSingleNode("//" & Accname & "//" & "AppendChar").InnerText

        ' The account's single MSN element goes to senderNr, not to the MSN property, which holds
        ' the MSNList entries built below.
        Dim aSender As String = xmldoc.SelectSingleNode("//" & Accname & "//" & "MSN").InnerText
        Integer.TryParse(aSender, senderNr)
        ' The new collection drops entries from any earlier load before the MSNList elements are
        ' read.
        MSN = New MSN_Collection
        Dim n As XmlNode
        ' Each MSNList element needs User and MSN attributes; a missing one throws
        ' NullReferenceException, and a non-numeric MSN attribute makes TryParse write 0.
        For Each n In xmldoc.SelectNodes("//" & Accname & "//MSNList")
            Dim msnItem As cMsn = New cMsn
            msnItem.Username = n.Attributes("User").InnerText
            Integer.TryParse(n.Attributes("MSN").InnerText, msnItem.PrivateMSN)
            ' Username must be assigned before this call because it is passed in with the document
            ' and account name. The item is added only after the call returns, so an exception
            ' inside it leaves the item out of MSN.
            msnItem.loadsettings(xmldoc, Accname, msnItem.Username)
            MSN.Add(msnItem)
        Next
    End Sub


    ''' <summary>
    ''' Services is Nothing until loadsettings finds the account or a caller assigns it.
    ''' </summary>
    Public Property Services() As AccountServicesCollection
        Get
            Return _Services
        End Get
        Set(ByVal value As AccountServicesCollection)
            _Services = value
        End Set
    End Property

    ''' <summary>
    ''' loadsettings never sets Index; it stays 0 unless a caller assigns it.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a String even though loadsettings parses the element as an integer along the way.
    ''' </summary>
    Public Property DeviceIndex() As String
        Get
            Return _deviceindex
        End Get
        Set(ByVal value As String)
            _deviceindex = value
        End Set
    End Property

    Public Property OutsideCallNr() As Integer
        Get
            Return _outsideCallNr
        End Get
        Set(ByVal value As Integer)
            _outsideCallNr = value
        End Set
    End Property

    Public Property Compose() As Boolean
        Get
            Return _compose
        End Get
        Set(ByVal value As Boolean)
            _compose = value
        End Set
    End Property

    Public Property ComposeNr() As Integer
        Get
            Return _composeNr
        End Get
        Set(ByVal value As Integer)
            _composeNr = value
        End Set
    End Property

    Public Property AppendLine() As Boolean
        Get
            Return _appendLine
        End Get
        Set(ByVal value As Boolean)
            _appendLine = value
        End Set
    End Property

    Public Property AppendChar() As String
        Get
            Return _appendchar
        End Get
        Set(ByVal value As String)
            _appendchar = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts Nothing; loadsettings assigns a new collection whenever the account
    ''' element is found.
    ''' </summary>
    Public Property MSN() As MSN_Collection
        Get
            Return _Msn
        End Get
        Set(ByVal value As MSN_Collection)
            _Msn = value
        End Set
    End Property

    Public Property senderNr() As Integer
        Get
            Return _sendernr
        End Get
        Set(ByVal value As Integer)
            _sendernr = value
        End Set
    End Property
End Class
''' <summary>
''' Typed list of cAccounts; membership and order are whatever callers add.
''' </summary>
Public Class Account_collection
    Inherits List(Of cAccounts)
End Class


Public Class Routing_Collection
    Inherits List(Of Routing)
End Class
''' <summary>
''' One routing entry. Type and Direction are raw Byte codes with no meaning defined in this class,
''' and nothing ties Data to them.
''' </summary>
Public Class Routing
    Private _Type As Byte
    Private _Direction As Byte
    Private _Data As String
    Private _active As Boolean

    Public Property Type() As Byte
        Get
            Return _Type
        End Get
        Set(ByVal value As Byte)
            _Type = value
        End Set
    End Property

    Public Property Direction() As Byte
        Get
            Return _Direction
        End Get
        Set(ByVal value As Byte)
            _Direction = value
        End Set
    End Property

    Public Property Data() As String
        Get
            Return _Data
        End Get
        Set(ByVal value As String)
            _Data = value
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            _active = value
        End Set
    End Property
End Class
''' <summary>
''' Typed list of cMsn behind cAccounts.MSN; loadsettings adds entries in the document order of
''' MSNList elements.
''' </summary>
Public Class MSN_Collection
    Inherits List(Of cMsn)
End Class
End Namespace
