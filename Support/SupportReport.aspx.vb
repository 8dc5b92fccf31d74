Imports TelleVan

Partial Class SupportReport
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not Page.IsPostBack) Then
            ' A new GUID each time, so every report carries its own SupportID.
            Me.txtSupportID.Text = Guid.NewGuid().ToString
        End If
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim reportText$ = "SupportID: " & Me.txtSupportID.Text & vbNewLine
        reportText &= "Datum & Zeit des Fehlers: " & Me.txtZeit.Text & vbNewLine & vbNewLine

        Dim doc As New Xml.XmlDocument
        Dim c_settingsGlobal As New cSettingsGlobal
        Dim xmlfile As String = Global_Settings._app_path & "/VisendoFaxServer.xml"
        ' Without the settings file, nothing is sent and the page shows no message.
        If Not System.IO.File.Exists(xmlfile) Then
            'Konnte die Datei "VisendoFaxServer.xml" nicht mehr finden.
            'Bitte gehen Sie in Einstellungen und versuchen Sie erneut, den FaxServer zu verbinden.
        Else
            doc.Load(xmlfile)
            Dim xmlfilevorhanden As Boolean = System.IO.File.Exists(xmlfile)

            If xmlfilevorhanden = False Then Exit Sub

            c_settingsGlobal.loadsettings(doc)

            Dim JournalLogAusgabeLevel As String = String.Empty
            ' A LogLevel outside 0 to 2 leaves the level text empty in the report.
            Select Case c_settingsGlobal.LogLevel
                Case 0
                    JournalLogAusgabeLevel = "Standard"
                Case 1
                    JournalLogAusgabeLevel = "Detail"
                Case 2
                    JournalLogAusgabeLevel = "Maximum"
            End Select
            Dim c_settingssender As New cSettingsSender
            c_settingssender.loadSettings(doc)
            reportText &= "Logging-Level Detail: " & JournalLogAusgabeLevel & vbNewLine

            reportText &= "Fehlerbeschreibung:" & vbNewLine & vbNewLine
            reportText &= Me.txtMessagetext.Text

            Dim sendfrom$ = String.Empty
            If Not (Me.txtfrom.Text = "") Then sendfrom = Me.txtfrom.Text

            Dim mm As New Net.Mail.MailMessage(sendfrom, "support@faxvendor.example", "FaxServer2007 Support Report", reportText)
            Dim smtp As New Net.Mail.SmtpClient(c_settingssender.SMTPName, c_settingssender.SMTPPort)

            ' An older Support.zip is deleted before zipping; if the delete fails, the error is
            ' ignored and the old file stays.
            If System.IO.File.Exists(Global_Settings.Installationpath & "/Support.zip") Then
                Try
                    Dim fs As System.Security.AccessControl.FileSecurity = System.IO.File.GetAccessControl(Global_Settings.Installationpath & "/Support.zip")
                    System.IO.File.Delete(Global_Settings.Installationpath & "/Support.zip")

                Catch ex As Exception
                End Try

            End If

            Dim f As New CreateZipFile.MainForm

            ' Any failure while zipping, attaching or sending shows its message in lblerror, so
            ' Label2 is shown only after Send returns without error.
            Try
                f.ZipIt()

                mm.Attachments.Add(New Net.Mail.Attachment(Global_Settings.Installationpath & "/Support.zip"))
                smtp.Send(mm)
                System.Threading.Thread.Sleep(100)
                Me.Label2.Visible = True

            Catch ex As Exception
                Me.lblerror.Text = ex.Message
                Me.lblerror.Visible = True
            End Try
            ' Closes the attachment, so the next report can write Support.zip again, and then the
            ' message and the mail client.
            mm.Attachments.Dispose()
            mm.Dispose()
            smtp.Dispose()
        End If
    End Sub

End Class
