Imports AppVolumes_Toolbox.My

Public Class SignInTests
    <Fact>
    Public Sub SignInToVersion3AcceptingTheCertificate()
        UI.Run(Sub()
                   ' Settings are cleared so that no certificate hash is saved and the certificate
                   ' prompt must appear.
                   UI.ClearSettings()
                   Dim f = UI.MainForm()
                   f.txtAVManager.Text = "https://localhost"
                   ' The login dialog's title is read before the click so it can be compared with
                   ' the texts returned.
                   Dim cert As dlgCert = Nothing, login = MyProject.Forms.dlgavlogin.Text
                   ' The handlers are used in order: the first answers the login dialog, and the
                   ' second keeps the certificate dialog for later checks and accepts it.
                   Dim seen = UI.Click(f.cmdlogin, Stand_in.SignIn(), Sub(d)
                                                                    cert = d
                                                                    d.DialogResult = DialogResult.OK
                                                                End Sub)
                   Assert.Equal({login, "Certificate"}, seen)
                   Assert.Contains("Toolbox Stand-in CA", cert.lblIssuedBy.Text)
                   ' The thumbprint shown must equal the hash of the server's certificate.
                   Assert.Equal("Thumbprint: " & Stand_in.StubCertHash(), cert.lblthumbprint.Text)
                   Assert.StartsWith("Disconnect from ", f.cmdlogin.Text)
                   Assert.True(f.tabAV.Enabled)
                   ' A 3.x version string gives major version "3" and a non-empty version-3
                   ' session.
                   Assert.Equal("3", f.smajorversion)
                   Assert.NotEqual("", f.sav3session)
                   Assert.EndsWith(" Version: 3.0.1-1234", f.statusstrip.Text)
                   Assert.True(f.imgconnected.Visible)
                   ' The later calls accept only a trusted certificate too.
                   Dim stub = Stand_in.StubCert()
                   Assert.True(f.AcceptTrustedCertificate(Nothing, stub, Nothing, Net.Security.SslPolicyErrors.None))
                   ' Clearing the list is enough to make the same certificate fail even with
                   ' SslPolicyErrors.None, so the callback's verdict rests on that list.
                   f.atrustedcerts.Clear()
                   Assert.False(f.AcceptTrustedCertificate(Nothing, stub, Nothing, Net.Security.SslPolicyErrors.None))
                   ' A later start trusts the saved hash without asking; quotes and backslashes in a
                   ' password reach the server as typed.
                   f = UI.MainForm(restart:=True)
                   ' Setting the default instance to Nothing makes the next access create a new
                   ' dialog.
                   MyProject.Forms.dlgavlogin = Nothing
                   seen = UI.Click(f.cmdlogin, Sub(d)
                                                   Stand_in.SignIn("Pa""ss\1", "ops")(d)
                                                   If d.Visible Then d.DialogResult = DialogResult.Cancel
                                               End Sub)
                   ' Only the login dialog appears with no certificate prompt, because the hash
                   ' accepted in the first session is trusted after the restart.
                   Assert.Equal({login}, seen)
                   Assert.True(f.tabAV.Enabled)
               End Sub)
    End Sub
End Class

