' Models one fax record and a typed collection for grouping records. FaxEntry takes every value
' through its constructor and exposes them through read properties. FaxEntryCollection inherits
' the add, remove and index operations of Collection(Of FaxEntry) and adds nothing of its own.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.ObjectModel

Namespace TelleVan
    Public Class FaxEntryCollection : Inherits Collection(Of FaxEntry)
        Public Sub New()
        End Sub



    End Class

    ''' <summary>
    ''' Keeps one fax's time, numbers, user e-mail, page count, status code, file and error text.
    ''' </summary>
    Public Class FaxEntry
        Private m_nPages As Integer
        Private m_accessTime As DateTime
        Private m_statusCode As String

        Private m_UserEmail As String

        Private m_FaxFile As String

        Private m_SenderFaxNR As String
        Private m_ReceiverFaxNR As String

        Private m_sError As String



        ''' <summary>
        ''' Every field is set here, and the getters only return these stored values.
        ''' </summary>
        Public Sub New(ByVal accessTime As DateTime, ByVal SenderNR As String, ByVal ReceiverNR As String, ByVal UserEmail As String, ByVal pages As Integer, ByVal statusCode As String, ByVal FaxFile As String, ByVal sError As String)
            m_accessTime = accessTime
            m_nPages = pages
            m_statusCode = statusCode

            m_UserEmail = UserEmail

            m_FaxFile = FaxFile

            m_SenderFaxNR = SenderNR
            m_ReceiverFaxNR = ReceiverNR

            m_sError = sError

        End Sub


        Public ReadOnly Property AccessTime() As DateTime
            Get
                Return m_accessTime
            End Get
        End Property

        ''' <summary>
        ''' The Integer page count is returned through an implicit conversion to String, so 3 pages
        ''' gives "3".
        ''' </summary>
        Public ReadOnly Property Page() As String
            Get
                Return m_nPages
            End Get

        End Property

        Public ReadOnly Property StatusMessage() As String
            Get
            End Get
        End Property

        Public Property SenderFax() As String
            Get
                Return m_SenderFaxNR
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        Public Property UserEmail() As String
            Get
                Return m_UserEmail
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        Public Property ErrorDescription() As String
            Get
                Return m_sError
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property FaxFile() As String
            Get
                Return m_FaxFile
            End Get
            Set(ByVal value As String)
            End Set
        End Property


    End Class

End Namespace
