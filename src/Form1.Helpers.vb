Imports System.Net
Imports System.Security.Cryptography
Imports System.IO
Imports System.Web
Imports System.Web.Script
Imports System.Web.Script.Serialization
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Reg_Read and Reg_Write only open this key and never create it. It is created on first
        ' run because, while it is missing, every later read shows an error box and returns
        ' "ERROR" instead of "NO_VALUE".
        If reg_key_exists("Software\EvteTo Flings\App Volumes Toolbox") = False Then
            Try
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\EvteTo Flings\App Volumes Toolbox")
            Catch ex As Exception
                MessageBox.Show("Error: " & ex.Message)
            End Try
        End If

        ' Each setting is read twice: once to test for "NO_VALUE" and once to use it. A missing or
        ' empty value puts a placeholder in the box instead.
        If Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "AV_Manager") <> "NO_VALUE" Then
            txtAVManager.Text = Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "AV_Manager")

        Else
            txtAVManager.Text = "https://<App Volumes Manager>"

        End If

        If Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "Enzo") <> "NO_VALUE" Then
            ' The stored text "True" or "False", as chkEnzo_CheckedChanged writes it, converts to
            ' Boolean here. If this changes Checked, chkEnzo_CheckedChanged runs and writes the
            ' value back. When the box becomes checked, that handler also replaces the manager
            ' address set above with the cloud URL.
            chkEnzo.Checked = Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "Enzo")

        End If

        If Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "AV_Username") <> "NO_VALUE" Then
            dlgavlogin.txtusername.Text = Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "AV_Username")

        Else
            dlgavlogin.txtusername.Text = "username"

        End If
        ' TrustedCerts holds certificate hash strings joined by "|". For example, "AB12|CD34" adds
        ' two entries and "AB12" adds one. These are the strings that AcceptTrustedCertificate
        ' matches.
        If Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "TrustedCerts") <> "NO_VALUE" Then
            Dim thecerts As String = Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "TrustedCerts")
            If InStr(thecerts, "|") > 0 Then
                Dim allcerts As Array = Split(thecerts, "|")
                For Each singlecert As Object In allcerts
                    atrustedcerts.Add(singlecert)
                Next
            Else
                atrustedcerts.Add(thecerts)

            End If
        End If


        If Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "AV_Domain") <> "NO_VALUE" Then
            dlgavlogin.txtDomain.Text = Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "AV_Domain")

        Else
            dlgavlogin.txtDomain.Text = "domain"

        End If

        If Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "MYVMW_Username") <> "NO_VALUE" Then
            dlgenzo.txtusername.Text = Reg_Read("Software\EvteTo Flings\App Volumes Toolbox", "MYVMW_Username")
        Else
            dlgenzo.txtusername.Text = "username@evteto.com"
        End If

        ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12


    End Sub

    ''' <summary>
    ''' Returns True only when a TCP connection to port 139 completes within Timeout milliseconds; a
    ''' timeout or a refused or failed connect gives False. Only the first address that DNS returns
    ''' for PCName is tried. A name that does not resolve throws from GetHostAddresses instead of
    ''' returning False. The method is Shared and uses no form state.
    ''' </summary>
    Public Shared Function IsFileShareServerOnline(ByVal PCName As String, ByVal Timeout As Integer) As Boolean
        ' It checks the availability of the destination host on NetBIOS's port
        ', i.e. TCP 139. How independently this application checks host's
        ' availability, the status (its availability) may be corrupted by the
        ' data packets blocking caused by firewall software and/or firewall
        ' settings configured on the destination host. If the Windows firewall
        ' is turned on, then the availability of the file share server
        ' ,i.e. it's host availability on TCP port 139, cannot be tested
        ' because the Windows firewall blocks all data packets targeted
        ' to TCP port 139.
        Dim _Result As Boolean = False
        Dim _IPAddress As System.Net.IPAddress = System.Net.Dns.GetHostAddresses(PCName)(0)
        Dim _NetBIOS As New System.Net.Sockets.TcpClient(_IPAddress.AddressFamily)
        Dim _TcpClientAsyncResult As IAsyncResult = _NetBIOS.BeginConnect(_IPAddress, 139, Nothing, Nothing)
        ' WaitOne returns False when Timeout milliseconds pass first. For example, with Timeout
        ' 2000, a host that never answers gives False after about two seconds.
        Dim _IsConnected As Boolean = _TcpClientAsyncResult.AsyncWaitHandle.WaitOne(Timeout, False)
        If _TcpClientAsyncResult.IsCompleted Then
            If _IsConnected = True Then
                Try
                    ' EndConnect raises the SocketException of a refused or failed connect. It is
                    ' caught, so the result stays False.
                    _NetBIOS.EndConnect(_TcpClientAsyncResult)
                    _Result = True
                Catch ex As System.Net.Sockets.SocketException
                End Try
            End If
        End If
        ' Closing the client also drops a connect that is still pending after the timeout.
        _NetBIOS.Close()
        Return _Result
    End Function

    ''' <summary>
    ''' Opens the key under HKEY_CURRENT_USER and returns the named value as text. In VB, comparing
    ''' a String to Nothing is also true for "", so a missing value and an empty one both give
    ''' "NO_VALUE". Any exception, including a missing key (skey is Nothing), shows a message box
    ''' and returns "ERROR".
    ''' </summary>
    Public Function Reg_Read(ByVal spath As String, ByVal sname As String) As String

        Try
            Dim skey = My.Computer.Registry.CurrentUser.OpenSubKey(spath, True)
            Dim sValue As String = skey.GetValue(sname)
            skey.Close()

            If sValue = Nothing Then
                Return "NO_VALUE"
            Else
                Return sValue
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
            Return "ERROR"
        End Try

    End Function

    ''' <summary>
    ''' The key is opened read-only just to test whether it exists, and the handle is closed at once
    ''' when found.
    ''' </summary>
    Public Function reg_key_exists(ByVal spath As String) As Boolean
        Dim skey = My.Computer.Registry.CurrentUser.OpenSubKey(spath, False)
        If skey Is Nothing Then
            Return False
        Else
            skey.Close()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Opens the existing key for writing. If the key is missing or the write fails, a message is
    ''' shown and the value is not stored.
    ''' </summary>
    Public Sub Reg_Write(ByVal spath As String, ByVal sname As String, ByVal svalue As String)

        Try
            Dim skey = My.Computer.Registry.CurrentUser.OpenSubKey(spath, True)
            skey.SetValue(sname, svalue)
            skey.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Public Sub Reg_Write_Multi(ByVal spath As String, ByVal sname As String, ByVal svalue As String)

        Try
            Dim skey = My.Computer.Registry.CurrentUser.OpenSubKey(spath, True)
            skey.SetValue(sname, svalue, Microsoft.Win32.RegistryValueKind.MultiString)
            skey.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Like the sign-in dialogs, accepts only a certificate whose hash is in atrustedcerts.
    ''' </summary>
    Public Function AcceptTrustedCertificate(ByVal sender As Object, ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' Only the hash of the presented certificate is compared; the chain and sslPolicyErrors
        ' are not consulted, so the listed hashes alone decide. GetCertHashString gives the hash
        ' as uppercase hex, so stored entries must be in that form to match.
        Return atrustedcerts.Contains(certification.GetCertHashString())
    End Function

    Public Sub get_log()

        Dim theuri As Uri

        Select Case chktail.CheckState
            Case CheckState.Checked
                ' In benzo mode the method exits here, so the version-based address below is not
                ' requested as well.
                If benzo = True Then
                    theuri = New Uri("https://" + txtprimaryip.Text + ":3443/activity/server_tail")
                    getdata(theuri, "application/json", "GET", "log_tail")
                    Exit Sub
                End If


                If smajorversion = 3 Then
                    theuri = New Uri(txtAVManager.Text + ":3443/activity/server_tail")
                    getdata(theuri, "application/json", "GET", "log_tail")
                Else
                    theuri = New Uri(txtAVManager.Text + "/activity/server_tail")
                    getdata(theuri, "application/json", "GET", "log_tail")

                End If


            Case CheckState.Unchecked
                If benzo = True Then
                    theuri = New Uri("https://" + txtprimaryip.Text + ":3443/log")
                    getdata(theuri, "application/json", "GET", "log_tail")
                    Exit Sub
                End If

                If smajorversion = 3 Then
                    theuri = New Uri(txtAVManager.Text + ":3443/log")
                    getdata(theuri, "application/json", "GET", "log_tail")
                Else
                    theuri = New Uri(txtAVManager.Text + "/log")
                    getdata(theuri, "application/json", "GET", "log_tail")
                End If




        End Select

    End Sub
    ''' <summary>
    ''' Asks the manager for its version and also shows it in the status strip. bav210 decides
    ''' whether port 3443 is appended. The shared cookies container carries the session from
    ''' sign-in, and AcceptTrustedCertificate decides whether the server certificate is accepted.
    ''' </summary>
    Public Function get_av_version() As String

        Dim theuri As Uri

        Dim responseData As String = ""
        If bav210 = True Then
            theuri = New Uri(txtAVManager.Text + "/cv_api/version")
        Else
            theuri = New Uri(txtAVManager.Text + ":3443/cv_api/version")
        End If


        Try
            Dim request As HttpWebRequest = WebRequest.Create(theuri)

            request.ContentType = "application/json"
            request.Method = "GET"
            request.CookieContainer = cookies
            request.ServerCertificateValidationCallback =
        New Net.Security.RemoteCertificateValidationCallback(AddressOf AcceptTrustedCertificate)
            Dim response As WebResponse = request.GetResponse()
            Dim webstream As Stream = response.GetResponseStream()
            Dim responseReader As New StreamReader(webstream)
            responseData = responseReader.ReadToEnd()
            responseReader.Close()


            Dim jss As New JavaScriptSerializer

            Dim versions As List(Of AppVolumes.Version)
            ' The reply is a single JSON object. Wrapping it in brackets lets it deserialize as a
            ' one-element list, so {"version":"x"} becomes [{"version":"x"}].
            Dim sjsonlist As String = "[" + responseData + "]"

            versions = CType(jss.Deserialize(
    sjsonlist, GetType(List(Of AppVolumes.Version))),
    List(Of AppVolumes.Version))
            ' The loop body returns on its first pass. An empty list, like any caught failure,
            ' leaves the function returning Nothing.
            For i = 0 To versions.Count - 1
                statusstrip.Text = "App Volumes Version: " + versions(0).version.ToString
                Return versions(0).version.ToString

            Next


        Catch ex As Exception
            ' A "403" anywhere in the exception text is taken as an expired session. Any other
            ' error shows its own message.
            If InStr(ex.Message, "403") Then
                MsgBox("Session expired. Please login again.")
            Else
                MsgBox(ex.Message)
            End If
        End Try

    End Function

End Class