Public Class SignInRuleTests
    <Fact>
    Public Sub RefusesAddressWithoutHttpOrWithPort()
        UI.Run(Sub()
                   Dim f = UI.MainForm()
                   ' An address without a scheme is refused, and the warning is the only text
                   ' returned for the click.
                   f.txtAVManager.Text = "localhost"
                   Assert.Equal({"Please provide the full path to the AV Manager - https://avmanager.company.com"}, UI.Click(f.cmdlogin, UI.Press(DialogResult.OK)))
                   ' A port is refused even when the address starts with https.
                   f.txtAVManager.Text = "https://localhost:3443"
                   Assert.Equal({"Please enter the AV Manager Address without ports - https://avmanager.company.com"}, UI.Click(f.cmdlogin, UI.Press(DialogResult.OK)))
                   Assert.False(f.tabAV.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheErrorAndTheDialogStays()
        UI.Run(Sub()
                   Dim f = UI.MainForm()
                   ' Trusting the certificate up front keeps the certificate prompt out of this
                   ' test, so only the password can fail.
                   f.atrustedcerts.Add(Stand_in.StubCertHash())
                   f.txtAVManager.Text = "https://localhost"
                   Dim connect = f.cmdlogin.Text
                   Dim stays As Boolean
                   Dim seen = UI.Click(f.cmdlogin, Sub(d)
                                                       Stand_in.SignIn("wrong")(d)
                                                       stays = d.Visible
                                                       d.DialogResult = DialogResult.Cancel
                                                   End Sub)
                   Assert.True(stays)
                   Assert.StartsWith("Error Logging into ", seen(1))
                   Assert.False(f.tabAV.Enabled)
                   ' The button keeps its connect text, so the failed attempt does not switch the
                   ' form to its connected state.
                   Assert.Equal(connect, f.cmdlogin.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelledCertificateShowsInvalidCertificateAndTheDialogStays()
        UI.Run(Sub()
                   UI.ClearSettings()
                   Dim f = UI.MainForm()
                   f.txtAVManager.Text = "https://localhost"
                   Dim stays As Boolean
                   ' Cancelling the certificate prompt is answered by the invalid-certificate
                   ' message, which OK dismisses; the second and third returned texts check that
                   ' order.
                   Dim seen = UI.Click(f.cmdlogin, Sub(d)
                                                       Stand_in.SignIn()(d)
                                                       stays = d.Visible
                                                       d.DialogResult = DialogResult.Cancel
                                                   End Sub, UI.Press(DialogResult.Cancel), UI.Press(DialogResult.OK))
                   Assert.True(stays)
                   Assert.Equal("Certificate", seen(1))
                   Assert.StartsWith("Cannot connect to server https://localhost" & vbCrLf & "becuase of an invalid Certificate", seen(2))
                   Assert.False(f.tabAV.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub Version2FallsBackToThePlainAddressAndDisablesVersion3Tabs()
        UI.Run(Sub()
                   ' The server is restarted reporting a 2.x version; the Finally restarts it
                   ' without a version so later tests do not run against 2.x.
                   Stand_in.Restart("2.12.0-5678")
                   Try
                       Dim f = Stand_in.Connected()
                       Assert.Equal("2", f.smajorversion)
                       Assert.True(f.bav210)
                       Assert.StartsWith("Disconnect from ", f.cmdlogin.Text)
                       ' Pages are addressed by position, so reordering the tabs changes what
                       ' these asserts cover.
                       Assert.False(f.tabAV.TabPages(2).Enabled)
                       Assert.False(f.tabAV.TabPages(5).Enabled)
                       Assert.False(f.tabAV.TabPages(6).Enabled)
                       Assert.True(f.tabAV.TabPages(3).Enabled)
                   Finally
                       Stand_in.Restart()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectClearsTheSessionAndTheLists()
        UI.Run(Sub()
                   Dim f = Stand_in.Connected()
                   UI.Answer(Sub() f.tabAV.SelectedTab = f.tabWritables)
                   Assert.NotEqual(0, f.lstWritables.Items.Count)
                   Dim disconnect = f.cmdlogin.Text
                   ' Answering Yes confirms the disconnect; the prompt names the manager address.
                   Dim seen = UI.Click(f.cmdlogin, UI.Press(DialogResult.Yes))
                   Assert.Equal({"Are you sure you want to disconnect from https://localhost?"}, seen)
                   Assert.NotEqual(disconnect, f.cmdlogin.Text)
                   Assert.StartsWith("Connect to ", f.cmdlogin.Text)
                   ' Disconnecting empties the loaded lists and resets the session string to
                   ' empty.
                   Assert.Equal(0, f.lstWritables.Items.Count)
                   Assert.Equal("", f.ssession)
                   Assert.False(f.tabAV.Enabled)
                   Assert.True(f.imgdisconnected.Visible)
                   Assert.False(f.imgconnected.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExpiredSessionAsksToLoginAgain()
        UI.Run(Sub()
                   Dim f = Stand_in.Connected()
                   ' The server is restarted while the form stays connected, so the session the
                   ' form holds is no longer accepted.
                   Stand_in.Restart()
                   ' Every message shown while the tab loads must be the expiry notice; two OK
                   ' answers are supplied and at least one message must appear.
                   Dim seen = UI.Answer(Sub() f.tabAV.SelectedTab = f.tabWritables, UI.Press(DialogResult.OK), UI.Press(DialogResult.OK))
                   Assert.NotEmpty(seen)
                   Assert.All(seen, Sub(m) Assert.Equal("Session expired. Please login again.", m))
               End Sub)
    End Sub
End Class
