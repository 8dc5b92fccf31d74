Imports System
Imports System.Xml
Imports EDV_Xml
Namespace TelleVan


''' <summary>
''' Holds per-MSN fax options: headline, cover page, the numeric MSN, a user name and a collection
''' of routing entries. Only the three-argument loadsettings fills them, from one MSNList element of
''' an XML document.
''' </summary>
Public Class cMsn

    Private _Username As String
    Public Property Username() As String
        Get
            Return _Username
        End Get
        Set(ByVal Value As String)
            _Username = Value
        End Set
    End Property

    Private _useHeadline As Boolean
    Public Property UseHeadline() As Boolean
        Get
            Return _useHeadline
        End Get
        Set(ByVal Value As Boolean)
            _useHeadline = Value
        End Set
    End Property

    Private _Routing As Routing_Collection
    Public Property Routing() As Routing_Collection
        Get
            Return _Routing
        End Get
        Set(ByVal Value As Routing_Collection)
            _Routing = Value
        End Set
    End Property

    Private _UseCoverpage As Boolean
    Public Property UseCoverpage() As Boolean
        Get
            Return _UseCoverpage
        End Get
        Set(ByVal Value As Boolean)
            _UseCoverpage = Value
        End Set
    End Property

    Private _Coverpage As String
    Public Property Coverpage() As String
        Get
            Return _Coverpage
        End Get
        Set(ByVal Value As String)
            _Coverpage = Value
        End Set
    End Property

    Private _prMSN As Integer
    Public Property PrivateMSN() As Integer
        Get
            Return _prMSN
        End Get
        Set(ByVal Value As Integer)
            _prMSN = Value
        End Set
    End Property

    Private _Headline As String
    Public Property Headline() As String
        Get
            Return _Headline
        End Get
        Set(ByVal Value As String)
            _Headline = Value
        End Set
    End Property

    Public Sub loadsettings(ByVal accountindex As Int16)

    End Sub

    ''' <summary>
    ''' Fills every property from the MSNList element whose User attribute equals msnname and that
    ''' lies anywhere below an element named accountname. A Nothing document leaves the object
    ''' unchanged.
    ''' </summary>
    Public Sub loadsettings(ByVal xmldoc As XmlDocument, ByVal accountname As String, ByVal msnname As String)
        If IsNothing(xmldoc) Then
            Exit Sub
        Else
            ' Each query joins "//" + accountname + "//MSNList [@User = '" + msnname + "']/" with
            ' a child name. For accountname "Acc1" and msnname "Office", this gives
            ' "//Acc1//MSNList [@User = 'Office']/UseHeadline". A missing node makes
            ' SelectSingleNode return Nothing, so InnerText throws and the remaining properties
            ' are not loaded. CBool accepts "True"/"False" or numeric text, where "0" gives False.
            Me.UseHeadline = CBool(xmldoc.SelectSingleNode("//" + accountname + "//MSNList [@User = '" + msnname + "']/UseHeadline").InnerText)
            Me.Headline = xmldoc.SelectSingleNode("//" + accountname + "//MSNList [@User = '" + msnname + "']/Headline").InnerText
            Me.UseCoverpage = CBool(xmldoc.SelectSingleNode("//" + accountname + "//MSNList [@User = '" + msnname + "']/UseCoverpage").InnerText)
            Me.Coverpage = xmldoc.SelectSingleNode("//" + accountname + "//MSNList [@User = '" + msnname + "']/Coverpage").InnerText
            ' The MSN comes from an attribute rather than a child element. CInt throws on
            ' non-numeric text and drops leading zeros, so "0301" is stored as 301.
            Me.PrivateMSN = CInt(xmldoc.SelectSingleNode("//" + accountname + "//MSNList [@User = '" + msnname + "']/@MSN").InnerText)
            ' Username is read back from the same User attribute that selected the node, so it
            ' equals msnname whenever the node was found.
            Me.Username = xmldoc.SelectSingleNode("//" + accountname + "//MSNList [@User = '" + msnname + "']/@User").InnerText
            ' A new collection replaces any earlier one, so loading the same object twice does not
            ' accumulate routes.
            Me.Routing = New Routing_Collection

            ' Adds one Routing per Routing child, in document order; no children leave the
            ' collection empty. Each child needs Data, Type, Direction and Active attributes,
            ' because a missing attribute yields Nothing and InnerText then throws.
            For Each node As XmlNode In xmldoc.SelectNodes("//" + accountname + "//MSNList [@User = '" + msnname + "']/Routing")
                Dim oRouting As New Routing
                oRouting.Data = node.Attributes("Data").InnerText
                ' CByte requires 0..255; text such as "300" throws an OverflowException, and so
                ' does Direction on the next line.
                oRouting.Type = CByte(node.Attributes("Type").InnerText)
                oRouting.Direction = CByte(node.Attributes("Direction").InnerText)
                oRouting.Active = CBool(node.Attributes("Active").InnerText)
                Me.Routing.Add(oRouting)

            Next

        End If

    End Sub
