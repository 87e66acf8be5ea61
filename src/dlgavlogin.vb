' Runs the login dialog for the toolbox, which either signs in to the cloud tenant service when
' Form1.benzo is set, or posts the typed credentials to the manager server and then enables
' Form1's tabs to match the server's major version. Every login builds the same JSON body from the
' three text boxes and hands it to one of the SendRequest variants, which return the strings
' "Success", "Failed" or "BadCert". They also leave session cookie strings, an authorization
' header or a CSRF token in Form1's fields for later API calls. All requests share Form1.cookies.
' Any request made through a sender that sets ServerCertificateValidationCallback needs uiform to
' be set, because the callback reads it. When the callback rejects a certificate, SendRequest and
' SendRequest_av3 ask the user, store the accepted hash in Form1.atrustedcerts and the registry,
' and retry once.
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.IO
Imports System.Web.Script.Serialization
Imports AppVolumes

Public Class dlgavlogin
    ''' <summary>
    ''' Hex hash string of the last certificate the callback saw. It is the value appended to
    ''' Form1.atrustedcerts and persisted when the user accepts the certificate in dlgCert.
    ''' </summary>
    Public Shared scerthash As String
    ''' <summary>
    ''' The last certificate seen by the validation callback and its errors, shown by dlgCert, and
    ''' the UI thread's Form1, which the callback reads from its worker thread.
    ''' </summary>
    Public Shared scert As X509Certificate2, scerterrors As SslPolicyErrors
    Private Shared uiform As Form1
    ''' <summary>
    ''' Version parts split on "." when connecting directly. For "2.12.0-1234" they are "2", "12"
    ''' and "0", so element 0 is the major version used below.
    ''' </summary>
    Public amajorversion As Array
    ''' <summary>
    ''' Filled only when the version string contains "-". For "2.12.0-1234" it holds "2.12.0" and
    ''' "1234", and only element 0 is kept.
    ''' </summary>
    Public aversion As Array
    ''' <summary>
    ''' Has two exclusive paths. The benzo path signs in to the cloud service, finds the tenant
    ''' appliance address, pings it and logs in to it. The direct path logs in to the manager on
    ''' port 3443 and, failing that, without the port, then reads the version and toggles the
    ''' version-specific tabs. The dialog stays open after a failed login so the user can correct
    ''' the fields and press OK again.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Captured first, on the form's thread, before any request can reach the validation
        ' callback, which dereferences uiform.atrustedcerts and would fail on Nothing.
        uiform = Form1

        ' -----------------------------------------------------------------------------------------
        '                                   BENZO handling
        ' -----------------------------------------------------------------------------------------

        If Form1.benzo = True Then
            ' True only when SendRequest_Enzo2 returned "Success". In that case Form1.sbasicguid
            ' holds the authorization header that get_dt_tenant needs for its two GET requests.
            If connect_enzo2() = True Then
                Form1.tabAV.Enabled = True
                ' Fills senzoprimaryip and txtprimaryip from the last listed tenant's addresses.
                ' An empty list, or a failed request, whose error is shown, leaves them unchanged.
                Try
                    get_dt_tenant()
                Catch ex As Exception
                    MsgBox("Error: " + ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try
                ' If the tenant lookup produced no address, no appliance is contacted and the
                ' dialog closes with OK and tabAV enabled.
                If Form1.senzoprimaryip <> "" Then


                    ' check for connectivity to the primary tenant appliance

                    Form1.statusstrip.Text = "Checking connectivity to Primary Tenant Appliance: " + Form1.senzoprimaryip


                    ' Waits up to 5000 ms for an echo reply. A host that drops ICMP takes the
                    ' no-tenant branch even if its HTTPS port would answer.
                    If My.Computer.Network.Ping(Form1.senzoprimaryip, 5000) = True Then

                        ' A False result leaves the tab pages as they were and falls through to
                        ' the OK close below. No message box is shown here, because the senders
                        ' show their own.
                        If connect_av_enzo() = True Then
                            Form1.statusstrip.Text = "Connected to Tenant Appliance: " + Form1.senzoprimaryip
                            Form1.tabAV.Enabled = True
                            ' Pages 0, 1, 3 and 4 depend on the tenant appliance. Page 2 is left
                            ' untouched here and is the page selected when the appliance cannot be
                            ' reached.
                            Form1.tabAV.TabPages.Item(0).Enabled = True
                            Form1.tabAV.TabPages.Item(1).Enabled = True
                            Form1.tabAV.TabPages.Item(3).Enabled = True
                            Form1.tabAV.TabPages.Item(4).Enabled = True
                            Form1.lblwvnotenant.Visible = False
                            Form1.lblonlinenotenant.Visible = False
                            Form1.lbllogsnotenant.Visible = False
                            Form1.lblattachnotenant.Visible = False
                            Form1.imginitialcertTA.Visible = True

                        End If

                    Else
                        ' Records for the rest of the program that the tenant appliance was
                        ' unreachable during this login.
                        Form1.bnotenant = True
                        Form1.tabAV.Enabled = True
                        Form1.tabAV.TabPages.Item(0).Enabled = False
                        Form1.tabAV.TabPages.Item(1).Enabled = False
                        Form1.tabAV.TabPages.Item(3).Enabled = False
                        Form1.tabAV.TabPages.Item(4).Enabled = False

                        Form1.lblwvnotenant.Visible = True
                        Form1.lblonlinenotenant.Visible = True
                        Form1.lbllogsnotenant.Visible = True
                        Form1.lblattachnotenant.Visible = True
                        Form1.imginitialcertTA.Visible = False
                        ' Page 2 is the one page not disabled in this branch, so it is shown
                        ' instead of a disabled one.
                        Form1.tabAV.SelectedTab = Form1.tabAV.TabPages.Item(2)
                        ' The dialog is closed before the warning box appears, so the user sees
                        ' the warning with the main form already active.
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()


                        MsgBox("Cannot connect to the Tenant Appliance " + vbCrLf + "Some App Volumes information will not be available.", MsgBoxStyle.Exclamation, "Can't Connect to Enzo Tenant")
                        Form1.statusstrip.Text = "Cannot connect to the Tenant Appliance " + Form1.senzoprimaryip + " some App Volumes information will not be available"
                        Exit Sub

                    End If

                End If
                Form1.tabAV.Enabled = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Form1.tabAV.Enabled = False
            End If

            Exit Sub
        End If

        ' -----------------------------------------------------------------------------------------
        '                     non BENZO connectivity 
        ' -----------------------------------------------------------------------------------------

        ' if we were previously logged in to enzo, then clear out the session cookies etc
        ' because connect_av will establish a new cookie again
        If Form1.ssession <> "" Then
            Form1.ssession = ""
            Form1.sav3session = ""

        End If



        Dim rconnectav As Boolean
        ' A False result means one of two things. Either the user declined the certificate, which
        ' sets Form1.bbadcert, or the request failed for another reason, in which case the older
        ' login without the port is tried.
        rconnectav = connect_av()
        ' Close on this dialog only sets it to close. The handler keeps running, so this success
        ' path still reaches the version detection below.
        If rconnectav = "True" Then

            Form1.bav210 = False
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            Form1.tabAV.Enabled = True


        ElseIf rconnectav = "False" Then

            ' Set by connect_av when SendRequest returned "BadCert" after the user refused the
            ' certificate. The dialog stays open and no fallback login is attempted.
            If Form1.bbadcert = True Then
                Form1.imginitialcert.Visible = False
                Form1.imgbadcert.Visible = True
                MsgBox("Cannot connect to server " + Form1.txtAVManager.Text + vbCrLf + "becuase of an invalid Certificate" + vbCrLf + "Either replace the certificate with a valid one " + vbCrLf + "or accept the current certificate", MsgBoxStyle.Critical, "Invalid Certificate")
                Exit Sub

            ElseIf connect_av210() = True Then
                ' Remembers that the session was opened through this older endpoint.
                Form1.bav210 = True
                Form1.tabAV.Enabled = True
            Else

                Form1.tabAV.Enabled = False
                Exit Sub
            End If

        End If


        ' Asks the connected manager for its version through the session just opened. The result
        ' is kept as a string so it can be split.
        Form1.sversion = Form1.get_av_version().ToString

        ' we dont know whether it will just be the number like 2.8.1 or it will come along with the build number
        If InStr(Form1.sversion, "-") <> 0 Then
            aversion = Split(Form1.sversion, "-")
            Form1.sversion = aversion(0)
            amajorversion = Split(Form1.sversion, ".")

        Else
            amajorversion = Split(Form1.sversion, ".")


        End If
        ' A version with no "." leaves the whole string in element 0. For example "3" gives major
        ' version "3".
        Form1.smajorversion = amajorversion(0)
        ' if we are connected to AV210, then we have to reset some of the setings
        ' because some of the API's that were working on 2.8.1 now fail on 2.12.0 as they
        ' seem to have re-written the API's

        Select Case amajorversion(0)
            Case "2"

                ' Major version 2 disables pages 2, 5 and 6 and shows the labels that explain why
                ' they are unavailable.
                Form1.tabAV.TabPages.Item(2).Enabled = False
                Form1.lblnoAV3.Visible = True
                Form1.tabAV.TabPages.Item(5).Enabled = False
                Form1.lblnoav3assign.Visible = True
                Form1.tabAV.TabPages.Item(6).Enabled = False
                Form1.lblappsnoav3.Visible = True

            Case "3"
                Form1.tabAV.TabPages.Item(2).Enabled = True
                Form1.lblnoAV3.Visible = False
                Form1.tabAV.TabPages.Item(5).Enabled = True
                Form1.lblnoav3assign.Visible = False
                Form1.tabAV.TabPages.Item(6).Enabled = True
                Form1.lblappsnoav3.Visible = False

                ' Opens the second session, stored in Form1.sav3session, that pages 2, 5 and 6
                ' use. Its result is not checked, and the dialog closes with OK either way.
                connect_av3()

        End Select

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    ''' <summary>
    ''' Logs in to the tenant appliance at txtprimaryip on port 3443. It returns True only on
    ''' "Success". With Form1.ssession already set no request is sent and the function returns its
    ''' default False. A "BadCert" reply also leaves False without setting bbadcert.
    ''' </summary>
    Public Function connect_av_enzo() As Boolean
        Dim sjson, sdomain, sun, spw As String
        Dim bytes As Byte()


        ' JavaScriptStringEncode escapes quotes and backslashes so the typed values can sit inside
        ' the hand-built JSON. For example a"b becomes a\"b and keeps the body well formed.
        sun = System.Web.HttpUtility.JavaScriptStringEncode(txtusername.Text)
        spw = System.Web.HttpUtility.JavaScriptStringEncode(txtpw.Text)
        ' The password box is emptied once it is read, so any login that reads it after this one
        ' in the same click would send an empty password.
        txtpw.Text = ""
        sdomain = System.Web.HttpUtility.JavaScriptStringEncode(txtDomain.Text)
        ' Produces {"domain" : "...", "username" : "...", "password" : "..."}, the body that all
        ' the login functions here send, with only the URL differing.
        sjson = "{" + Chr(34) + "domain" + Chr(34) + " : " + Chr(34) + sdomain + Chr(34) + " , " + Chr(34) + "username" + Chr(34) + " : " + Chr(34) + sun + Chr(34) + " , " + Chr(34) + "password" + Chr(34) + " : " + Chr(34) + spw + Chr(34) + "}"
        bytes = System.Text.Encoding.UTF8.GetBytes(sjson)

        ' Form1.theuri is shared state. Each connect method except connect_av210 overwrites it
        ' with the address it is about to call.
        Form1.theuri = New Uri("https://" + Form1.txtprimaryip.Text + ":3443/cv_api/sessions")
        If Form1.ssession = "" Then

            Dim returnstring As String


            returnstring = SendRequest(Form1.theuri, bytes, "application/json", "POST")

            If returnstring = "Success" Then
                Form1.imgconnected.Visible = True
                Form1.imgdisconnected.Visible = False
                connect_av_enzo = True

            ElseIf returnstring = "Failed" Then
                Form1.imgdisconnected.Visible = True
                Form1.imgconnected.Visible = False
                connect_av_enzo = False

            End If



        End If
    End Function
    ''' <summary>
    ''' Same body and session guard as connect_av, but it posts to /cv_api/sessions on the manager
    ''' address with no port and uses SendRequestAV_210. It returns the default False when a session
    ''' already exists or the sender gives anything other than "Success".
    ''' </summary>
    Public Function connect_av210() As Boolean
        Dim sjson, sdomain, sun, spw As String
        Dim bytes As Byte()


        sun = System.Web.HttpUtility.JavaScriptStringEncode(txtusername.Text)

        spw = System.Web.HttpUtility.JavaScriptStringEncode(txtpw.Text)
        sdomain = System.Web.HttpUtility.JavaScriptStringEncode(txtDomain.Text)
        sjson = "{" + Chr(34) + "domain" + Chr(34) + " : " + Chr(34) + sdomain + Chr(34) + " , " + Chr(34) + "username" + Chr(34) + " : " + Chr(34) + sun + Chr(34) + " , " + Chr(34) + "password" + Chr(34) + " : " + Chr(34) + spw + Chr(34) + "}"
        bytes = System.Text.Encoding.UTF8.GetBytes(sjson)


        Dim requri As Uri

        requri = New Uri(Form1.txtAVManager.Text + "/cv_api/sessions")
        If Form1.ssession = "" Then
            Dim returnstring As String
            returnstring = SendRequestAV_210(requri, bytes, "application/json", "POST")
            If returnstring = "Success" Then
                Form1.imgconnected.Visible = True
                Form1.imgdisconnected.Visible = False
                Return True

            ElseIf returnstring = "Failed" Then
                Form1.imgdisconnected.Visible = True
                Form1.imgconnected.Visible = False
                Return False


            End If

        End If

    End Function
    ''' <summary>
    ''' Primary direct login. It is the only connect function that turns a "BadCert" result into
    ''' Form1.bbadcert, which OK_Button_Click reads to decide between the certificate warning and
    ''' the fallback login.
    ''' </summary>
    Public Function connect_av() As Boolean
        Dim sjson, sdomain, sun, spw As String
        Dim bytes As Byte()


        sun = System.Web.HttpUtility.JavaScriptStringEncode(txtusername.Text)
        spw = System.Web.HttpUtility.JavaScriptStringEncode(txtpw.Text)
        sdomain = System.Web.HttpUtility.JavaScriptStringEncode(txtDomain.Text)

        sjson = "{" + Chr(34) + "domain" + Chr(34) + " : " + Chr(34) + sdomain + Chr(34) + " , " + Chr(34) + "username" + Chr(34) + " : " + Chr(34) + sun + Chr(34) + " , " + Chr(34) + "password" + Chr(34) + " : " + Chr(34) + spw + Chr(34) + "}"
        bytes = System.Text.Encoding.UTF8.GetBytes(sjson)


        Form1.theuri = New Uri(Form1.txtAVManager.Text + ":3443/cv_api/sessions")
        If Form1.ssession = "" Then
            Dim returnstring As String
            returnstring = SendRequest(Form1.theuri, bytes, "application/json", "POST")
            If returnstring = "Success" Then
                Form1.imgconnected.Visible = True
                Form1.imgdisconnected.Visible = False
                Return True
            ElseIf returnstring = "Failed" Then
                Form1.imgdisconnected.Visible = True
                Form1.imgconnected.Visible = False
                Return False
            ElseIf returnstring = "BadCert" Then
                Form1.imgdisconnected.Visible = True
                Form1.imgconnected.Visible = False
                Form1.bbadcert = True
                Return False

            End If

        End If

    End Function

    ''' <summary>
    ''' Opens the separate session at /xmp/system/sessions, guarded by Form1.sav3session rather than
    ''' ssession. On success it also enables Form1.cmdExport. With an existing session it returns
    ''' the default False.
    ''' </summary>
    Public Function connect_av3() As Boolean
        Dim sjson, sdomain, sun, spw As String
        Dim bytes As Byte()


        sun = System.Web.HttpUtility.JavaScriptStringEncode(txtusername.Text)
        spw = System.Web.HttpUtility.JavaScriptStringEncode(txtpw.Text)
        sdomain = System.Web.HttpUtility.JavaScriptStringEncode(txtDomain.Text)

        sjson = "{" + Chr(34) + "domain" + Chr(34) + " : " + Chr(34) + sdomain + Chr(34) + " , " + Chr(34) + "username" + Chr(34) + " : " + Chr(34) + sun + Chr(34) + " , " + Chr(34) + "password" + Chr(34) + " : " + Chr(34) + spw + Chr(34) + "}"
        bytes = System.Text.Encoding.UTF8.GetBytes(sjson)


        Form1.theuri = New Uri(Form1.txtAVManager.Text + "/xmp/system/sessions")
        If Form1.sav3session = "" Then
            Dim returnstring As String

            returnstring = SendRequest_av3(Form1.theuri, bytes, "application/json", "POST")
            If returnstring = "Success" Then
                Form1.imgconnected.Visible = True
                Form1.imgdisconnected.Visible = False
                Form1.cmdExport.Enabled = True
                Return True


            ElseIf returnstring = "Failed" Then
                Form1.imgdisconnected.Visible = True
                Form1.imgconnected.Visible = False
                Return False


            End If

        End If

    End Function
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Cloud service login. Unlike the other connect functions it has no session guard, so every
    ''' call sends a new request. It relies on Form1.soauth and Form1.shydraloc already holding
    ''' values that SendRequest_Enzo2 puts into cookies.
    ''' </summary>
    Public Function connect_enzo2() As Boolean
        Dim sjson, sdomain, sun, spw As String
        Dim bytes As Byte()


        sun = System.Web.HttpUtility.JavaScriptStringEncode(txtusername.Text)
        spw = System.Web.HttpUtility.JavaScriptStringEncode(txtpw.Text)
        ' The domain is uppercased before encoding. For example "corp" is sent as "CORP".
        sdomain = System.Web.HttpUtility.JavaScriptStringEncode(UCase(txtDomain.Text))
        sjson = "{" + Chr(34) + "domain" + Chr(34) + " : " + Chr(34) + sdomain + Chr(34) + " , " + Chr(34) + "username" + Chr(34) + " : " + Chr(34) + sun + Chr(34) + " , " + Chr(34) + "password" + Chr(34) + " : " + Chr(34) + spw + Chr(34) + "}"
        bytes = System.Text.Encoding.UTF8.GetBytes(sjson)

        ' Fixed endpoint. The manager address box plays no part in this path.
        Form1.theuri = New Uri("https://cloud.horizon.vmware.com/xmp/system/sessions")

        Dim returnstring As String


        returnstring = SendRequest_Enzo2(Form1.theuri, bytes, "application/json", "POST")

        If returnstring = "Success" Then
            Form1.imgconnected.Visible = True
            Form1.imgdisconnected.Visible = False
            Return True


        ElseIf returnstring = "Failed" Then
            Form1.imgdisconnected.Visible = True
            Form1.imgconnected.Visible = False
            Return False


        End If


    End Function
    ''' <summary>
    ''' Sends the given bytes with the given method and content type through the shared cookie
    ''' container. It reads the reply and discards it without recording any cookie. It returns
    ''' "Success", or "Failed" after showing a message chosen by searching the exception text.
    ''' </summary>
    Public Function SendRequest_Enzo_Get(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
        Dim response As HttpWebResponse
        Dim result As String = ""
        Try
            Dim req As HttpWebRequest
            Dim requestWriter As Stream
            req = CType(WebRequest.Create(uri), HttpWebRequest)
            req.ContentType = contentType
            req.Method = method
            ' ContentLength has to equal the number of bytes written to the request stream, or the
            ' request is not sent as declared.
            req.ContentLength = jsonDataBytes.Length
            req.CookieContainer = Form1.cookies
            req.ServerCertificateValidationCallback = AddressOf ServerCertificateValidationCallback
            requestWriter = req.GetRequestStream()
            requestWriter.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            requestWriter.Close()

            response = CType(req.GetResponse(), HttpWebResponse)

            Dim dataStream As Stream = req.GetResponse().GetResponseStream()
            Dim myCookieEnum As IEnumerator = response.Cookies.GetEnumerator
            Dim myCookie As Cookie

            While (myCookieEnum.MoveNext)
                myCookie = myCookieEnum.Current

            End While

            Dim reader As New StreamReader(dataStream)


            result = reader.ReadToEnd()

            reader.Close()
            response.Close()
            Return "Success"

        Catch exception As WebException


            ' The status is found by searching the message text, for example "(400) Bad Request"
            ' contains "400". The 404 test comes first, so a message containing both numbers is
            ' treated as 404.
            If InStr(exception.Message, "404") > 0 Then
                MsgBox(exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            ElseIf InStr(exception.Message, "400") > 0 Then

                ' Reached only when the message names a 400, so the server did answer and
                ' exception.Response carries the error body read here.
                Dim responseStream As New IO.StreamReader(exception.Response.GetResponseStream)
                Dim responseContent As String = responseStream.ReadToEnd


                Dim smessage As String = ErrorBodyMessage(responseContent, exception.Message)


                MsgBox("Error Logging into App Volumes Manager: " + vbCrLf + smessage, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            Else
                MsgBox("Error: " + exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            End If

        Catch exception1 As Exception

            MsgBox("Error: " + exception1.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"

        End Try

    End Function
    ''' <summary>
    ''' Acceptance rests only on the stored hash list. sslPolicyErrors is shown to the user but
    ''' never decides the result, so a certificate with no errors is still rejected until its hash
    ''' has been accepted once.
    ''' Under Mono this runs on a worker thread while the form's thread waits inside the request,
    ''' so it keeps the certificate in Shared fields, reads the UI thread's Form1 and touches no
    ''' form: fill_dlgcert fills dlgCert from the kept certificate on the form's thread.
    ''' </summary>
    Private Shared Function ServerCertificateValidationCallback(sender As Object, certificate As X509Certificate2, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean

        ' SendRequest and SendRequest_av3 read the hash back as scerthash after the handshake fails.
        scerthash = certificate.GetCertHashString()
        scert = New X509Certificate2(certificate.GetRawCertData())
        scerterrors = sslPolicyErrors

        ' Entries are compared as text with the hash string, so a stored entry only matches if it
        ' is in the same hex form that GetCertHashString returns.
        For Each thecerthash As Object In uiform.atrustedcerts
            If thecerthash = certificate.GetCertHashString() Then
                ' BeginInvoke queues the image change on the form's thread and returns at once.
                ' The callback therefore does not wait on a thread that is itself blocked inside
                ' the request.
                uiform.BeginInvoke(New MethodInvoker(Sub()
                                                         uiform.imgbadcert.Visible = True
                                                         uiform.imginitialcert.Visible = False
                                                     End Sub))
                Return True
            End If

        Next

        ' With no match the handshake fails, and the request throws a WebException with status
        ' TrustFailure, which SendRequest and SendRequest_av3 catch to prompt the user.
        Return False

    End Function
    ''' <summary>
    ''' The message of an error body, cut at the first colon. For {"message":"Bad password"} element
    ''' 1 is "Bad password"} and removing the last character leaves "Bad password" with its quotes.
    ''' Any text after a second colon is lost. A body with no colon, or nothing after it, gives
    ''' fallback, the exception's own message.
    ''' </summary>
    Public Shared Function ErrorBodyMessage(ByVal responseContent As String, ByVal fallback As String) As String
        ' Splits the whole body on every colon, so element 1 is the text between the first and
        ' second colons.
        Dim aresultmess As Array = Split(responseContent, ":")
        Dim smessage As String = fallback
        If UBound(aresultmess) > 0 AndAlso Len(aresultmess(1)) > 0 Then
            smessage = aresultmess(1)
            smessage = smessage.Remove(smessage.Length - 1)
        End If
        Return smessage
    End Function
    ''' <summary>
    ''' Copies the certificate kept by the callback into dlgCert's labels. It must run on the form's
    ''' thread and only after the callback has stored a certificate, since it reads scert without a
    ''' check.
    ''' </summary>
    Private Sub fill_dlgcert()
        dlgCert.lblIssuedBy.Text = "Issued By: " + scert.Issuer
        dlgCert.lblIssuedto.Text = "Issued To: " + scert.Subject
        dlgCert.lblsn.Text = "Serial Number: " + scert.GetSerialNumberString
        ' Both dates are the local-time strings that X509Certificate formats for the current
        ' culture.
        dlgCert.lblvalidfrom.Text = "Valid from " + scert.GetEffectiveDateString + " to " + scert.GetExpirationDateString
        dlgCert.lblthumbprint.Text = "Thumbprint: " + scert.Thumbprint
        dlgCert.lblCertError.Text = "Certificate Errors: " + scerterrors.ToString
    End Sub
    ''' <summary>
    ''' Main login sender. It posts the body, stores the reply's cookie as Form1.ssession, and
    ''' returns "Success", "Failed", or "BadCert" when the user declines an untrusted certificate. A
    ''' TrustFailure the user accepts is retried once inside this call with the same URI and bytes.
    ''' </summary>
    Public Function SendRequest(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
        Dim response As HttpWebResponse
        Dim result As String = ""

        Try

            Dim requestWriter As Stream
            Dim req As HttpWebRequest

            req = CType(WebRequest.Create(uri), HttpWebRequest)
            req.ContentType = contentType
            req.Method = method
            req.ContentLength = jsonDataBytes.Length
            req.CookieContainer = Form1.cookies
            req.ServerCertificateValidationCallback = AddressOf ServerCertificateValidationCallback
            requestWriter = req.GetRequestStream()
            requestWriter.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            requestWriter.Close()

            response = CType(req.GetResponse(), HttpWebResponse)

            Dim dataStream As Stream = req.GetResponse().GetResponseStream()
            Dim myCookieEnum As IEnumerator = response.Cookies.GetEnumerator
            Dim myCookie As Cookie

            While (myCookieEnum.MoveNext)
                myCookie = myCookieEnum.Current
                ' Each cookie overwrites the last, so with several cookies only the final one is
                ' kept. Cookie.ToString gives the "name=value" form, for example "session=abc".
                Form1.ssession = myCookie.ToString
            End While

            Dim reader As New StreamReader(dataStream)
            result = reader.ReadToEnd()
            reader.Close()
            response.Close()
            Return "Success"

        Catch exception As WebException

            ' A refused connection returns "Failed" without any message box, before any of the
            ' message-text checks run.
            If exception.Status = System.Net.WebExceptionStatus.ConnectFailure Then
                Return "Failed"
            ElseIf InStr(exception.Message, "404") > 0 Then
                MsgBox(exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            ElseIf InStr(exception.Message, "400") > 0 Then

                MsgBox("Error Logging into App Volumes Manager: " + vbCrLf + exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            ElseIf exception.Status = System.Net.WebExceptionStatus.TrustFailure Then

                Form1.imginitialcert.Visible = False
                Form1.imgbadcert.Visible = True
                ' dlgCert shows the certificate the callback kept during the failed handshake. OK
                ' trusts scerthash. Any other result returns "BadCert", which connect_av turns
                ' into bbadcert.
                fill_dlgcert()
                dlgCert.ShowDialog()
                If dlgCert.DialogResult = Windows.Forms.DialogResult.OK Then

                    Try

                        Form1.atrustedcerts.Add(scerthash)


                        If Form1.atrustedcerts.Count > 0 Then
                            ' Rebuilds the whole trusted list as one "|"-separated value. For
                            ' example hashes AB12 and CD34 are written as "AB12|CD34", replacing
                            ' the previous registry value.
                            Dim strustedcerts As String = ""
                            For Each atrustedcert In Form1.atrustedcerts

                                If strustedcerts = "" Then
                                    strustedcerts = atrustedcert
                                Else
                                    strustedcerts = strustedcerts & "|" & atrustedcert
                                End If


                            Next
                            Form1.Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "TrustedCerts", strustedcerts)

                        Else

                            ' If we have no trusted certs, just write the current one to the Registry 
                            Form1.Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "TrustedCerts", scerthash)
                        End If
                        ' Second attempt with the same request settings. The callback now finds
                        ' the newly added hash and returns True, so the handshake can complete.
                        Dim requestWriter As Stream
                        Dim req As HttpWebRequest

                        req = CType(WebRequest.Create(uri), HttpWebRequest)
                        req.ContentType = contentType
                        req.Method = method
                        req.ContentLength = jsonDataBytes.Length
                        req.CookieContainer = Form1.cookies
                        req.ServerCertificateValidationCallback = AddressOf ServerCertificateValidationCallback
                        requestWriter = req.GetRequestStream()
                        requestWriter.Write(jsonDataBytes, 0, jsonDataBytes.Length)
                        requestWriter.Close()

                        response = CType(req.GetResponse(), HttpWebResponse)

                        Dim dataStream As Stream = req.GetResponse().GetResponseStream()
                        Dim myCookieEnum As IEnumerator = response.Cookies.GetEnumerator
                        Dim myCookie As Cookie

                        While (myCookieEnum.MoveNext)
                            myCookie = myCookieEnum.Current
                            Form1.ssession = myCookie.ToString
                        End While

                        Dim reader As New StreamReader(dataStream)
                        result = reader.ReadToEnd()
                        reader.Close()
                        response.Close()
                        Return "Success"
                    Catch exception1 As WebException

                        ' A retry that fails in some other way falls out of this block and reaches
                        ' the generic message below. That message shows the first TrustFailure's
                        ' text, not the retry's.
                        If exception1.Status = System.Net.WebExceptionStatus.ConnectFailure Then
                            Return "Failed"
                        ElseIf InStr(exception1.Message, "404") > 0 Then
                            MsgBox(exception1.Message, MsgBoxStyle.Exclamation, "Error")
                            Return "Failed"
                        ElseIf InStr(exception1.Message, "400") > 0 Then

                            MsgBox("Error Logging into App Volumes Manager: " + vbCrLf + exception1.Message, MsgBoxStyle.Exclamation, "Error")
                            Return "Failed"

                        End If

                    End Try
                Else
                    Return "BadCert"
                End If

            End If
            ' Reached for any WebException that matched none of the branches above, such as a
            ' timeout or name resolution failure.
            MsgBox("Error: " + exception.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"
        Catch exception1 As Exception

            MsgBox("Error: " + exception1.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"

        End Try

    End Function
    ''' <summary>
    ''' Login sender for the endpoint without a port. It stores the reply's cookie in Form1.ssession
    ''' like SendRequest. It has no ConnectFailure or TrustFailure branches, so every failure,
    ''' including a rejected certificate, ends in a message box and "Failed".
    ''' </summary>
    Public Function SendRequestAV_210(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
        Dim response As HttpWebResponse
        Dim result As String = ""
        Try

            Dim requestWriter As Stream
            Dim req As HttpWebRequest
            req = CType(WebRequest.Create(uri), HttpWebRequest)
            req.ContentType = contentType
            req.Method = method
            req.ContentLength = jsonDataBytes.Length
            req.CookieContainer = Form1.cookies
            req.ServerCertificateValidationCallback = AddressOf ServerCertificateValidationCallback
            requestWriter = req.GetRequestStream()
            requestWriter.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            requestWriter.Close()

            response = CType(req.GetResponse(), HttpWebResponse)

            Dim dataStream As Stream = req.GetResponse().GetResponseStream()
            Dim myCookieEnum As IEnumerator = response.Cookies.GetEnumerator
            Dim myCookie As Cookie

            While (myCookieEnum.MoveNext)
                myCookie = myCookieEnum.Current
                ' As in SendRequest, the last cookie of the reply wins.
                Form1.ssession = myCookie.ToString()

            End While

            Dim reader As New StreamReader(dataStream)


            result = reader.ReadToEnd()

            reader.Close()
            response.Close()
            Return "Success"

        Catch exception As WebException


            If InStr(exception.Message, "404") > 0 Then
                MsgBox(exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            ElseIf InStr(exception.Message, "400") > 0 Then

                MsgBox("Error Logging into App Volumes Manager: " + vbCrLf + exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            Else
                MsgBox("Error: " + exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            End If

        Catch exception1 As Exception

            MsgBox("Error: " + exception1.Message, MsgBoxStyle.Exclamation, "Error")
            MsgBox(exception1.Message)
            Return "Failed"

        End Try

    End Function
    ''' <summary>
    ''' Two GET requests in order. The tenant list sets Form1.sdttenantid, and that id then builds
    ''' the address query. Both need Form1.sbasicguid from SendRequest_Enzo2. Neither catches its
    ''' own errors, so failures reach the Try in OK_Button_Click.
    ''' </summary>
    Sub get_dt_tenant()
        Dim requri As Uri = New Uri("https://cloud.horizon.vmware.com/dt-rest/v100/infrastructure/manager/tenant/desktopmanagers")
        getdttenant(requri, "application/json", "GET", "tenant")
        get_enzo_ips(Form1.sdttenantid)

    End Sub
    Sub get_enzo_ips(stenantid As String)
        ' The tenant id is placed directly into the path. For example id "t1" gives
        ' .../TenantDesktopManager/t1/agent/accessible/ips.
        Dim requri As Uri = New Uri("https://cloud.horizon.vmware.com/dt-rest/v100/infrastructure/TenantDesktopManager/" + stenantid + "/agent/accessible/ips")
        getdataenzo(requri, "application/json", "GET", "ips")


    End Sub


    ''' <summary>
    ''' Same flow as SendRequest, but it stores the cookie as Form1.sav3session. A refused
    ''' connection is not singled out, so it gets the generic message. Declining the certificate
    ''' gives "Failed" rather than "BadCert".
    ''' </summary>
    Public Function SendRequest_av3(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
        Dim response As HttpWebResponse
        Dim result As String = ""

        Try

            Dim requestWriter As Stream
            Dim req As HttpWebRequest

            req = CType(WebRequest.Create(uri), HttpWebRequest)
            req.ContentType = contentType
            req.Method = method
            req.ContentLength = jsonDataBytes.Length
            req.CookieContainer = Form1.cookies
            req.ServerCertificateValidationCallback = AddressOf ServerCertificateValidationCallback
            requestWriter = req.GetRequestStream()
            requestWriter.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            requestWriter.Close()

            response = CType(req.GetResponse(), HttpWebResponse)

            Dim dataStream As Stream = req.GetResponse().GetResponseStream()
            Dim myCookieEnum As IEnumerator = response.Cookies.GetEnumerator
            Dim myCookie As Cookie

            While (myCookieEnum.MoveNext)
                myCookie = myCookieEnum.Current
                ' As in SendRequest, the last cookie of the reply wins.
                Form1.sav3session = myCookie.ToString
            End While

            Dim reader As New StreamReader(dataStream)
            result = reader.ReadToEnd()
            reader.Close()
            response.Close()
            Return "Success"

        Catch exception As WebException


            ' On TrustFailure the user is asked. A declined certificate skips the retry and keeps
            ' the original exception, which then falls through to the message-text checks below.
            If exception.Status = System.Net.WebExceptionStatus.TrustFailure Then

                Form1.imginitialcert.Visible = False
                Form1.imgbadcert.Visible = True
                fill_dlgcert()
                dlgCert.ShowDialog()
                If dlgCert.DialogResult = Windows.Forms.DialogResult.OK Then

                    ' The accepted hash is written to the registry in the same "|"-joined form
                    ' that SendRequest uses, so both senders keep one shared list.
                    Form1.atrustedcerts.Add(scerthash)


                    If Form1.atrustedcerts.Count > 0 Then
                        Dim strustedcerts As String = ""
                        For Each atrustedcert In Form1.atrustedcerts

                            If strustedcerts = "" Then
                                strustedcerts = atrustedcert
                            Else
                                strustedcerts = strustedcerts & "|" & atrustedcert
                            End If


                        Next
                        Form1.Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "TrustedCerts", strustedcerts)
                    Else

                        ' If we have no trusted certs, just write the current one to the Registry 
                        Form1.Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "TrustedCerts", scerthash)

                    End If


                    Try
                        Dim requestWriter As Stream
                        Dim req As HttpWebRequest

                        req = CType(WebRequest.Create(uri), HttpWebRequest)
                        req.ContentType = contentType
                        req.Method = method
                        req.ContentLength = jsonDataBytes.Length
                        req.CookieContainer = Form1.cookies
                        req.ServerCertificateValidationCallback = AddressOf ServerCertificateValidationCallback
                        requestWriter = req.GetRequestStream()
                        requestWriter.Write(jsonDataBytes, 0, jsonDataBytes.Length)
                        requestWriter.Close()

                        response = CType(req.GetResponse(), HttpWebResponse)

                        Dim dataStream As Stream = req.GetResponse().GetResponseStream()
                        Dim myCookieEnum As IEnumerator = response.Cookies.GetEnumerator
                        Dim myCookie As Cookie

                        While (myCookieEnum.MoveNext)
                            myCookie = myCookieEnum.Current
                            Form1.sav3session = myCookie.ToString
                        End While

                        Dim reader As New StreamReader(dataStream)
                        result = reader.ReadToEnd()
                        reader.Close()
                        response.Close()
                        Return "Success"
                    Catch exception1 As WebException
                        ' A failed retry goes through the same checks below as a first failure.
                        exception = exception1
                    End Try
                End If

            End If
            If InStr(exception.Message, "404") > 0 Then
                MsgBox(exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"

            ElseIf InStr(exception.Message, "400") > 0 Then

                ' The 400 body is read and passed to ErrorBodyMessage, so the user sees the
                ' server's message instead of the generic status text.
                Dim responseStream As New IO.StreamReader(exception.Response.GetResponseStream)
                Dim responseContent As String = responseStream.ReadToEnd


                Dim smessage As String = ErrorBodyMessage(responseContent, exception.Message)

                MsgBox("Error Logging into App Volumes Manager: " + vbCrLf + smessage, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            Else
                MsgBox("Error: " + exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            End If

        Catch exception As Exception

            MsgBox("Error: " + exception.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"

        End Try

    End Function
    ''' <summary>
    ''' Authenticated GET that reads one JSON object, deserializes it as a list of EnzoIPs and
    ''' copies each element's float field into Form1.senzoprimaryip and txtprimaryip. The last
    ''' element is the value left in both.
    ''' </summary>
    Public Sub getdataenzo(ByVal uri As Uri, ByVal contentType As String, ByVal method As String, ByVal thequery As String)
        Dim req As HttpWebRequest, stream1 As Stream
        Dim myjsonstring As String = ""
        req = CType(WebRequest.Create(uri), HttpWebRequest)

        ' Sends the header value SendRequest_Enzo2 saved from the login reply.
        req.Headers.Add("Authorization: " + Form1.sbasicguid)
        req.ContentType = contentType
        req.Accept = "application/json"
        req.Method = method
        req.CookieContainer = Form1.cookies

        ' The response stream comes from a GetResponse call. The reader below reads the body from
        ' that stream.
        stream1 = req.GetResponse().GetResponseStream()
        Dim response As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
        Dim reader As New StreamReader(stream1)
        myjsonstring = reader.ReadToEnd()
        reader.Close()
        Dim serializer As New JavaScriptSerializer()
        ' Wrapping the single object in brackets lets it deserialize as a one-element list. For
        ' example {...} becomes [{...}], so the loop below runs once.
        Dim sjsonlist = "[" + myjsonstring + "]"
        Dim data As List(Of EnzoIPs) = serializer.Deserialize(sjsonlist, GetType(List(Of EnzoIPs)))

        Dim irow As Integer

        For irow = 0 To data.Count - 1

            Dim stext As String = ""

            stext = data(irow).float
            Form1.senzoprimaryip = stext

            Form1.txtprimaryip.Text = stext
        Next irow
    End Sub

    ''' <summary>
    ''' Authenticated GET whose reply is already a JSON array of EnzoTenant. Each element's id is
    ''' written to Form1.sdttenantid in turn, so the last tenant listed wins. An empty array leaves
    ''' the previous id in place.
    ''' </summary>
    Public Sub getdttenant(ByVal uri As Uri, ByVal contentType As String, ByVal method As String, ByVal thequery As String)
        Dim req As HttpWebRequest, stream1 As Stream
        Dim myjsonstring As String = ""
        req = CType(WebRequest.Create(uri), HttpWebRequest)

        req.Headers.Add("Authorization: " + Form1.sbasicguid)
        req.ContentType = contentType
        req.Accept = "application/json"

        req.Method = method
        req.CookieContainer = Form1.cookies


        stream1 = req.GetResponse().GetResponseStream()
        Dim response As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)


        Dim reader As New StreamReader(stream1)


        myjsonstring = reader.ReadToEnd()


        reader.Close()
        Dim serializer As New JavaScriptSerializer()

        Dim data As List(Of EnzoTenant) = serializer.Deserialize(myjsonstring, GetType(List(Of EnzoTenant)))

        Dim irow As Integer


        For irow = 0 To data.Count - 1
            Form1.sdttenantid = data(irow).id
        Next irow
    End Sub

    ''' <summary>
    ''' Persists the username on every change, one registry write per keystroke, including changes
    ''' made in code.
    ''' </summary>
    Private Sub txtusername_TextChanged(sender As Object, e As EventArgs) Handles txtusername.TextChanged
        Form1.Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "AV_Username", txtusername.Text)
    End Sub
    ''' <summary>
    ''' Cloud login with browser-like headers and the jwt and hydra_usr_loc cookies taken from
    ''' Form1.soauth and Form1.shydraloc. On success it leaves three values for later calls: the
    ''' reply's Authorization header in Form1.sbasicguid, the wem_session cookie value in
    ''' Form1.swemsession and the CSRF token in Form1.sxmpcsrf. The customer id is shown in the
    ''' status strip.
    ''' </summary>
    Public Function SendRequest_Enzo2(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
        Dim response As HttpWebResponse
        Dim result As String = ""
        Dim serializer As New JavaScriptSerializer()
        Dim myjsonstring As String
        Dim scsrf, sjsonlist As String
        Dim acsrfparts As Array


        ' initial login is to hydra just using user/password which generates an XMP CSRF value
        ' as well as Hydra spedific cookies for jwt and hydra_usr_loc
        ' the next step is to authenticate to XMP UI which then returns the Authorization header which creates
        ' XMP_session cookie which can be used going forward for all of the XMP API calls

        Try
            Dim req As HttpWebRequest
            Dim requestWriter As Stream
            req = CType(WebRequest.Create(uri), HttpWebRequest)
            req.ContentType = contentType
            req.Method = method
            req.ContentLength = jsonDataBytes.Length
            req.CookieContainer = Form1.cookies
            req.Host = "cloud.horizon.vmware.com"
            req.UserAgent = "Mozilla/5.0 (Macintosh; Intel Mac OS X 10.11; rv:46.0) Gecko/20100101 Firefox/46.0"
            req.Accept = "application/json, text/plain, */*"
            req.Referer = "https://cloud.horizon.vmware.com/horizonadmin"
            req.KeepAlive = True
            req.Headers.Add("Accept-Language:en-US,en;q=0.5")
            req.Headers.Add("Accept-Encoding:gzip, deflate")
            ' The request asks for gzip or deflate. Automatic decompression hands the reader plain
            ' text, which the CSRF split and the deserializer both need.
            req.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate
            req.Headers.Add("Cache-Control:no-Cache")
            req.Headers.Add("accept-version:<1")
            req.Headers.Add("x-xmp-csrf:null")
            req.Headers.Add("x-xmp-ui:1")
            req.Headers.Add("Cookie:jwt=" + Form1.soauth)
            Dim ahydraloc As Cookie
            ahydraloc = New Cookie()
            ahydraloc.Name = "hydra_usr_loc"
            ahydraloc.Value = Form1.shydraloc
            ' CookieContainer.Add(Cookie) throws when the cookie has no Domain, so both cookies
            ' are given the service host before being added.
            ahydraloc.Domain = "cloud.horizon.vmware.com"


            Dim aoauth As Cookie
            aoauth = New Cookie()
            aoauth.Name = "jwt"
            aoauth.Domain = "cloud.horizon.vmware.com"
            aoauth.Value = Form1.soauth
            ' The cookies go into the shared Form1.cookies container, so later requests through
            ' that container also carry them.
            req.CookieContainer.Add(ahydraloc)
            req.CookieContainer.Add(aoauth)

            requestWriter = req.GetRequestStream()

            requestWriter.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            requestWriter.Close()
            response = CType(req.GetResponse(), HttpWebResponse)

            Dim dataStream As Stream = req.GetResponse().GetResponseStream()
            Dim myCookieEnum As IEnumerator = response.Cookies.GetEnumerator

            Dim myCookie1 As Cookie

            ' this is the Authorization header in the response which is the XMP Session
            Form1.sbasicguid = response.Headers.Item("Authorization")


            While (myCookieEnum.MoveNext)
                myCookie1 = myCookieEnum.Current

                ' Only wem_session is copied out. The reply's other cookies are stored by the
                ' shared container, which records response cookies automatically.
                If myCookie1.Name = "wem_session" Then
                    Form1.swemsession = myCookie1.Value
                End If

            End While

            Dim reader As New StreamReader(dataStream)
            myjsonstring = reader.ReadToEnd()
            Dim scustomerid As String = ""
            sjsonlist = "[" + myjsonstring + "]"
            ' The CSRF token is cut out of the raw reply text. For
            ' {"customer_id":"c1","x-xmp-csrf":"abc"} the part after the key is "abc"} and
            ' dropping the first character and the last two leaves abc. This holds only while the
            ' key is the last member of the object. A reply without the key makes acsrfparts(1)
            ' throw, and the general Catch reports it as failed.
            acsrfparts = Split(myjsonstring, "x-xmp-csrf" + Chr(34) + ":")
            scsrf = acsrfparts(1)
            scsrf = scsrf.Remove(0, 1)
            scsrf = scsrf.Remove(scsrf.Length - 2)
            Form1.sxmpcsrf = scsrf
            ' The same wrapped text is deserialized into Enzo_Data so the customer id can be read
            ' from it.
            Dim data As List(Of Enzo_Data) = serializer.Deserialize(sjsonlist, GetType(List(Of Enzo_Data)))

            Dim irow As Integer


            ' With one element scustomerid is set once. With several, the last customer_id wins.
            For irow = 0 To data.Count - 1
                scustomerid = data(irow).customer_id

            Next irow
            Form1.statusstrip.Text = "Logged into Enzo as Customer ID: " + scustomerid

            reader.Close()
            response.Close()
            Return "Success"
        Catch exception As WebException
            ' Unlike the other senders, a 401 here is handled like a 400, with the server's error
            ' body shown through ErrorBodyMessage.
            If InStr(exception.Message, "404") > 0 Then
                MsgBox(exception.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            ElseIf InStr(exception.Message, "401") > 0 Then

                Dim responseStream As New IO.StreamReader(exception.Response.GetResponseStream)
                Dim responseContent As String = responseStream.ReadToEnd


                Dim smessage As String = ErrorBodyMessage(responseContent, exception.Message)


                MsgBox("Error Logging into App Volumes Manager: " + vbCrLf + smessage, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            ElseIf InStr(exception.Message, "400") > 0 Then

                Dim responseStream As New IO.StreamReader(exception.Response.GetResponseStream)
                Dim responseContent As String = responseStream.ReadToEnd


                Dim smessage As String = ErrorBodyMessage(responseContent, exception.Message)


                MsgBox("Error Logging into App Volumes Manager: " + vbCrLf + smessage, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"

            End If
            ' Any other WebException, including one whose text names neither status, ends here
            ' with the raw message.
            MsgBox("Error: " + exception.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"
        Catch exception1 As Exception

            MsgBox("Error: " + exception1.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"
        End Try

    End Function

    ''' <summary>
    ''' Persists the domain on every change, in the same way as the username box.
    ''' </summary>
    Private Sub txtDomain_TextChanged(sender As Object, e As EventArgs) Handles txtDomain.TextChanged
        Form1.Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "AV_Domain", txtDomain.Text)
    End Sub
    Private Sub dlgavlogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


End Class
