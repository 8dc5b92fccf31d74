' Builds an XML method call from a method name, an action value and an optional second value,
' posts it to the server address held in Global_Settings.StoredData, and keeps the parsed XML
' reply for lookups. Callers first fill XMLRequest with AddParameter, which rebuilds it through
' create_RequestXML, or with AddSetParameter, which takes ready-made XML. They then send it with
' tcpConnect, which writes a hand-built HTTP POST on a raw socket, or with connect, which uses
' HttpWebRequest. Both store the reply in XMLResponse for getExactValue to search. Both catch
' their own exceptions, count them and keep the text for GetLastError.
#Region " Imports "
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.DataTable
Imports System.Data.OleDb
Imports System.Xml
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Security.cryptography
#End Region

''' <summary>
''' Holds one request/response pair at a time: each build replaces XMLRequest and each successful
''' send replaces XMLResponse.
''' </summary>
Public Class SettingsManagerClient
#Region " Declarations "
    ''' <summary>
    ''' Each instance keeps its own request, response and last error.
    ''' </summary>
    Private m_strLastError As String
    ''' <summary>
    ''' Raised by the catch blocks of both send methods and cleared only by the constructor.
    ''' </summary>
    Private errcount As Int16 = 0
    Private _XMLrequest As XmlDocument
    Private _XMLresponse As XmlDocument
    Public Property XMLRequest As XmlDocument
        Get
            Return _XMLrequest
        End Get
        Set(value As XmlDocument)
            _XMLrequest = value
        End Set
    End Property
    Public Property XMLResponse As XmlDocument
        Get
            Return _XMLresponse
        End Get
        Set(value As XmlDocument)
            _XMLresponse = value
        End Set
    End Property
    ''' <summary>
    ''' Written by create_RequestXML as the text of the first param value, while _MethodName becomes
    ''' the methodName element.
    ''' </summary>
    Private _method As String
    Private _MethodName As String
    Private _valuename As String
    Private _value As String
    Private _isconnected As Boolean
    ''' <summary>
    ''' stores the actions (GET/SET)for the method
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Method As String
        Get
            Return _method
        End Get
        Set(value As String)
            _method = value
        End Set
    End Property
    ''' <summary>
    ''' stores the parameters for the method
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MethodName As String
        Get
            Return _MethodName
        End Get
        Set(value As String)
            _MethodName = value
        End Set
    End Property
    ''' <summary>
    ''' stores the parametervaluename of the SET parameters
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ParamValueName As String
        Get
            Return _valuename
        End Get
        Set(value As String)
            _valuename = value
        End Set
    End Property
    ''' <summary>
    ''' stores the parametervalue of the SET methods
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ParamValue As String
        Get
            Return _value
        End Get
        Set(value As String)
            _value = value
        End Set
    End Property
    Public Property IsConnected As Boolean
        Get
            Return _isconnected
        End Get
        Set(value As Boolean)
            _isconnected = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Both send methods read XMLRequest.InnerXml first, so sending before a request is built
    ''' throws inside their Try and they return False.
    ''' </summary>
    Sub New()

        errcount = 0
        m_strLastError = Nothing
        XMLResponse = Nothing
        XMLRequest = Nothing
    End Sub
    ''' <summary>
    ''' Returns True only when a reply arrived and parsed as XML; a connect, read or parse failure
    ''' is caught and gives False.
    ''' </summary>
    Public Function tcpConnect() As Boolean
        Dim tcpclient As New Net.Sockets.TcpClient
        Dim netstream As Net.Sockets.NetworkStream = Nothing
        Try
            Dim ipaddress As String
            Dim port As Integer

            Dim response As XmlDocument = Nothing
            Dim sending As String
            Dim strRequest As StringBuilder

            ' The address is read again on every call, so a change to the stored server or port
            ' applies to the next send.
            ipaddress = Global_Settings.StoredData.CurrentServer
            port = Global_Settings.StoredData.CurrentServerport

            Dim myret As Boolean = False

            sending = XMLRequest.InnerXml

            strRequest = New StringBuilder
            strRequest.Append("POST / HTTP/1.1" & vbCrLf)
            strRequest.Append("User-Agent: 1.1 " & vbCrLf)
            strRequest.AppendFormat("Host: {0}:{1}" & vbCrLf, ipaddress, port)
            strRequest.Append("Content-Type: text/xml " & vbCrLf)
            ' Content-length is the byte count of the UTF-8 body. The blank line that follows ends
            ' the headers.
            strRequest.AppendFormat("Content-length: {0} " & vbCrLf & vbCrLf, Encoding.UTF8.GetByteCount(sending))
            strRequest.Append(sending)

            ' Turns off send coalescing so the whole request goes out at once.
            tcpclient.NoDelay = True
            tcpclient.Connect(ipaddress, port)
            netstream = tcpclient.GetStream()

            ' If the stream cannot both read and write, nothing is sent and myret stays False.
            If netstream.CanWrite And netstream.CanRead Then
                Dim sendbytes As [Byte]() = Encoding.UTF8.GetBytes(strRequest.ToString)
                netstream.Write(sendbytes, 0, sendbytes.Length)
                ' Reads the reply until the server closes the connection; it may come in several
                ' parts.
                Dim bytes(tcpclient.ReceiveBufferSize) As Byte
                Dim received As New MemoryStream
                Dim count As Integer = netstream.Read(bytes, 0, tcpclient.ReceiveBufferSize)
                Do While count > 0
                    received.Write(bytes, 0, count)
                    count = netstream.Read(bytes, 0, tcpclient.ReceiveBufferSize)
                Loop
                Dim strPacket As String
                strPacket = Encoding.UTF8.GetString(received.ToArray())
                ' Drops the HTTP status line and headers by cutting everything before the XML
                ' declaration, so "HTTP/1.1 200 OK" + CRLF + headers + CRLF + CRLF + "<?xml ..."
                ' keeps only the "<?xml ..." part. A reply with no declaration gives IndexOf -1,
                ' Remove throws, and the catch returns False.
                If (strPacket.StartsWith("<?xml") = False) Then
                    Dim mypos As Int16
                    mypos = strPacket.IndexOf("<?xml")
                    strPacket = strPacket.Remove(0, mypos)
                    ' Line breaks are removed only on this path; a reply that already starts with
                    ' the declaration keeps them.
                    strPacket = strPacket.Replace("" & vbCrLf, "")
                End If
                ' Parsed as (strPacket = Nothing) = False; VB compares Nothing equal to an empty
                ' string, so this branch runs only for a non-empty reply.
                If strPacket = Nothing = False Then
                    response = New XmlDocument
                    ' With no resolver, parsing does not fetch external DTDs or entities.
                    response.XmlResolver = Nothing
                    response.LoadXml(strPacket)
                    Me.XMLResponse = response
                    myret = True
                Else
                    myret = False
                End If

                If netstream.CanRead = False Then
                    tcpclient.Close()
                ElseIf netstream.CanWrite = False Then
                    tcpclient.Close()
                End If
            End If
            ' The stream and client are closed on the normal path here, and again in the catch
            ' when an exception ends the call early.
            netstream.Close()
            tcpclient.Close()
            Return myret
        Catch ex As Exception
            ' Counts this instance's failures.
            errcount += 1
            If netstream IsNot Nothing Then netstream.Close()
            tcpclient.Close()
            m_strLastError = ex.ToString()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' connects to the faxserver
    ''' </summary>
    ''' <returns>true if connected else false</returns>
    ''' <remarks></remarks>
    Public Function connect() As Boolean
        Dim ipaddress As String
        Dim port As Integer
        Dim request As HttpWebRequest
        Dim _Reader As StreamReader = Nothing
        Dim writer As StreamWriter
        Dim gotresponse As HttpWebResponse = Nothing
        Dim s As String
        Try
            request = Nothing
            s = XMLRequest.InnerXml
            ipaddress = Global_Settings.StoredData.CurrentServer
            port = Global_Settings.StoredData.CurrentServerport
            Dim u As New Uri("http://" & ipaddress & ":" & port.ToString)
            request = DirectCast(WebRequest.CreateDefault(u), HttpWebRequest)
            request.Headers.Clear()
            request.Method = "POST"
            request.ContentType = "text/xml"
            ' Asks for the connection to be closed after this exchange.
            request.KeepAlive = False
            request.Timeout = 2000
            ' A StreamWriter built on a stream writes UTF-8 without a byte-order mark, so this
            ' byte count matches what is written.
            request.ContentLength = Encoding.UTF8.GetByteCount(s)

            writer = New StreamWriter(request.GetRequestStream())
            writer.Write(s)
            ' Closing the writer ends the request body; GetResponse comes after it.
            writer.Close()
            gotresponse = DirectCast(request.GetResponse(), HttpWebResponse)

            _Reader = New StreamReader(gotresponse.GetResponseStream())
            Dim newresponse As New XmlDocument
            newresponse.XmlResolver = Nothing
            newresponse.LoadXml(_Reader.ReadToEnd)
            Me.XMLResponse = newresponse
            _Reader.Close()

            gotresponse.Close()
            Return True
        Catch ex As Exception
            errcount += 1
            Console.Write(ex.Message)
            m_strLastError = ex.ToString()
            If _Reader IsNot Nothing Then _Reader.Close()
            If gotresponse IsNot Nothing Then gotresponse.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Produces methodCall &gt; methodName (MethodName) and params holding one param whose value is
    ''' Method. A second param holding ParamValue is added only when that value is set. For example,
    ''' MethodName "Timeout", Method "SET" and ParamValue "30" give values "SET" then "30".
    ''' </summary>
    Public Sub create_RequestXML()
        Dim newrequest As XmlDocument
        Dim methodName_node As XmlNode 'the method
        Dim paramsnode As XmlNode ' the parameters
        Dim paramnode As XmlNode ' the actual parameter
        Dim paramsvaluenode As XmlNode 'if the performed action is set, the value of the parameter
        Dim root As XmlNode
        newrequest = New XmlDocument
        ' The root is created by parsing a fixed string, so the XPath lookup below always finds
        ' it.
        newrequest.LoadXml("<?xml version='1.0'?><methodCall></methodCall>")
        root = newrequest.SelectSingleNode("//methodCall")
        methodName_node = newrequest.CreateNode(XmlNodeType.Element, "", "methodName", "")
        methodName_node.InnerText = Me.MethodName
        root.AppendChild(methodName_node)
        paramsnode = newrequest.CreateNode(XmlNodeType.Element, "", "params", "")
        paramnode = newrequest.CreateNode(XmlNodeType.Element, "", "param", "")
        paramsvaluenode = newrequest.CreateNode(XmlNodeType.Element, "", "value", "")
        paramsvaluenode.InnerText = Me.Method
        paramnode.AppendChild(paramsvaluenode)
        paramsnode.AppendChild(paramnode)
        ' A Nothing ParamValue also compares equal to "", so it adds no second param either.
        If Me.ParamValue = "" = False Then
            paramnode = newrequest.CreateNode(XmlNodeType.Element, "", "param", "")
            paramsvaluenode = newrequest.CreateNode(XmlNodeType.Element, "", "value", "")
            paramsvaluenode.InnerText = Me.ParamValue
            paramnode.AppendChild(paramsvaluenode)
            paramsnode.AppendChild(paramnode)
        End If
        root.AppendChild(paramsnode)
        ' The whole previous request is replaced, not merged.
        Me.XMLRequest = newrequest

    End Sub
    Public Sub disconnect()
        Me.IsConnected = False
    End Sub
    ''' <summary>
    ''' <para>adds a method to be performed to the actual request</para>
    ''' </summary>
    ''' <param name="varMethod"></param>
    ''' <param name="varMethodName"></param>
    ''' <param name="varValue"></param>
    ''' <remarks></remarks>
    Public Function AddParameter(ByVal varMethod As String, ByVal varMethodName As String, Optional ByVal varValue As String = "") As Boolean
        ' An empty varValue clears the stored value, so a value from an earlier call never leaks
        ' into this request. The result is always True.
        Me.MethodName = varMethodName
        Me.Method = varMethod
        If Not varValue = "" Then
            Me.ParamValue = varValue
        Else
            Me.ParamValueName = String.Empty
            Me.ParamValue = String.Empty
        End If
        Me.create_RequestXML()
        Return True
    End Function
    ''' <summary>
    ''' The string must be a complete XML document; LoadXml throws on bad input and nothing here
    ''' catches it. The Method, MethodName and ParamValue properties are left unchanged.
    ''' </summary>
    Public Sub AddSetParameter(ByVal param As String)
        Dim newrequest As New XmlDocument
        newrequest.LoadXml(param)
        Me.XMLRequest = newrequest
    End Sub
    ''' <summary>
    ''' Scans every element that has non-empty text, in document order, and returns the text of the
    ''' element after the first one whose text equals parameter. For example, name "Port" followed
    ''' by value "5060" returns "5060". A response must be loaded, and the matched element needs a
    ''' following sibling. If nothing matches, the result is an empty string.
    ''' </summary>
    Public Function getExactValue(parameter As String) As String
        Dim returnvalue As String = String.Empty
        Dim tmpxml As XmlDocument
        Dim items As XmlNodeList
        tmpxml = Me.XMLResponse
        items = tmpxml.SelectNodes("//*[text() !='']")
        For Each node As XmlNode In items
            If node.InnerText = parameter Then
                returnvalue = node.NextSibling.InnerText
                Return returnvalue
            End If
        Next
        Return String.Empty
    End Function
    Public Function setConfigField(name As String, value As String) As Boolean

    End Function
    ''' <summary>
    ''' Holds the full exception text of the latest failed send, or Nothing if none has failed since
    ''' construction; a later success does not clear it.
    ''' </summary>
    Public Function GetLastError() As String
        Return m_strLastError
    End Function
End Class
Public Class RequestState
    'Holds state information for async request 
    'see: HttpWebRequest.BeginGetResponse. 
    Public request As WebRequest

    Public Sub New()
        request = Nothing
    End Sub
End Class