End Class

''' <summary>
''' Class for all settings regarding to the Mail2Fax module
''' </summary>
Public Class cMail2Fax
    Private _Servername As String
    Private _Port As Integer
    Private _activatePolling As Boolean
    Private _Benutzer As String
    Private _Passwort As String
    Private _Intervall As Integer
    Private _useFiltering As Boolean
    Private _AllowedDomainname As String
    Private _ignoreText As Boolean

    Public Sub loadData(ByVal xmldoc As XmlDocument)

    End Sub

    Public Property servername() As String
        Get
            Return _Servername
        End Get
        Set(ByVal Value As String)
            _Servername = Value
        End Set
    End Property
    Public Property Port() As Integer
        Get
            Return _Port
        End Get
        Set(ByVal Value As Integer)
            _Port = Value
        End Set
    End Property
    Public Property ActivatePolling() As Boolean
        Get
            Return _activatePolling
        End Get
        Set(ByVal Value As Boolean)
            _activatePolling = Value
        End Set
    End Property
    Public Property Benutzer() As String
        Get
            Return _Benutzer
        End Get
        Set(ByVal Value As String)
            _Benutzer = Value
        End Set
    End Property
    Public Property Passwort() As String
        Get
            Return _Passwort
        End Get
        Set(ByVal Value As String)
            _Passwort = Value
        End Set
    End Property
    Public Property intervall() As Integer
        Get
            Return _Intervall
        End Get
        Set(ByVal Value As Integer)
            _Intervall = Value
        End Set
    End Property
    Public Property UseFiltering() As Boolean
        Get
            Return _useFiltering
        End Get
        Set(ByVal Value As Boolean)
            _useFiltering = Value
        End Set
    End Property

    Public Property AllowedDomainname() As String
        Get
            Return _AllowedDomainname
        End Get
        Set(ByVal Value As String)
            _AllowedDomainname = Value
        End Set
    End Property
    Public Property IgnoreText() As Boolean
        Get
            Return _ignoreText
        End Get
        Set(ByVal Value As Boolean)
            _ignoreText = Value
        End Set
    End Property

End Class


''' <summary>
''' Holds settings for outgoing faxes. loadData fills only eight of the properties. The rest
''' (ISDNProtokoll, Port, AnonymousClients, UseAllIP, IP, BildFormat, Format, SendNotification) keep
''' their defaults of 0, False or Nothing unless a caller sets them.
''' </summary>
Public Class cSenderSettings

    Private _Countrycode As Integer
    Private _Amtsholung As Integer
    Private _Sendernumber As Integer
    Private _AppendToSendernumber As Boolean
    Private _Sendernumber_Präfix As Integer
    Private _AppendtoReceiverNumber As Boolean
    Private _ReceiverNumber_Präfix As String
    Private _Uebermittlungstyp As Byte
    Private _ISDNProtokoll As Byte
    Private _Port As Integer
    Private _anonymousClients As Boolean
    Private _useAllIp As Boolean
    Private _IP As String
    Private _BildFormat As Byte
    Private _Format As Byte
    Private _sendNotification As Boolean
    ''' <summary>
    ''' Each "//Name" query matches that element anywhere in the document, and SelectSingleNode
    ''' takes the first match in document order. A missing element makes InnerText throw mid-way, so
    ''' properties assigned before it keep their new values and later ones keep their old ones.
    ''' </summary>
    Public Sub loadData(ByVal xmldoc As XmlDocument)
        ' CShort restricts the text to -32768..32767 even though Countrycode is an Integer. For
        ' example, "49" is stored as 49.
        Me.Countrycode = CShort(xmldoc.SelectSingleNode("//CountyCode").InnerText)
        Me.Amtsholung = CInt(xmldoc.SelectSingleNode("//OutsideCallNr").InnerText)
        ' The numeric conversion drops leading zeros, so "0123" becomes 123, and values above
        ' 2147483647 throw.
        Me.Sendernumber = CInt(xmldoc.SelectSingleNode("//MSN").InnerText)
        ' CBool accepts "True"/"False" or numbers, where any non-zero number counts as True.
        Me.AppendtoSendernumber = CBool(xmldoc.SelectSingleNode("//Compose").InnerText)
        Me.Sendernumber_Präfix = CInt(xmldoc.SelectSingleNode("//ComposeNumber").InnerText)
        Me.AppendtoReceiverNumber = CBool(xmldoc.SelectSingleNode("//Append").InnerText)
        ' Kept as text, unlike the Integer prefix two lines above, so leading zeros and non-digit
        ' characters survive.
        Me.ReceiverNumber_Präfix = xmldoc.SelectSingleNode("//AppendChar").InnerText
        ' FaxType must fit in a Byte (0..255), otherwise CByte throws.
        Me.Uebermittlungstyp = CByte(xmldoc.SelectSingleNode("//FaxType").InnerText)

    End Sub


    Public Property Countrycode() As Integer
        Get
            Return _Countrycode
        End Get
        Set(ByVal Value As Integer)
            _Countrycode = Value
        End Set
    End Property

    Public Property Amtsholung() As Integer
        Get
            Return _Amtsholung
        End Get
        Set(ByVal Value As Integer)
            _Amtsholung = Value
        End Set
    End Property

    Public Property Sendernumber() As Integer
        Get
            Return _Sendernumber
        End Get
        Set(ByVal Value As Integer)
            _Sendernumber = Value
        End Set
    End Property

    Public Property AppendtoSendernumber() As Boolean
        Get
            Return _AppendToSendernumber
        End Get
        Set(ByVal Value As Boolean)
            _AppendToSendernumber = Value
        End Set
    End Property

    Public Property Sendernumber_Präfix() As Integer
        Get
            Return _Sendernumber_Präfix
        End Get
        Set(ByVal Value As Integer)
            _Sendernumber_Präfix = Value
        End Set
    End Property

    Public Property AppendtoReceiverNumber() As Boolean
        Get
            Return _AppendtoReceiverNumber
        End Get
        Set(ByVal Value As Boolean)
            _AppendtoReceiverNumber = Value
        End Set
    End Property

    Public Property ReceiverNumber_Präfix() As String
        Get
            Return _ReceiverNumber_Präfix
        End Get
        Set(ByVal Value As String)
            _ReceiverNumber_Präfix = Value
        End Set
    End Property
    Public Property Uebermittlungstyp() As Byte
        Get
            Return _Uebermittlungstyp
        End Get
        Set(ByVal Value As Byte)
            _Uebermittlungstyp = Value
        End Set
    End Property
    Public Property ISDNProtokoll() As Byte
        Get
            Return _ISDNProtokoll
        End Get
        Set(ByVal Value As Byte)
            _ISDNProtokoll = Value
        End Set
    End Property

    Public Property Port() As Integer
        Get
            Return _Port
        End Get
        Set(ByVal Value As Integer)
            _Port = Value
        End Set
    End Property

    Public Property AnonymousClients() As Boolean
        Get
            Return _anonymousClients
        End Get
        Set(ByVal Value As Boolean)
            _anonymousClients = Value
        End Set
    End Property

    Public Property UseAllIP() As Boolean
        Get
            Return _useAllIp
        End Get
        Set(ByVal Value As Boolean)
            _useAllIp = Value
        End Set
    End Property

    Public Property IP() As String
        Get
            Return _IP
        End Get
        Set(ByVal Value As String)
            _IP = Value
        End Set
    End Property

    Public Property BildFormat() As Byte
        Get
            Return _BildFormat
        End Get
        Set(ByVal Value As Byte)
            _BildFormat = Value
        End Set
    End Property

    Public Property Format() As Byte
        Get
            Return _Format
        End Get
        Set(ByVal Value As Byte)
            _Format = Value
        End Set
    End Property

    Public Property SendNotification() As Boolean
        Get
            Return _sendNotification
        End Get
        Set(ByVal Value As Boolean)
            _sendNotification = Value
        End Set
    End Property

End Class


''' <summary>
''' Holds settings for incoming faxes. loadData reads only DisableReceiver and EmailAll; every other
''' property keeps its default unless a caller assigns it.
''' </summary>
Public Class cReceiverSettings

    Private _disableReceiving As Boolean
    ''' <summary>
    ''' Both queries take the first element of that name anywhere in the document. A missing
    ''' DisableReceiver throws before email is touched.
    ''' </summary>
    Public Sub loadData(ByVal xmldoc As XmlDocument)
        Me.DisableReceiving = CBool(xmldoc.SelectSingleNode("//DisableReceiver").InnerText)
        Me.email = xmldoc.SelectSingleNode("//EmailAll").InnerText
    End Sub

    Public Property DisableReceiving() As Boolean
        Get
            Return _disableReceiving
        End Get
        Set(ByVal Value As Boolean)
            _disableReceiving = Value
        End Set
    End Property

    Private _email As String
    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal Value As String)
            _email = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Byte, so only 0..255 fits; the same holds for Bildformat, Emailformat and DPI
    ''' below.
    ''' </summary>
    Private _Verbindungssignal As Byte
    Public Property Verbindungssignal() As Byte
        Get
            Return _Verbindungssignal
        End Get
        Set(ByVal Value As Byte)
            _Verbindungssignal = Value
        End Set
    End Property

    Private _notAcceptwithoutSenderkennung As Boolean
    Public Property NotAcceptwithoutSenderkennung() As Boolean
        Get
            Return _notAcceptwithoutSenderkennung
        End Get
        Set(ByVal Value As Boolean)
            _notAcceptwithoutSenderkennung = Value
        End Set
    End Property

    Private _delivertoPrinter As Boolean
    Public Property DelivertoPrinter() As Boolean
        Get
            Return _delivertoPrinter
        End Get
        Set(ByVal Value As Boolean)
            _delivertoPrinter = Value
        End Set
    End Property

    Private _SelectedPrinter As String
    Public Property SelectedPrinter() As String
        Get
            Return _SelectedPrinter
        End Get
        Set(ByVal Value As String)
            _SelectedPrinter = Value
        End Set
    End Property

    Private _SentFaxesDirectory As String
    Public Property SentFaxesDirectory() As String
        Get
            Return _SentFaxesDirectory
        End Get
        Set(ByVal Value As String)
            _SentFaxesDirectory = Value
        End Set
    End Property

    Private _Bildformat As Byte
    Public Property Bildformat() As Byte
        Get
            Return _Bildformat
        End Get
        Set(ByVal Value As Byte)
            _Bildformat = Value
        End Set
    End Property

    Private _Emailformat As Byte
    Public Property Emailformat() As Byte

        Get
            Return _Emailformat
        End Get
        Set(ByVal Value As Byte)
            _Emailformat = Value
        End Set
    End Property

    Private _DPI As Byte
    Public Property DPI() As Byte

        Get
            Return _DPI
        End Get
        Set(ByVal Value As Byte)
            _DPI = Value
        End Set
    End Property

End Class


''' <summary>
''' A plain holder for Betreff, SMTP, Port, Absender, Authentication, username and passwort. Nothing
''' in this class loads, checks or combines the values.
''' </summary>
Public Class cFaxatMail

    Private _Betreff As String
    Public Property Betreff() As String
        Get
            Return _Betreff
        End Get
        Set(ByVal Value As String)
            _Betreff = Value
        End Set
    End Property

    Private _exchangeNumber As Boolean
    Public Property ExchangeNumber() As Boolean
        Get
            Return _exchangeNumber
        End Get
        Set(ByVal Value As Boolean)
            _exchangeNumber = Value
        End Set
    End Property


    Private _SMTP As String
    Public Property SMTP() As String
        Get
            Return _SMTP
        End Get
        Set(ByVal Value As String)
            _SMTP = Value
        End Set
    End Property

    ''' <summary>
    ''' Int16 holds only -32768..32767. Under implicit conversion, assigning a wider number above
    ''' that range throws an OverflowException.
    ''' </summary>
    Private _Port As Int16
    Public Property Port() As Int16
        Get
            Return _Port
        End Get
        Set(ByVal Value As Int16)
            _Port = Value
        End Set
    End Property

    Private _Absender As String
    Public Property Absender() As String
        Get
            Return _Absender
        End Get
        Set(ByVal Value As String)
            _Absender = Value
        End Set
    End Property

    ''' <summary>
    ''' Byte-valued, 0..255.
    ''' </summary>
    Private _Authentication As Byte
    Public Property Authentication() As Byte
        Get
            Return _Authentication
        End Get
        Set(ByVal Value As Byte)
            _Authentication = Value
        End Set
    End Property
    Private _username As String
    Public Property username() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property

    Private _passwort As String
    Public Property passwort() As String
        Get
            Return _passwort
        End Get
        Set(ByVal Value As String)
            _passwort = Value
        End Set
    End Property

