Imports AppVolumes_Toolbox.My

Public Class StartTests
    <Fact>
    Public Sub OpensWithTabsDisabledAndRestoresSavedSettings()
        UI.Run(Sub()
                   ' Settings are cleared first, so the restored values can only come from this
                   ' test.
                   UI.ClearSettings()
                   Dim f = UI.MainForm()
                   Assert.False(f.tabAV.Enabled)
                   f.txtAVManager.Text = "https://localhost"
                   MyProject.Forms.dlgavlogin.txtusername.Text = "admin"
                   MyProject.Forms.dlgavlogin.txtDomain.Text = "EVTETO"
                   MyProject.Forms.dlgenzo.txtusername.Text = "jane@evteto.com"
                   ' Discarding both default instances means that after the restart the dialogs
                   ' are created again and their fields must come from saved settings.
                   MyProject.Forms.dlgavlogin = Nothing
                   MyProject.Forms.dlgenzo = Nothing
                   f = UI.MainForm(restart:=True)
                   ' Restored settings do not reconnect, so the tabs stay disabled.
                   Assert.False(f.tabAV.Enabled)
                   Assert.Equal("https://localhost", f.txtAVManager.Text)
                   Assert.Equal("admin", MyProject.Forms.dlgavlogin.txtusername.Text)
                   Assert.Equal("EVTETO", MyProject.Forms.dlgavlogin.txtDomain.Text)
                   Assert.Equal("jane@evteto.com", MyProject.Forms.dlgenzo.txtusername.Text)
               End Sub)
    End Sub
End Class
