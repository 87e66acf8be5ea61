' Signs in to the hosted login service in two steps from a modal dialog, then hands off to the App
' Volumes login dialog. OK_Button_Click first calls connect_enzo, which posts the username and
' password and keeps the returned redemption token in Form1.sredemptiontoken. Only if that works
' does it call connect_enzo1, which posts that token back and stores the raw response body in
' Form1.soauth. Both request helpers share Form1.cookies, so cookies from the first call go with
' the second. Each helper reports "Success" or "Failed" as a string, and the connect functions set
' Form1's connected and disconnected images to match.
Imports AppVolumes
Imports System.Web.Script.Serialization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography.X509Certificates


Public Class dlgenzo
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' AndAlso skips the second step when the first fails, because the token it sends only
        ' exists after a successful first call.
        If connect_enzo() AndAlso connect_enzo1() Then
            Form1.statusstrip.Text = "Connected to My VMware as " & txtusername.Text
            Form1.benzo = True
            ' The dialog result is set before Close so a caller using ShowDialog sees OK, and then
            ' the App Volumes login dialog opens modally.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            dlgavlogin.Text = "Login to Enzo Instance"
            dlgavlogin.ShowDialog()
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when the first POST reports "Success". If Form1.ssession already holds a
    ''' value, no request is sent and the function ends with the Boolean default, False. Any
    ''' exception while building the request also gives False.
    ''' </summary>
    Public Function connect_enzo() As Boolean
        Try

            Dim js As New JavaScriptSerializer
            Dim sUsername As String = txtusername.Text
            Dim sPassword As String = txtpw.Text
            Dim aPassword As Char() = sPassword.ToCharArray
            Dim sFormattedPassword As String = ""

            ' The password goes out as a JSON array of one-character strings, not as one string.
            ' Each character is serialized on its own and joined with commas, so "ab" becomes
            ' "a","b" and then ["a","b"] inside the body below. An empty password gives an empty
            ' array.
            Dim iCount As Integer = Aggregate a In aPassword Into Count()
            For passvar As Integer = 0 To iCount - 1
                If passvar = 0 Then
                    sFormattedPassword = js.Serialize(CStr(aPassword(passvar)))
                Else
                    sFormattedPassword = sFormattedPassword & "," & js.Serialize(CStr(aPassword(passvar)))
                End If

            Next

            ' The username is serialized too, so quotes or backslashes in it are escaped and
            ' cannot break the JSON. The requested token type asks the service for a redemption
            ' token.
            Dim auth_data As String = "{""username"" : " & js.Serialize(txtusername.Text) & " , ""password"" : [" & sFormattedPassword & "] , ""requestedTokenType"" : ""REDEMPTION""}"

            Dim auth_bytes As Byte()
            auth_bytes = Encoding.UTF8.GetBytes(auth_data)
            Form1.theuri = New Uri("https://cloud.horizon.vmware.com/api/login/login")
            If Form1.ssession = "" Then
                Dim sResult As String = SendRequest_Enzo(Form1.theuri, auth_bytes, "application/json;charset=utf-8", "POST")
                If sResult = "Success" Then
                    Form1.imgconnected.Visible = True
                    Form1.imgdisconnected.Visible = False
                    Return True
                ElseIf sResult = "Failed" Then
                    Form1.imgdisconnected.Visible = True
                    Form1.imgconnected.Visible = False
                    Return False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts jsonDataBytes with headers set like a browser's, reads the JSON reply and stores its
    ''' redemption token on Form1. Any exception is caught here and shown in a message box, so
    ''' callers only ever get the strings "Success" or "Failed".
    ''' </summary>
    Public Function SendRequest_Enzo(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
        Dim responseData As String = ""

        Dim js As New JavaScriptSerializer
        Try
            Dim stream As System.IO.Stream
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(uri)
            request.ContentType = contentType
            request.Method = method
            request.ContentLength = jsonDataBytes.Length
            ' Sharing Form1's cookie container keeps any session cookies set here for the second
            ' request.
            request.CookieContainer = Form1.cookies
            request.Host = "cloud.horizon.vmware.com"
            request.Accept = "application/json, text/plain, */*"
            request.Referer = "https://cloud.horizon.vmware.com/login/?redirect_uri=/horizonadmin"
            request.KeepAlive = True
            request.Headers.Add("Accept-Language:en-US,en;q=0.5")
            request.Headers.Add("Accept-Encoding:gzip, deflate")
            request.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate

            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            requestStream.Close()
            Dim response As HttpWebResponse = CType(request.GetResponse, System.Net.HttpWebResponse)
            stream = request.GetResponse().GetResponseStream()
            Dim ck As Cookie
            ' Each response cookie overwrites Form1.shydraloc, so only the last cookie's value is
            ' kept.
            For Each ck In response.Cookies
                Form1.shydraloc = ck.Value
            Next

            Dim sr As StreamReader = New StreamReader(stream)
            responseData = sr.ReadToEnd()

            ' Wrapping the single JSON object in brackets lets it deserialize as a list of
            ' EnzoToken. For a one-object reply the list has one entry, and the loop keeps the
            ' last entry's token.
            Dim sJSON As String = "[" & responseData & "]"
            Dim oList As List(Of EnzoToken) = js.Deserialize(sJSON, GetType(List(Of EnzoToken)))
            For eToken As Integer = 0 To oList.Count - 1 Step 1
                Form1.sredemptiontoken = oList(eToken).redemptionToken
            Next

            sr.Close()
            response.Close()
            Form1.imginitialcert.Visible = False
            Form1.imggoodcert.Visible = True
            Return "Success"

        Catch ex As WebException
            ' TrustFailure is the status given when the server certificate fails validation, so it
            ' gets its own message instead of the general one.
            If ex.Status = WebExceptionStatus.TrustFailure Then
                ' Display error message
                MsgBox("The server certificate is not trusted!", MsgBoxStyle.Critical, "Certificate Not Trusted")
                Return "Failed"
            End If

            MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"
        End Try

    End Function

    ''' <summary>
    ''' Sends the redemption token from the first step. The token is put into the JSON between
    ''' quotes as it is, without serializing it. Returns True only on "Success".
    ''' </summary>
    Public Function connect_enzo1() As Boolean
        Dim auth_data As String = "{""redemptionToken"" : """ & Form1.sredemptiontoken & """}"

        Dim auth_bytes As Byte()
        auth_bytes = Encoding.UTF8.GetBytes(auth_data)
        Form1.theuri = New Uri("https://cloud.horizon.vmware.com/api/login")
        Dim sResult As String = SendRequest_Enzo1(Form1.theuri, auth_bytes, "application/json", "POST")
        If sResult = "Success" Then
            Form1.imgconnected.Visible = True
            Form1.imgdisconnected.Visible = False
            Return True
        ElseIf sResult = "Failed" Then
            Form1.imgdisconnected.Visible = True
            Form1.imgconnected.Visible = False
            Return False
        End If
    End Function

    ''' <summary>
    ''' The reply body is not parsed: the whole text goes to Form1.soauth. The Referer carries the
    ''' redemption token as a code query value.
    ''' </summary>
    Public Function SendRequest_Enzo1(ByVal uri As Uri, ByVal jsonDataBytes As Byte(), ByVal contentType As String, ByVal method As String) As String
        Dim responseData As String = ""

        Dim js As New JavaScriptSerializer
        Try
            Dim stream As System.IO.Stream
            Dim loginstream As System.IO.StreamReader
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(uri)
            request.ContentType = contentType
            request.Method = method
            request.ContentLength = jsonDataBytes.Length
            request.CookieContainer = Form1.cookies
            request.Host = "cloud.horizon.vmware.com"
            request.UserAgent = "Mozilla/5.0 (Macintosh; Intel Mac OS X 10.11; rv:46.0) Gecko/20100101 Firefox/46.0"
            request.Accept = "*/*"
            request.Referer = "https://cloud.horizon.vmware.com/horizonadmin/?code=" & Form1.sredemptiontoken
            request.KeepAlive = True
            request.Headers.Add("Accept-Language:en-US,en;q=0.5")
            request.Headers.Add("Accept-Encoding:gzip, deflate")
            request.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate

            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Write(jsonDataBytes, 0, jsonDataBytes.Length)
            requestStream.Close()

            Dim response As HttpWebResponse = CType(request.GetResponse, System.Net.HttpWebResponse)
            stream = request.GetResponse().GetResponseStream()
            Dim ck As Cookie
            For Each ck In response.Cookies

            Next
            loginstream = New StreamReader(stream)
            responseData = loginstream.ReadToEnd()
            Form1.soauth = responseData
            loginstream.Close()
            response.Close()
            Return "Success"
        Catch ex As WebException
            ' Errors are sorted by looking for the status code in the exception message text, not
            ' by reading the response's status property.
            If InStr(ex.Message, "404") > 0 Then
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            ElseIf InStr(ex.Message, "400") > 0 Then
                ' For a 400 reply, the error body from the server is read so its message can be
                ' shown instead of the generic one.
                Dim stream As StreamReader = New StreamReader(ex.Response.GetResponseStream())
                Dim content As String = stream.ReadToEnd()
                ' The text after the first colon, as in dlgavlogin's error handlers.
                Dim message As String = dlgavlogin.ErrorBodyMessage(content, ex.Message)
                MsgBox("Error Logging into App Volumes Manager: " & vbNewLine & message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            Else
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
                Return "Failed"
            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
            Return "Failed"
        End Try

    End Function
    ''' <summary>
    ''' Has the signature of a certificate validation callback. Before deciding, it writes the
    ''' presented certificate's hash string to dlgavlogin.scerthash, so that hash is kept even when
    ''' the certificate is rejected. An empty Form1.atrustedcerts rejects every certificate.
    ''' Otherwise a certificate is accepted only if its hash string equals one of the stored entries
    ''' exactly, as a plain string comparison.
    ''' </summary>
    Private Shared Function ServerCertificateValidationCallback(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        dlgavlogin.scerthash = certificate.GetCertHashString
        If Form1.atrustedcerts.Count = 0 Then
            Return False
        Else
            For Each cert In Form1.atrustedcerts
                If cert = certificate.GetCertHashString() Then
                    Form1.imgbadcert.Visible = True
                    Form1.imginitialcert.Visible = False
                    Return True
                End If
            Next
            Return False
        End If

    End Function
    Private Sub dlgenzo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub txtusername_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtusername.TextChanged
        ' Runs on every change to the text, so the registry value always holds the latest
        ' username, including partial text while it is typed.
        Form1.Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "MYVMW_Username", txtusername.Text)
    End Sub
End Class
