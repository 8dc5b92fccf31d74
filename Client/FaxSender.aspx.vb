' A web form that faxes one uploaded file to one or more numbers through CFaxServer.
' btnSend_Click1 first checks that the number, address, time, dial count and file are present,
' then checks the file's extension. It takes the sender from the part of the login name after the
' last backslash. It then gives each numeric entry in txtNumber its own CFaxServer, calling
' InitConnection, SendFile and Send in turn. Page_Load and btnCancel_Click share
' Global_Settings._FaxNumbersOutofAddressbook, which Page_Load copies into txtNumber on a fresh
' load.
Imports System.Drawing.Color
Imports System.Web.UI.WebControls
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI

Imports System.Web.UI.HtmlControls
Imports VisendoFaxLib

Partial Class FaxSender
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the defaults on the first load: two dial attempts, the current server time and any
    ''' numbers taken from the address book.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Page.IsPostBack Then
            txtAmount.Text = "2"
            txtTime.Text = System.DateTime.Now.ToString
            If Not Global_Settings._FaxNumbersOutofAddressbook = String.Empty Then
                txtNumber.Text = Global_Settings._FaxNumbersOutofAddressbook
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles the send button. Validation failures are reported only through the visibility of the
    ''' lbl* labels. Send failures are reported through lblerror, so the method itself never throws
    ''' back to the page.
    ''' </summary>
    Protected Sub btnSend_Click1(ByVal sender1 As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        '*    prüfen ob in allen Feldern Daten vorhanden sind                         *
        '******************************************************************************


        Dim Err As Boolean = False

        ' Each of the five checks runs even after an earlier one fails, so every missing field
        ' shows its label in one round trip. Err only decides afterwards whether to stop.
        If txtNumber.Text = String.Empty Then

            lblfaxnr.Visible = True
            Err = True
        Else
            lblfaxnr.Visible = False

        End If

        If txtAddress.Text = String.Empty Then

            lblmail.Visible = True
            Err = True
        Else
            lblmail.Visible = False
        End If

        If txtTime.Text = String.Empty Then
            lblTime.Visible = True
            Err = True
        Else
            lblTime.Visible = False
        End If

        ' IsNumeric also accepts values such as "2.5". Those pass here and are converted later by
        ' CInt.
        If txtAmount.Text = String.Empty Or Not (IsNumeric(txtAmount.Text)) Then

            lblwaehlen.Visible = True
            Err = True
        Else
            lblwaehlen.Visible = False
        End If

        If Me.FLFileUpload.HasFile = False Then

            Me.lblFax2send.Visible = True
            Err = True
        Else
            Me.lblFax2send.Visible = False
        End If

        '******************************************************************************
        '*    bei fehlender Daten aussteigen                                          *
        '******************************************************************************

        If Err = True Then

            ' Nothing is sent when any field check failed, and the extension check below is not
            ' reached.
            Exit Sub

        Else



            ' Only the text after the last dot counts: "scan.final.PDF" gives "PDF", lowered to
            ' "pdf" for the match. A name with no dot yields the whole name, which normally falls
            ' to Case Else.
            Dim fName As String = FLFileUpload.FileName
            Dim nameParts As String() = fName.Split(".")
            Dim FileName As String = nameParts(UBound(nameParts))
            Dim extension As String = FileName.ToLower

            ' Every listed extension just hides lblExtension and falls through to sending.
            Select Case extension
                Case "jpg"
                    Me.lblExtension.Visible = False
                Case "jpeg"
                    Me.lblExtension.Visible = False
                Case "bmp"
                    Me.lblExtension.Visible = False
                Case "tif"
                    Me.lblExtension.Visible = False
                Case "tiff"
                    Me.lblExtension.Visible = False
                Case "sff"
                    Me.lblExtension.Visible = False
                Case "txt"
                    Me.lblExtension.Visible = False
                Case "pcx"
                    Me.lblExtension.Visible = False
                Case "wmf"
                    Me.lblExtension.Visible = False
                Case "emf"
                    Me.lblExtension.Visible = False
                Case "tga"
                    Me.lblExtension.Visible = False
                Case "gif"
                    Me.lblExtension.Visible = False
                Case "pdf"
                    Me.lblExtension.Visible = False
                Case "log"
                    Me.lblExtension.Visible = False
                ' An unlisted extension shows lblExtension and leaves without contacting the fax
                ' server.
                Case Else
                    Me.lblExtension.Visible = True
                    Exit Sub
            End Select


            '*******************************************************************************************************************************************
            '*                        Mit einer Liste von EmpfaengerNummern                                                                            *
            '*******************************************************************************************************************************************
            Dim FaxNumber As String = Me.txtNumber.Text


            Dim array() As String = User.Identity.Name.Split("\")
            Dim Sender As String = array(UBound(array))
            Dim EmpfaengerNummerArray() As String

            ' Numbers are separated by ";", so "0301234;0305678" sends the fax twice. Entries that
            ' fail IsNumeric are skipped, such as an empty one after a trailing ";"; one that is not
            ' empty also shows lblfaxnr.
            If FaxNumber.Contains(";") Then

                EmpfaengerNummerArray = FaxNumber.Split(";")

                Dim i As Int16
                For i = 0 To UBound(EmpfaengerNummerArray)

                    FaxNumber = EmpfaengerNummerArray(i)
                    If IsNumeric(FaxNumber) Then
                        Dim fax As CFaxServer
                        ' A new CFaxServer is created for every number, so one number's failure
                        ' does not carry connection state into the next.
                        fax = New CFaxServer
                        ' The three calls run in this order. The extension passed to
                        ' InitConnection and Send keeps its original case, for example "PDF"
                        ' rather than "pdf".
                        Try
                            ' VERBINDUNG INITIALISIEREN
                            fax.InitConnection(nameParts(UBound(nameParts)), Sender, txtTime.Text)

                            ' DATEI ÜBERGEBEN
                            fax.SendFile(FLFileUpload.FileBytes)

                            ' FAX SENDEN
                            fax.Send(FaxNumber, txtAddress.Text, Sender, Me.txtTime.Text, CInt(txtAmount.Text), nameParts(UBound(nameParts)))


                        Catch ex As Exception
                            ' RÜCKMELDUNG AUSGEBEN

                            If ex.Message = Me.lblerror.Text Then
                            Else
                                Me.lblerror.Text = Me.lblerror.Text & vbCrLf & ex.Message
                            End If
                            ' After this line lblerror holds only the current exception's message,
                            ' so after several failing numbers the latest one is shown.
                            Me.lblerror.Text = ex.Message
                            Me.lblerror.Visible = True
                        Finally
                            ' VERBINDUNG WIEDER SCHLIESSEN
                            fax.EndConnection()
                            ' EndConnection in Finally runs whether the send succeeded or threw.
                            ' Because the exception is caught here, the loop goes on to the next
                            ' number either way.
                            fax = Nothing
                        End Try

                    ElseIf FaxNumber <> String.Empty Then
                        lblfaxnr.Visible = True
                    End If
                Next

                '*******************************************************************************************************************************************
                '*                        Mit einer Einzelen EmpfaengerNummer                                                                              *
                '*******************************************************************************************************************************************

            ElseIf IsNumeric(FaxNumber) Then
                ' This branch is reached only when there is no ";". A single entry that fails
                ' IsNumeric sends nothing and shows lblfaxnr.
                Dim fax1 As CFaxServer
                fax1 = New CFaxServer
                ' CInt rounds half to even, so "2.5" becomes 2 and "2.6" becomes 3. A numeric
                ' amount too large for Integer throws an OverflowException inside this Try, so it
                ' ends up in lblerror instead of breaking the page.
                Try
                    ' VERBINDUNG INITIALISIEREN
                    fax1.InitConnection(nameParts(UBound(nameParts)), Sender, txtTime.Text)

                    ' DATEI ÜBERGEBEN
                    fax1.SendFile(FLFileUpload.FileBytes)

                    ' FAX SENDEN
                    fax1.Send(FaxNumber, txtAddress.Text, Sender, txtTime.Text, CInt(txtAmount.Text), nameParts(UBound(nameParts)))

                Catch ex As Exception
                    If ex.Message = Me.lblerror.Text Then
                    Else
                        Me.lblerror.Text = Me.lblerror.Text & ControlChars.CrLf & ex.Message
                    End If
                    Me.lblerror.Text = ex.Message
                    Me.lblerror.Visible = True
                Finally
                    ' VERBINDUNG WIEDER SCHLIESSEN
                    fax1.EndConnection()
                    ' This path mirrors the loop body for a single number, including closing the
                    ' connection in Finally after any outcome.
                    fax1 = Nothing
                End Try

            Else
                lblfaxnr.Visible = True
            End If


        End If
    End Sub

    ''' <summary>
    ''' Response.Redirect sends the browser to the address-book page. Coming back later is a fresh
    ''' request rather than a postback, so Page_Load's defaults and stored numbers apply again.
    ''' </summary>
    Protected Sub ImageButton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs)

        Response.Redirect("~/Collaboration/Adressbuch.aspx")

    End Sub

    ''' <summary>
    ''' Only txtNumber is cleared. The address, time and dial count keep whatever the user typed.
    ''' </summary>
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.txtNumber.Text = ""
        ' Clearing the stored selection as well keeps Page_Load from putting the old address-book
        ' numbers back into txtNumber the next time the page is opened.
        Global_Settings._FaxNumbersOutofAddressbook = String.Empty
    End Sub

End Class
