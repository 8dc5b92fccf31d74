Imports Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.Data
Imports System.DirectoryServices

''' <summary>
''' GetMSN is Shared and uses no instance state, so callers can use it without creating an
''' ActiveDirectory object.
''' </summary>
Public Class ActiveDirectory
    Protected Sub page_load(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Returns one row per user object under the domain root, with columns Name, Mail, Company and
    ''' facsimileTelephoneNumber.
    ''' </summary>
    Public Shared Function GetMSN() As DataTable
        Dim defaultNamingContext As String = String.Empty
        ' The table is created before the Try so the Catch branch can still return it after a
        ' failure.
        Dim _userList As New DataTable()

        Try
            ' Ermitteln Sie den Standard-Kontextnamen 
            Dim entry As New DirectoryEntry("LDAP://rootDSE")
            ' rootDSE gives the naming context of the current domain, which becomes the search
            ' root below.
            defaultNamingContext = entry.Properties("defaultNamingContext")(0)

            Dim root As New DirectoryEntry("LDAP://" & defaultNamingContext)

            Dim searcher As New DirectorySearcher()
            ' objectCategory=person keeps computer accounts out, since they also have
            ' objectClass=user.
            searcher.Filter = "(&(objectClass=user)(objectCategory=person))"
            searcher.SearchRoot = root

            Dim resultHashTable As New Hashtable()

            Dim _dataColumn As DataColumn


            ' The rows below are filled by index, so these four columns must be added in this
            ' order: 0 Name, 1 Mail, 2 Company, 3 facsimileTelephoneNumber.
            _dataColumn = New DataColumn
            _dataColumn.ColumnName = "Name"
            _userList.Columns.Add(_dataColumn)

            _dataColumn = New DataColumn
            _dataColumn.ColumnName = "Mail"
            _userList.Columns.Add(_dataColumn)

            _dataColumn = New DataColumn
            _dataColumn.ColumnName = "Company"
            _userList.Columns.Add(_dataColumn)

            _dataColumn = New DataColumn
            _dataColumn.ColumnName = "facsimileTelephoneNumber"
            _userList.Columns.Add(_dataColumn)

            searcher.PropertiesToLoad.Add("name")
            searcher.PropertiesToLoad.Add("distinguishedName")
            searcher.PropertiesToLoad.Add("mail")
            searcher.PropertiesToLoad.Add("showInAddressBook")
            searcher.PropertiesToLoad.Add("facsimileTelephoneNumber")
            searcher.PropertiesToLoad.Add("company")

            Dim _newRow As DataRow
            Dim result As SearchResult
            ' FindAll runs the search over the whole subtree under the domain root and returns
            ' every matching entry.
            Dim resultCol As SearchResultCollection = searcher.FindAll()

            For Each result In resultCol
                _newRow = _userList.NewRow()

                ' An attribute missing on an entry leaves its cell as DBNull, so callers must
                ' allow empty cells.
                If result.GetDirectoryEntry().Properties.Contains("name") Then
                    _newRow(0) = result.GetDirectoryEntry().Properties("name").Value.ToString()
                End If

                If result.GetDirectoryEntry().Properties.Contains("mail") Then
                    _newRow(1) = result.GetDirectoryEntry().Properties("mail").Value.ToString()
                End If

                If result.GetDirectoryEntry().Properties.Contains("company") Then
                    _newRow(2) = result.GetDirectoryEntry().Properties("company").Value.ToString()
                End If

                If result.GetDirectoryEntry().Properties.Contains("facsimileTelephoneNumber") Then
                    _newRow(3) = result.GetDirectoryEntry().Properties("facsimileTelephoneNumber").Value.ToString()
                End If

                ' Each matching entry adds a row, even when none of the four attributes is present
                ' and every cell stays DBNull.
                _userList.Rows.Add(_newRow)

            Next
            ' Disposal runs only on the success path, so an exception leaves these objects to be
            ' released later.
            resultCol.Dispose()
            searcher.Dispose()
            root.Dispose()
            entry.Dispose()

            Return _userList


        Catch le As Exception

            ' On any exception the caller gets the table as far as it was built: no columns if the
            ' rootDSE lookup failed, or only the rows added before the failing entry.
            Return _userList
        End Try

    End Function

End Class
