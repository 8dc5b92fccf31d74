Imports System.Data.SqlClient

''' <summary>
''' Opens the fax log database for Config.GetUserEmailbyID: ConnectDatabase opens a SqlClient
''' connection on ConnectionString.
''' </summary>
Public Class DataAccess
    Public ConnectionString As String
    Private Connection As SqlConnection

    Public Sub ConnectDatabase()
        Connection = New SqlConnection(ConnectionString)
        Connection.Open()
    End Sub
End Class