End Class

Public Class cDrucker

End Class
Public Class cDateisystem

End Class


''' <summary>
''' A holder for logging and archiving options with no loading code of its own. Limitlogs and
''' MaxLogSize, and ActivateArchiving and ArchivingIntervall, sit side by side as switch-and-value
''' pairs.
''' </summary>
Public Class cLogs_und_archivierung
    Private _limitLogs As Boolean
    Public Property Limitlogs() As Boolean
        Get
            Return _limitLogs
        End Get
        Set(ByVal Value As Boolean)
            _limitLogs = Value
        End Set
    End Property

    Private _MaxLogSize As Integer
    Public Property MaxLogSize() As Integer
        Get
            Return _MaxLogSize
        End Get
        Set(ByVal Value As Integer)
            _MaxLogSize = Value
        End Set
    End Property

    Private _ServicesLogging As Boolean
    Public Property ServicesLogging() As Boolean
        Get
            Return _ServicesLogging
        End Get
        Set(ByVal Value As Boolean)
            _ServicesLogging = Value
        End Set
    End Property

    Private _HardwareLayer As Boolean
    Public Property HardwareLayer() As Boolean
        Get
            Return _HardwareLayer
        End Get
        Set(ByVal Value As Boolean)
            _HardwareLayer = Value
        End Set
    End Property
    ''' <summary>
    ''' Byte-valued, 0..255; ArchivingIntervall below has the same range.
    ''' </summary>
    Private _LoggingLevel As Byte
    Public Property LoggingLevel() As Byte
        Get
            Return _LoggingLevel
        End Get
        Set(ByVal Value As Byte)
            _LoggingLevel = Value
        End Set
    End Property
    Private _activateArchiving As Boolean
    Public Property ActivateArchiving() As Boolean
        Get
            Return _activateArchiving
        End Get
        Set(ByVal Value As Boolean)
            _activateArchiving = Value
        End Set
    End Property

    Private _ArchivingIntervall As Byte
    Public Property ArchivingIntervall() As Byte
        Get
            Return _ArchivingIntervall
        End Get
        Set(ByVal Value As Byte)
            _ArchivingIntervall = Value
        End Set
    End Property

    Private _ArchivingDirectory As String
    Public Property ArchivingDirectory() As String
        Get
            Return _ArchivingDirectory
        End Get
        Set(ByVal Value As String)
            _ArchivingDirectory = Value
        End Set
    End Property


    Private _deleteFilesafterArchiving As Boolean
    Public Property DeleteFilesAfterArchiving() As Boolean
        Get
            Return _deleteFilesafterArchiving
        End Get
        Set(ByVal Value As Boolean)
            _deleteFilesafterArchiving = Value
        End Set
    End Property

    Private _DeleteSFFandkeepConverted As Boolean
    Public Property DeleteSFFandkeepConverted() As Boolean
        Get
            Return _DeleteSFFandkeepConverted
        End Get
        Set(ByVal Value As Boolean)
            _DeleteSFFandkeepConverted = Value
        End Set
    End Property


    Private _createdailySubdirectories As Boolean
    Public Property CreatedailySubdirectories() As Boolean
        Get
            Return _createdailySubdirectories
        End Get
        Set(ByVal Value As Boolean)
            _createdailySubdirectories = Value
        End Set
    End Property


