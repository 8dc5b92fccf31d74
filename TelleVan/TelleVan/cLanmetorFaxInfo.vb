' Holds the version and server type strings of a fax server in two plain properties. Each property
' only reads or writes its own private field.
Namespace TelleVan
Public Class cLanmetorFaxInfo
    Private _Version As String
    Private _ServerType As String

    Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal Value As String)
            _Version = Value
        End Set
    End Property

    Public Property ServerType() As String
        Get
            Return _ServerType
        End Get
        Set(ByVal Value As String)
            _ServerType = Value
        End Set
    End Property
End Class
End Namespace
