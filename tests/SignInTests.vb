Imports AppVolumes_Toolbox.My

Public Class SignInTests
    <Fact>
    Public Sub J2_J4_SignInToVersion3AcceptingTheCertificate()
        UI.Run(Sub()
                   UI.ClearSettings()
                   Dim f = UI.MainForm()
                   f.txtAVManager.Text = "https://localhost"
                   Dim cert As dlgCert = Nothing
                   Dim seen = UI.Click(f.cmdlogin, Stand_in.SignIn(), Sub(d)
                                                                    cert = d
                                                                    d.DialogResult = DialogResult.OK
                                                                End Sub)
                   Assert.Equal({"Login to App Volumes Manager", "Certificate"}, seen)
                   Assert.Contains("Toolbox Stand-in CA", cert.lblIssuedBy.Text)
                   Assert.Equal("Thumbprint: " & Stand_in.StubCertHash(), cert.lbl256fp.Text)
                   Assert.Equal("Disconnect from App Volumes API", f.cmdlogin.Text)
                   Assert.True(f.tabAV.Enabled)
                   Assert.Equal("3", f.smajorversion)
                   Assert.NotEqual("", f.sav3session)
                   Assert.Equal("App Volumes Version: 3.0.1-1234", f.statusstrip.Text)
                   Assert.True(f.imgconnected.Visible)
                   ' A later start trusts the saved hash without asking.
                   f = UI.MainForm(restart:=True)
                   MyProject.Forms.dlgavlogin = Nothing
                   seen = UI.Click(f.cmdlogin, Stand_in.SignIn())
                   Assert.Equal({"Login to App Volumes Manager"}, seen)
                   Assert.True(f.tabAV.Enabled)
               End Sub)
    End Sub
End Class