End Class


''' <summary>
''' Two independent Boolean switches, both False by default.
''' </summary>
Public Class cFaxAbruf

    Private _activateFaxPolling As Boolean
    Public Property ActivateFaxPolling() As Boolean
        Get
            Return _activateFaxPolling
        End Get
        Set(ByVal Value As Boolean)
            _activateFaxPolling = Value
        End Set
    End Property

    Private _activateFaxReceive As Boolean
    Public Property ActivateFaxReceive() As Boolean
        Get
            Return _activateFaxReceive
        End Get
        Set(ByVal Value As Boolean)
            _activateFaxReceive = Value
        End Set
    End Property




End Class

''' <summary>
''' Pairs an Integer Number with a Datei string. As an Integer, Number loses leading zeros, so
''' "0301" is stored as 301, and it tops out at 2147483647.
''' </summary>
Public Class cReceivernumbers
    Private _Number As Integer
    Public Property Number() As Integer
        Get
            Return _Number
        End Get
        Set(ByVal Value As Integer)
            _Number = Value
        End Set
    End Property

    Private _Datei As String
    Public Property Datei() As String
        Get
            Return _Datei
        End Get
        Set(ByVal Value As String)
            _Datei = Value
        End Set
    End Property


End Class


''' <summary>
''' Pairs a Senderkennung string with a Datei string, both kept as text exactly as assigned.
''' </summary>
Public Class cSenderkennung

    Private _Senderkennung As String
    Public Property Senderkennung() As String
        Get
            Return _Senderkennung
        End Get
        Set(ByVal Value As String)
            _Senderkennung = Value
        End Set
    End Property


    Private _Datei As String

    Public Property Datei() As String
        Get
            Return _Datei
        End Get
        Set(ByVal Value As String)
            _Datei = Value
        End Set
    End Property

