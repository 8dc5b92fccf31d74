''' <summary>
''' Shared data holder whose reporting settings, account collection and device collection are
''' created with each instance, plus the current server's name, port and service status.
''' </summary>
Public Class cStoredData
    Public GlobalReportingSettings As TelleVan.cGlobalReportingSettings = New TelleVan.cGlobalReportingSettings
    Public Accounts As New TelleVan.Account_collection
    Public Devices As New TelleVan.DevicesCollection
    Public CurrentServer As String
    Public CurrentServerport As Integer
    Public CurrentServerStatus As System.ServiceProcess.ServiceControllerStatus
End Class
