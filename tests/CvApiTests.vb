''' <summary>
''' Drives the main form against a running Stand_in server. Each test gets a connected form from
''' Stand_in.Connected, then clicks buttons, changes tabs and opens menu items, and asserts on list
''' rows, label visibility, log text and the message texts returned. The expected rows, durations
''' and counts come from the server's data file, so they change if that file changes.
''' EmptyInventoryTests writes a copy of that data with the inventory arrays emptied and restarts
''' the server on it. A Finally block then restarts the server without the file argument, so the
''' emptied data does not outlive the test even when an assertion fails.
''' </summary>
Public Class CvApiTests
    <Fact>
    Public Sub OnlineEntitiesListTheStandInsEntities()
        UI.Run(Sub()
                   Dim f = Stand_in.Connected()
                   UI.Click(f.cmdGetOnline)
                   ' Each row is cut after its first pipe, so the leading column is left out of
                   ' the comparison; for example "x|User|a" becomes "User|a".
                   Dim rows = UI.Rows(f.lstOnline).Select(Function(r) r.Substring(r.IndexOf("|"c) + 1)).ToList()
                   ' Both the order and the text of the two rows are checked, durations included.
                   Assert.Equal({"User|EVTETO\jdoe|Good|1 hours 35 minutes", "Computer|EVTETO\PC01$|Good|1 days 1 hours"}, rows)
                   ' With entries present the no-online label must stay hidden; the
                   ' empty-inventory test below checks the opposite case.
                   Assert.False(f.lblnoonline.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub AttachmentsListTheStandInsAttachments()
        UI.Run(Sub()
                   Dim f = Stand_in.Connected()
                   ' Only the tab is changed here, so the rows asserted below must be loaded by
                   ' the tab change itself.
                   UI.Answer(Sub() f.tabAV.SelectedTab = f.tabAttachments)
                   Dim rows = UI.Rows(f.lstAttachments)
                   Assert.Equal(2, rows.Count)
                   ' Only the prefix and suffix are checked; the column between the machine name
                   ' and the duration is not asserted.
                   Assert.StartsWith("AppStack|User|Office|EVTETO\PC01$|", rows(0))
                   Assert.EndsWith("|1 hours 35 minutes", rows(0))
                   Assert.StartsWith("Writable|User|jdoe!20!wv|EVTETO\PC01$|", rows(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub ServerLogShownTailedSearchedAutoRefreshedAndDownloaded()
        UI.Run(Sub()
                   Dim f = Stand_in.Connected()
                   UI.Answer(Sub() f.tabAV.SelectedTab = f.tabLogs)
                   UI.Click(f.cmdrefreshlogs)
                   Assert.Contains("POST /cv_api/sessions 200", f.rtblog.Text)
                   ' The caret is expected at the very end of the text after a refresh, so the
                   ' newest entry is the one in view.
                   Assert.Equal(f.rtblog.TextLength, f.rtblog.SelectionStart)
                   ' Twenty-five more refreshes grow the log well past 20 lines, so the tail check
                   ' below can tell a trimmed view from the full log.
                   For i = 1 To 25
                       UI.Click(f.cmdrefreshlogs)
                   Next
                   f.chktail.Checked = True
                   UI.Click(f.cmdrefreshlogs)
                   ' Trailing whitespace is trimmed before splitting on line feeds, so a final
                   ' newline is not counted as an extra line.
                   Assert.Equal(20, f.rtblog.Text.TrimEnd().Split(vbLf).Length)
                   Assert.EndsWith("GET /activity/server_tail 200", f.rtblog.Text.TrimEnd())

                   ' The typed search term must be red at both its first and its last occurrence,
                   ' so more than the first match has to be coloured.
                   UI.Answer(Sub() f.SearchToolStripMenuItem.PerformClick(), UI.Type("server_tail"))
                   Dim at = f.rtblog.Text.IndexOf("server_tail")
                   ' 11 is the length of "server_tail".
                   f.rtblog.Select(at, 11)
                   Assert.Equal(Drawing.Color.Red, f.rtblog.SelectionColor)
                   f.rtblog.Select(f.rtblog.Text.LastIndexOf("server_tail"), 11)
                   Assert.Equal(Drawing.Color.Red, f.rtblog.SelectionColor)

                   ' A refresh of 1 second maps to a Timer1 interval of 1000 ms.
                   f.txtrefresh.Text = "1"
                   f.chkrefresh.Checked = True
                   Assert.Equal(1000, f.Timer1.Interval)
                   Dim before = f.rtblog.Text
                   ' Waits at most three seconds for the log text to change, pumping the message
                   ' loop so the timer's Tick can run on this thread.
                   Dim until = DateTime.Now.AddSeconds(3)
                   Do While f.rtblog.Text = before AndAlso DateTime.Now < until
                       Application.DoEvents()
                       Threading.Thread.Sleep(50)
                   Loop
                   ' Auto refresh is switched off before asserting, so the timer stops firing
                   ' during the later steps.
                   f.chkrefresh.Checked = False
                   Assert.NotEqual(before, f.rtblog.Text)
                   ' Zero seconds is refused: turning auto refresh on shows a prompt, the interval
                   ' stays at 1000 and the box is set back to "1".
                   f.txtrefresh.Text = "0"
                   Assert.Equal({"Please enter the number of seconds between refreshes."}, UI.Answer(Sub() f.chkrefresh.Checked = True, UI.Press(DialogResult.OK)))
                   Assert.Equal(1000, f.Timer1.Interval)
                   Assert.Equal("1", f.txtrefresh.Text)
                   f.chkrefresh.Checked = False

                   ' A GUID-based name keeps separate runs from writing to the same file.
                   Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".log")
                   Dim seen = UI.Click(f.cmdExport, UI.SaveAs(file), UI.Press(DialogResult.OK))
                   ' The second returned text must be the export confirmation naming the chosen
                   ' path.
                   Assert.EndsWith(" Log Exported to: " & file, seen(1))
                   Assert.Contains("GET /activity/server_tail 200", IO.File.ReadAllText(file))
                   ' More than 25 lines shows that the export writes the whole log and not the
                   ' 20-line tail still on screen.
                   Assert.True(IO.File.ReadAllText(file).Split(vbLf).Length > 25)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndExitAsks()
        UI.Run(Sub()
                   Dim f = UI.MainForm()
                   Dim seen = UI.Answer(Sub() f.AboutToolStripMenuItem.PerformClick(), UI.Press(DialogResult.OK))
                   ' The CRLFs on both sides mean the version must sit on a line of its own in the
                   ' about text.
                   Assert.Contains(vbCrLf & "Version: " & f.ProductVersion & vbCrLf, seen.Single())
                   ' Answering No to the exit prompt leaves the form open, and exactly one message
                   ' is expected.
                   seen = UI.Answer(Sub() f.ExitToolStripMenuItem.PerformClick(), UI.Press(DialogResult.No))
                   Assert.Equal({"Are you sure you want to exit?"}, seen)
               End Sub)
    End Sub
End Class

Public Class EmptyInventoryTests
    <Fact>
    Public Sub NoneMessagesForAnEmptyInventory()
        UI.Run(Sub()
                   Dim js As New Web.Script.Serialization.JavaScriptSerializer
                   ' Starts from the server's own data file, so only the keys listed below differ.
                   Dim data = js.Deserialize(Of Dictionary(Of String, Object))(IO.File.ReadAllText(IO.Path.Combine(Stand_in.Root(), "stubs/data.json")))
                   For Each key In {"online", "attachments", "services", "stacks", "applications", "writables"}
                       ' Each inventory collection becomes an empty array rather than being
                       ' removed, so the key is still present.
                       data(key) = New Object() {}
                   Next
                   Dim file = IO.Path.GetTempFileName()
                   IO.File.WriteAllText(file, js.Serialize(data))
                   Stand_in.Restart(data:=file)
                   Try
                       Dim f = Stand_in.Connected()
                       UI.Click(f.cmdGetOnline)
                       Assert.True(f.lblnoonline.Visible)
                       ' Each tab is visited once to load its empty list; the last visit is
                       ' applications, so lblnoapps is checked first without selecting that tab
                       ' again.
                       For Each page In {f.tabWritables, f.tabAttachments, f.tabAppStacks, f.Assignments, f.tabApplications}
                           UI.Answer(Sub() f.tabAV.SelectedTab = page)
                       Next
                       Assert.True(f.lblnoapps.Visible)
                       f.tabAV.SelectedTab = f.tabAttachments
                       Assert.True(f.lblnoattachments.Visible)
                       f.tabAV.SelectedTab = f.tabAppStacks
                       Assert.True(f.lblnoas.Visible)
                       f.tabAV.SelectedTab = f.Assignments
                       Assert.True(f.lblnoassignments.Visible)
                       f.tabAV.SelectedTab = f.tabWritables
                       Assert.True(f.lblnowv.Visible)
                   Finally
                       Stand_in.Restart()
                   End Try
               End Sub)
    End Sub
End Class