End Class


''' <summary>
''' A holder for reporting and database values. Nothing here loads them or keeps them in step with
''' the shared values in Config.
''' </summary>
Public Class cGlobalReportingSettings
    Private _FirmenName As String
    Public Property Firmenname() As String
        Get
            Return _FirmenName
        End Get
        Set(ByVal Value As String)
            _FirmenName = Value
        End Set
    End Property

    ''' <summary>
    ''' An Integer, so a number such as "0301" is held as 301, and values above 2147483647 do not
    ''' fit.
    ''' </summary>
    Private _FaxNumber As Integer
    Public Property FaxNumber() As Integer
        Get
            Return _FaxNumber
        End Get
        Set(ByVal Value As Integer)
            _FaxNumber = Value
        End Set
    End Property


    Private _DatabaseToUse As Byte
    Public Property DatabaseToUse() As Byte
        Get
            Return _DatabaseToUse
        End Get
        Set(ByVal Value As Byte)
            _DatabaseToUse = Value
        End Set
    End Property


    Private _DatabasePath As String
    Public Property DatabasePath() As String
        Get
            Return _DatabasePath
        End Get
        Set(ByVal Value As String)
            _DatabasePath = Value
        End Set
    End Property


    Private _SQLDBuser As String
    Public Property SQLDBUser() As String
        Get
            Return _SQLDBuser
        End Get
        Set(ByVal Value As String)
            _SQLDBuser = Value
        End Set
    End Property

    Private _SQLDBPass As String
    Public Property SQLDBPass() As String
        Get
            Return _SQLDBPass
        End Get
        Set(ByVal Value As String)
            _SQLDBPass = Value
        End Set
    End Property


    Private _SQLServerName As String
    Public Property SQLServerName() As String
        Get
            Return _SQLServerName
        End Get
        Set(ByVal Value As String)
            _SQLServerName = Value
        End Set
    End Property


    Private _DatabaseName As String
    Public Property DatabaseName() As String
        Get
            Return _DatabaseName
        End Get
        Set(ByVal Value As String)
            _DatabaseName = Value
        End Set
    End Property

    Private _port As Integer
    Public Property Port() As Integer
        Get
            Return _port
        End Get
        Set(ByVal Value As Integer)
            _port = Value
        End Set
    End Property

