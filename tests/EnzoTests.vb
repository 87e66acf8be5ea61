Imports AppVolumes_Toolbox.My

Public Class EnzoTests
    ''' <summary>
    ''' Returns a handler that fills the cloud login dialog with a fixed user and the given password
    ''' and presses OK; the DirectCast throws InvalidCastException if the form passed in is not a
    ''' dlgenzo.
    ''' </summary>
    Private Shared Function CloudSignIn(password As String) As Action(Of Form)
        Return Sub(d)
                   Dim dlg = DirectCast(d, dlgenzo)
                   dlg.txtusername.Text = "jane@evteto.com"
                   dlg.txtpw.Text = password
                   dlg.OK_Button.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Enzo mode is switched on over cleared settings, then the form is restarted so it starts in
    ''' that mode; trusting the server's certificate hash afterwards keeps the certificate prompt
    ''' from appearing.
    ''' </summary>
    Private Shared Function EnzoMode() As Form1
        UI.ClearSettings()
        Dim f = UI.MainForm()
        f.chkEnzo.Checked = True
        f = UI.MainForm(restart:=True)
        f.atrustedcerts.Add(Stand_in.StubCertHash())
        Return f
    End Function

    <Fact>
    Public Sub CloudSignInReachesTheTenantThroughItsFloatingIP()
        UI.Run(Sub()
                   Stand_in.Restart()
                   Dim f = EnzoMode()
                   Assert.True(f.chkEnzo.Checked)
                   ' In Enzo mode the manager address is reduced to its scheme and host.
                   Assert.Equal("https://" & New Uri(f.txtAVManager.Text).Host, f.txtAVManager.Text)
                   Dim cloudlogin = MyProject.Forms.dlgenzo.Text
                   Dim seen = UI.Click(f.cmdlogin, Sub(d)
                                                       CloudSignIn("CloudPass1")(d)
                                                       ' The dialog is cancelled only when it is still open
                                                       ' after OK, so a failed sign-in does not leave it
                                                       ' open.
                                                       If d.Visible Then d.DialogResult = DialogResult.Cancel
                                                   End Sub, Stand_in.SignIn())
                   ' Two dialogs appear in order: the cloud login first, then the instance login.
                   Assert.Equal({cloudlogin, "Login to Enzo Instance"}, seen)
                   Assert.True(f.benzo)
                   ' The primary IP box and the status text must both show the address found for
                   ' the tenant.
                   Assert.Equal("127.0.0.1", f.txtprimaryip.Text)
                   Assert.Equal("Connected to Tenant Appliance: 127.0.0.1", f.statusstrip.Text)
                   Assert.StartsWith("Disconnect from ", f.cmdlogin.Text)
                   Assert.True(f.tabAV.Enabled)

                   UI.Answer(Sub() f.tabAV.SelectedTab = f.tabWritables)
                   Assert.Equal(3, f.lstWritables.Items.Count)
                   UI.Answer(Sub() f.tabAV.SelectedTab = f.tabAppStacks)
                   Assert.Equal(3, f.lstAS.Items.Count)
                   UI.Answer(Sub() f.tabAV.SelectedTab = f.Assignments)
                   ' The desktop pool row has one field fewer than the two application rows.
                   Assert.Equal({"Finance Desktop|Native|2|Yes|2|Windows 10 x64|101",
                                 "Kiosk Layout|Customization|0|No|1|Windows 10 x64|102",
                                 "fin-pool|Desktop Pool|4|N/A|1|Windows 10 x64"}, UI.Rows(f.LstAssignments))
               End Sub)
    End Sub

    <Fact>
    Public Sub WrongCloudPasswordShowsTheErrorAndTheDialogStays()
        UI.Run(Sub()
                   Dim f = EnzoMode()
                   Dim stays As Boolean
                   Dim seen = UI.Click(f.cmdlogin, Sub(d)
                                                       CloudSignIn("wrong")(d)
                                                       ' Visibility is read before the dialog is cancelled,
                                                       ' which shows that a 401 leaves it open for another
                                                       ' try.
                                                       stays = d.Visible
                                                       d.DialogResult = DialogResult.Cancel
                                                   End Sub, UI.Press(DialogResult.OK))
                   ' The second returned text is the error shown for the rejected password.
                   Assert.Equal("Error: The remote server returned an error: (401) Unauthorized.", seen(1))
                   Assert.True(stays)
                   Assert.False(f.benzo)
                   Assert.False(f.tabAV.Enabled)
               End Sub)
    End Sub
End Class
