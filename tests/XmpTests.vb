''' <summary>
''' Checks the AppStacks, Assignments and Applications tabs against Stand_in data, including the
''' dlgapps and dlgassignments dialogs opened from menu items. Each test connects with
''' Stand_in.Connected and switches tab through UI.Answer. Dialog contents are read inside an Answer
''' step, because a modal dialog can only be reached while it is shown, and the step then closes it
''' with its OK button. The delete test changes both server data and share files, so it restarts
''' Stand_in around its run, while the other tests rely on the data as a restart leaves it.
''' </summary>
Public Class XmpTests
    <Fact>
    Public Sub StacksListedWithTheirAppsAndFileShareSync()
        UI.Run(Sub()
                   Dim f = Stand_in.Connected()
                   UI.Answer(Sub() f.tabAV.SelectedTab = f.tabAppStacks)
                   Assert.Equal({"Office|2|2026-11-20 09:15:00|Windows 10 x64|1|Office.vmdk",
                                 "Graphics|1|2026-11-25 14:40:00|Windows 10 x64|2|Graphics.vmdk",
                                 "Tools|2|2026-12-02 08:05:00|Windows Server 2016|3|Tools.vmdk"}, UI.Rows(f.lstAS))
                   ' Selecting the first row, Office, picks the stack that the menu item acts on,
                   ' as the first text in seen confirms.
                   f.lstAS.Items(0).Selected = True
                   ' These are declared outside the step so that the step, which runs later
                   ' through BeginInvoke, can fill them for the asserts after Answer returns.
                   Dim apps As List(Of String) = Nothing, share = "", sync = ""
                   Dim seen = UI.Answer(Sub() f.ShowInstalledApplicationsToolStripMenuItem.PerformClick(),
                                        Sub(d)
                                            Dim dlg = DirectCast(d, dlgapps)
                                            apps = UI.Rows(dlg.lstApps)
                                            share = dlg.lblfileshare.Text & "|" & dlg.lblfilesync.Text
                                            ' The click opens a further modal form, answered by
                                            ' the second step, Press(OK); its text is the sync
                                            ' message in seen.
                                            dlg.cmdGetAS.PerformClick()
                                            dlg.OK_Button.PerformClick()
                                        End Sub, UI.Press(DialogResult.OK))
                   Assert.Equal({"Applications Installed in Office AppStack", "File Share Sync Initiated Successfully"}, seen)
                   Assert.Equal({"Word|Evteto Soft|16.0", "Excel|Evteto Soft|16.0"}, apps)
                   Assert.Equal("File Share: /tmp/avtoolbox-share|File Share Last Synced: 2026-12-01 10:00:00", share)
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRefusesAssignedStacksAndDeletesTheOthersWithTheirFiles()
        ' The stand-in is restarted afterwards too, so the other tests find the deleted stack again.
        Try
            UI.Run(Sub()
                       ' Restarting before the run gives a known set of three stacks and their
                       ' files on the share.
                       Stand_in.Restart()
                       Dim f = Stand_in.Connected()
                       UI.Answer(Sub() f.tabAV.SelectedTab = f.tabAppStacks)
                       ' With nothing ticked, only the refusal is shown.
                       Assert.Equal({"There are no AppStacks selected to Delete"}, UI.Click(f.cmdDeleteAS, UI.Press(DialogResult.OK)))

                       UI.Check(f.lstAS, "Office", "Graphics")
                       ' Ticking this makes delete remove the stack's files as well; the check
                       ' below confirms Graphics.vhd exists beforehand, so its later absence
                       ' proves the deletion.
                       f.ChkdeleteVMDK.Checked = True
                       Assert.True(IO.File.Exists("/tmp/avtoolbox-share/Graphics.vhd"))
                       ' Steps in order: Yes to confirm, OK to the refusal for Office (seen(1)),
                       ' and OK to the report for Graphics (seen(2)).
                       Dim seen = UI.Click(f.cmdDeleteAS, UI.Press(DialogResult.Yes), UI.Press(DialogResult.OK), UI.Press(DialogResult.OK))
                       Assert.Equal("The AppStack Office cannot be deleted." & vbCrLf & "The following Applications have User Assignments:" & vbCrLf & vbCrLf & "*Word" & vbCrLf & "*Excel" & vbCrLf, seen(1))
                       Assert.Contains("Graphics.vmdk was deleted" & vbCrLf & "Graphics.vhd was deleted" & vbCrLf & "Graphics.json was deleted", seen(2))
                       Assert.Contains("AppStack: ""Graphics"" Status:  was deleted", seen(2))
                       ' Office is refused because of its user assignments, so only Graphics
                       ' leaves the list.
                       Assert.Equal({"Office", "Tools"}, f.lstAS.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                       Assert.False(IO.File.Exists("/tmp/avtoolbox-share/Graphics.vmdk") Or IO.File.Exists("/tmp/avtoolbox-share/Graphics.vhd") Or IO.File.Exists("/tmp/avtoolbox-share/Graphics.json"))
                       ' The refused stack keeps its file on the share.
                       Assert.True(IO.File.Exists("/tmp/avtoolbox-share/Office.vmdk"))
                   End Sub)
        Finally
            Stand_in.Restart()
        End Try
    End Sub

    <Fact>
    Public Sub AssignmentsListedWithDetailsOfNativeOnes()
        UI.Run(Sub()
                   Dim f = Stand_in.Connected()
                   UI.Answer(Sub() f.tabAV.SelectedTab = f.Assignments)
                   Assert.Equal({"Finance Desktop|Native|2|Yes|2|Windows 10 x64|101",
                                 "Kiosk Layout|Customization|0|No|1|Windows 10 x64|102"}, UI.Rows(f.LstAssignments))
                   ' The first row, Finance Desktop, is a Native assignment, so the menu item
                   ' opens the details dialog.
                   f.LstAssignments.Items(0).Selected = True
                   Dim details As New List(Of String)
                   Dim seen = UI.Answer(Sub() f.ViewAssignmentDetailsToolStripMenuItem.PerformClick(),
                                        Sub(d)
                                            Dim dlg = DirectCast(d, dlgassignments)
                                            details.Add(dlg.lblos.Text)
                                            details.Add(dlg.lblServiceType.Text)
                                            details.AddRange(UI.Rows(dlg.lstApps))
                                            details.AddRange(UI.Rows(dlg.lstusers))
                                            dlg.OK_Button.PerformClick()
                                        End Sub)
                   ' Only the details dialog is shown, and its own OK button closes it.
                   Assert.Equal({"Assignment Details for: Finance Desktop"}, seen)
                   Assert.Equal({"Operating System: Windows 10 x64", "Service Type: Native", "Word|Evteto Soft|16.0", "Excel|Evteto Soft|16.0",
                                 "jdoe|User|CN=John Doe,OU=Finance,DC=evteto,DC=com", "Finance|Group|CN=Finance,OU=Groups,DC=evteto,DC=com"}, details)
                   ' The first row is deselected so that only the Customization row is selected,
                   ' which gets a message instead of the dialog.
                   f.LstAssignments.Items(0).Selected = False
                   f.LstAssignments.Items(1).Selected = True
                   Assert.Equal({"Desktop and Customization Assignments have no more details yet."},
                                UI.Answer(Sub() f.ViewAssignmentDetailsToolStripMenuItem.PerformClick(), UI.Press(DialogResult.OK)))
               End Sub)
    End Sub

    <Fact>
    Public Sub ApplicationsWithStackAndOperatingSystemNames()
        UI.Run(Sub()
                   Dim f = Stand_in.Connected()
                   ' Word and Excel are listed under Office here, matching the applications that
                   ' the dialogs in the tests above show.
                   UI.Answer(Sub() f.tabAV.SelectedTab = f.tabApplications)
                   Assert.Equal({"Word|16.0|1|Office|Windows 10 x64", "Excel|16.0|1|Office|Windows 10 x64", "Paint Studio|4.2|0|Graphics|Windows 10 x64",
                                 "Log Viewer|1.5|0|Tools|Windows Server 2016", "Disk Probe|2.0|0|Tools|Windows Server 2016"}, UI.Rows(f.lstapps))
               End Sub)
    End Sub
End Class