End Class


Public Class cAdressbuch
    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Private _Email As String
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal Value As String)
            _Email = Value
        End Set
    End Property

    Private _FaxNr As Integer
    Public Property FaxNr() As Integer
        Get
            Return _FaxNr
        End Get
        Set(ByVal Value As Integer)
            _FaxNr = Value
        End Set
    End Property


    Private _Firma As String
    Public Property Firma() As String
        Get
            Return _Firma
        End Get
        Set(ByVal Value As String)
            _Firma = Value
        End Set
    End Property


End Class


''' <summary>
''' Cluster options: a Byte mode and a Byte limit (each 0..255), one server address with an Int16
''' port, a notification string and a private list of cluster servers.
''' </summary>
Public Class cClustersettings

    Private _KindOfServerToUseAs As Byte
    Public Property KindOfServerToUseAs() As Byte
        Get
            Return _KindOfServerToUseAs
        End Get
        Set(ByVal Value As Byte)
            _KindOfServerToUseAs = Value
        End Set
    End Property

    Private _Belastungsgrenze As Byte
    Public Property Belastungsgrenze() As Byte
        Get
            Return _Belastungsgrenze
        End Get
        Set(ByVal Value As Byte)
            _Belastungsgrenze = Value
        End Set
    End Property

    Private _ServerIP As String
    Public Property ServerIP() As String
        Get
            Return _ServerIP
        End Get
        Set(ByVal Value As String)
            _ServerIP = Value
        End Set
    End Property


    ''' <summary>
    ''' Int16, so only -32768..32767 fits.
    ''' </summary>
    Private _ServerPort As Int16
    Public Property ServerPort() As Int16
        Get
            Return _ServerPort
        End Get
        Set(ByVal Value As Int16)
            _ServerPort = Value
        End Set
    End Property

    Private _Benachrichtigung As String
    Public Property Benachrichtigung() As String
        Get
            Return _Benachrichtigung
        End Get
        Set(ByVal Value As String)
            _Benachrichtigung = Value
        End Set
    End Property

    ''' <summary>
    ''' Created empty along with each instance, so it is never Nothing.
    ''' </summary>
    Private ServerCollection As New List(Of cCluster_Servers)



