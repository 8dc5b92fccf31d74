Imports Microsoft.Win32

Imports System
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient


Imports EDV_Isdn.Global_Settings

Public Class Config

    ''' <summary>
    ''' Shared caches, one copy for the whole process, each filled lazily by its getter. In VB, =
    ''' treats Nothing as equal to String.Empty, so a getter rereads its source while the field is
    ''' Nothing or empty and stops once it holds a non-empty value. Nothing in this class clears
    ''' them again.
    ''' </summary>
    Private Shared _path As String
    Private Shared _DatabaseType As String
    Private Shared _DatabasePath As String
    Private Shared _SQLServerName As String
    Private Shared _SQLUser As String
    Private Shared _SQLPass As String
    Private Shared _DBName As String

    ''' <summary>
    ''' Returns the folder that holds the XML settings file, with a trailing backslash, and caches
    ''' it in _path. A non-empty _app_path takes precedence. Otherwise the folder is derived from
    ''' the ImagePath value of the service's registry key.
    ''' </summary>
    Public Shared Function getFaxServerFolder() As String
        If _path = String.Empty Then
            If _app_path = String.Empty Then
                Try
                    Dim rkey As RegistryKey
                    ' OpenSubKey returns Nothing when the key is absent, so the GetValue call on
                    ' the next line then throws and control lands in the Catch.
                    rkey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\LanmetorFaxService")
                    Dim regFolder As String = rkey.GetValue("Imagepath").ToString()
                    rkey.Close()

                    ' Removes everything from the last backslash onward and appends one backslash
                    ' again. For example, "C:\Fax\Server.exe" becomes "C:\Fax\".
                    _path = regFolder.Remove(regFolder.LastIndexOf("\"), regFolder.Length - regFolder.LastIndexOf("\")) + "\"

                Catch ex As Exception
                    ' _path stays unset after a failure, so the function returns it unset. The
                    ' next call retries the registry and shows the box again.
                    MsgBox("No Fax Server installed")
                End Try
            Else
                ' For example, "D:\App" becomes "D:\App\".
                _path = _app_path & "\"
            End If
        End If

        Return _path
    End Function


    ''' <summary>
    ''' Reads the DatabaseType element once and caches it. When the settings file is missing, it
    ''' returns String.Empty without caching, so later calls check for the file again.
    ''' </summary>
    Public Shared Function getDatabaseType() As String
        If _DatabaseType = String.Empty Then
            If File.Exists(getFaxServerFolder() + "VisendoFaxServer.xml") Then

                Dim reader As New XmlTextReader(getFaxServerFolder() + "VisendoFaxServer.xml")

                ' Walks the whole document, so when several DatabaseType elements exist the last
                ' one read wins. ReadString returns the element's text and moves the reader past
                ' it.
                Do While (reader.Read())

                    If reader.Name = "DatabaseType" Then
                        _DatabaseType = reader.ReadString()
                    End If
                Loop
                'Close the XmlTextReader object.
                reader.Close()
                Return _DatabaseType
            End If
        Else
            Return _DatabaseType
        End If

        Return String.Empty

    End Function


    ''' <summary>
    ''' Caches SqlServerName in the same way as getDatabaseType. It opens the file without an
    ''' existence check, so an absent file surfaces as an exception from the reader.
    ''' </summary>
    Public Shared Function getDatabase() As String
        If _SQLServerName = String.Empty Then

            Dim reader As New XmlTextReader(getFaxServerFolder() & "VisendoFaxServer.xml")

            Do While (reader.Read())

                If reader.Name = "SqlServerName" Then
                    _SQLServerName = reader.ReadString()
                End If
            Loop
            reader.Close()
            Return _SQLServerName
        Else
            Return _SQLServerName
        End If
    End Function

    ''' <summary>
    ''' For the type "SQL_SERVER" it builds a keyword string from four getters, for example
    ''' "server=S1;Initial Catalog=Fax;User ID=u;Password=p". For any other type, including an empty
    ''' one, it returns the database name itself.
    ''' </summary>
    Public Shared Function getConnectionString() As String

        If getDatabaseType() = "SQL_SERVER" Then
            Return "server=" + getDatabase() + ";Initial Catalog=" + getDatabaseName() + ";User ID=" + getDatabaseuser() + ";Password=" + getDatabasepass()
        Else
            Return getDatabaseName()
        End If

    End Function

    ''' <summary>
    ''' The SQL Server branch uses integrated Windows security instead of the stored user and
    ''' password. Every other type gets a Jet OLE DB string whose data source is the database name.
    ''' </summary>
    Public Shared Function getADOConnectionstring() As String
        If getDatabaseType() = "SQL_SERVER" Then
            Dim myBuilder As New SqlClient.SqlConnectionStringBuilder

            myBuilder.DataSource = Config.getDatabase
            myBuilder.InitialCatalog = Config.getDatabaseName
            myBuilder.IntegratedSecurity = True

            Return myBuilder.ConnectionString
        Else

            Dim myBuilder As New System.Data.OleDb.OleDbConnectionStringBuilder
            myBuilder.Provider = "Microsoft.Jet.OLEDB.4.0"
            myBuilder.DataSource = Config.getDatabaseName
            Return myBuilder.ConnectionString


        End If

    End Function


    ''' <summary>
    ''' Reads and caches SqlServerUser using the same scan-and-cache pattern as getDatabase.
    ''' </summary>
    Public Shared Function getDatabaseuser() As String
        If _SQLUser = String.Empty Then
            Dim reader As New XmlTextReader(getFaxServerFolder() & "VisendoFaxServer.xml")

            Do While (reader.Read())

                If reader.Name = "SqlServerUser" Then
                    _SQLUser = reader.ReadString()
                End If
            Loop
            reader.Close()
        End If
        Return _SQLUser
    End Function

    ''' <summary>
    ''' Reads and caches SqlServerPassword using the same scan-and-cache pattern as getDatabase.
    ''' </summary>
    Public Shared Function getDatabasepass() As String
        If _SQLPass = String.Empty Then
            Dim reader As New XmlTextReader(getFaxServerFolder() & "VisendoFaxServer.xml")

            Do While (reader.Read())

                If reader.Name = "SqlServerPassword" Then
                    _SQLPass = reader.ReadString()
                End If
            Loop
            reader.Close()
        End If
        Return _SQLPass
    End Function

    ''' <summary>
    ''' Reads the Database element when the file exists. Without the file it returns the still unset
    ''' cache, so a later call tries again.
    ''' </summary>
    Public Shared Function getDatabaseName() As String
        If _DBName = String.Empty Then

            If File.Exists(getFaxServerFolder() & "VisendoFaxServer.xml") Then

                Dim reader As New XmlTextReader(getFaxServerFolder() & "VisendoFaxServer.xml")

                Do While (reader.Read())

                    If reader.Name = "Database" Then
                        _DBName = reader.ReadString()
                    End If
                Loop
                reader.Close()
            End If

        End If

        Return _DBName

    End Function
    ''' <summary>
    ''' Opens a DataAccess connection with the string from getConnectionString, so the configured
    ''' database type decides which format DataAccess receives.
    ''' </summary>
    Public Shared Function GetUserEmailbyID(ByVal m_strUserID As String) As String


        Dim strSQL As String = "SELECT * FROM SendFaxes WHERE USERID='" & m_strUserID & "'"

        Dim SQL As New DataAccess
        SQL.ConnectionString = getConnectionString()
        SQL.ConnectDatabase()

        Dim strResult As String
        Return strResult

    End Function
End Class