End Class


''' <summary>
''' One cluster member address, with the IP kept as text and an Int16 port (-32768..32767). It is
''' the element type of ServerCollection.
''' </summary>
Public Class cCluster_Servers

    Private _ServerIP As String
    Public Property ServerIP() As String
        Get
            Return _ServerIP
        End Get
        Set(ByVal Value As String)
            _ServerIP = Value
        End Set
    End Property

    Private _ServerPort As Int16
    Public Property ServerPort() As Int16
        Get
            Return _ServerPort
        End Get
        Set(ByVal Value As Int16)
            _ServerPort = Value
        End Set
    End Property

End Class


''' <summary>
''' Holds path strings exactly as assigned, without normalizing them, adding separators or checking
''' that they exist.
''' </summary>
Public Class cClusterListSettings
    Private _Adressbuchpfad As String
    Public Property Adressbuchpfad() As String
        Get
            Return _Adressbuchpfad
        End Get
        Set(ByVal Value As String)
            _Adressbuchpfad = Value
        End Set
    End Property

    Private _ReceiverNumberPath As String
    Public Property ReceiverNumberPath() As String
        Get
            Return _ReceiverNumberPath
        End Get
        Set(ByVal Value As String)
            _ReceiverNumberPath = Value
        End Set
    End Property

    Private _SenderNummernpfad As String
    Public Property Sendernummernpfad() As String
        Get
            Return _SenderNummernpfad
        End Get
        Set(ByVal Value As String)
            _SenderNummernpfad = Value
        End Set
    End Property

    Private _Weiterleitungspfad As String
    Public Property Weiterleitungspfad() As String
        Get
            Return _Weiterleitungspfad
        End Get
        Set(ByVal Value As String)
            _Weiterleitungspfad = Value
        End Set
    End Property

    Private _FaxAbrufPfad As String
    Public Property FaxAbrufPfad() As String
        Get
            Return _FaxAbrufPfad
        End Get
        Set(ByVal Value As String)
            _FaxAbrufPfad = Value
        End Set
    End Property

    Private _ClusterPfad As String
    Public Property ClusterPfad() As String
        Get
            Return _ClusterPfad
        End Get
        Set(ByVal Value As String)
            _ClusterPfad = Value
        End Set
    End Property

End Class

End Namespace
