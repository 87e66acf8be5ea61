''' <summary>
''' Drives the Writables tab of the main form against the data that Stand_in.Restart loads, and
''' checks the list after expand, disable, enable and delete, plus the refusal message each command
''' shows for a bad selection. Every test runs inside UI.Run, so the forms are fresh and live on the
''' single STA thread. Each step ticks rows with UI.Check, then UI.Click answers the modal forms in
''' the given order and returns their texts, which are read by index. Within a test the steps must
''' stay in order, because each assert relies on the server changes made before it.
''' </summary>
Public Class WritableTests
    ''' <summary>
    ''' Restarts the server first so that every test begins from the same three volumes, whatever
    ''' earlier tests changed.
    ''' </summary>
    Private Shared Function Writables() As Form1
        Stand_in.Restart()
        Dim f = Stand_in.Connected()
        ' The tab is switched inside UI.Answer with no steps, so any modal form the switch opens
        ' is cancelled and the tab is pumped with DoEvents before the list is read.
        UI.Answer(Sub() f.tabAV.SelectedTab = f.tabWritables)
        Return f
    End Function

    <Fact>
    Public Sub ListDeleteExpandDisableAndEnable()
        UI.Run(Sub()
                   Dim f = Writables()
                   ' The sixth cell, index 5, is the enabled state that later asserts read through
                   ' SubItems(5).
                   Assert.Equal({"jdoe!20!wv|User|2048|10240|80|enabled|Attached|ds1|2026-12-14 08:30:00|wv-1",
                                 "asmith!20!wv|User|1120|5120|78|enabled|Detached|ds1|2026-12-10 17:02:00|wv-2",
                                 "newhire!20!wv|User|0|0|0|enabled|Detached|ds2||wv-3"}, UI.Rows(f.lstWritables))

                   UI.Check(f.lstWritables, "asmith!20!wv")
                   ' The steps answer the forms in order: Yes to confirm, "8192" typed into the
                   ' input box, then OK to the result; seen(1) is the text of the second form, the
                   ' one answered by Type.
                   Dim seen = UI.Click(f.cmdExpandWV, UI.Press(DialogResult.Yes), UI.Type("8192"), UI.Press(DialogResult.OK))
                   Assert.Equal("Expand Writable Volume", seen(1))
                   ' Refreshing reads the list back from the server, so the next assert checks the
                   ' stored size of 8192, not just the list's own update.
                   UI.Click(f.cmdGetWritables)
                   Assert.Contains("asmith!20!wv|User|1120|8192|86|enabled|Detached|ds1|2026-12-10 17:02:00|wv-2", UI.Rows(f.lstWritables))

                   UI.Check(f.lstWritables, "asmith!20!wv", "newhire!20!wv")
                   UI.Click(f.cmddisableWV, UI.Press(DialogResult.Yes), UI.Press(DialogResult.OK))
                   ' Only the two ticked rows become disabled, and jdoe keeps enabled.
                   Assert.Equal({"enabled", "disabled", "disabled"}, f.lstWritables.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(5).Text))
                   ' Check unticks every unnamed row, so enable acts on newhire alone and asmith
                   ' stays disabled.
                   UI.Check(f.lstWritables, "newhire!20!wv")
                   UI.Click(f.cmdenablewv, UI.Press(DialogResult.Yes), UI.Press(DialogResult.OK))
                   Assert.Equal({"enabled", "disabled", "enabled"}, f.lstWritables.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(5).Text))

                   UI.Check(f.lstWritables, "asmith!20!wv")
                   seen = UI.Click(f.cmdDeleteWV, UI.Press(DialogResult.Yes), UI.Press(DialogResult.OK))
                   Assert.Contains("Deleted writable volume asmith!20!wv", seen(1))
                   ' Only the deleted row is gone, and the other two keep their order.
                   Assert.Equal({"jdoe!20!wv", "newhire!20!wv"}, f.lstWritables.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub RefusesSeveralAttachedNeverMountedSmallerAndNothingSelected()
        UI.Run(Sub()
                   Dim f = Writables()
                   UI.Check(f.lstWritables, "asmith!20!wv", "newhire!20!wv")
                   ' With two rows ticked, the refusal is the only form shown, so seen holds
                   ' exactly that one text.
                   Assert.Equal({"You can only delete one Writable Volume at a time"}, UI.Click(f.cmdDeleteWV, UI.Press(DialogResult.OK)))
                   Assert.Equal({"You can only expand one Writable Volume at a time"}, UI.Click(f.cmdExpandWV, UI.Press(DialogResult.OK)))

                   UI.Check(f.lstWritables, "jdoe!20!wv")
                   ' jdoe is listed as Attached, so the delete is refused after the Yes, and
                   ' seen(1) carries the refusal.
                   Dim seen = UI.Click(f.cmdDeleteWV, UI.Press(DialogResult.Yes), UI.Press(DialogResult.OK))
                   Assert.StartsWith("The Writable Volume:" & vbCrLf & "jdoe!20!wv" & vbCrLf & vbCrLf & "is currently user attached", seen(1))

                   UI.Check(f.lstWritables, "newhire!20!wv")
                   ' newhire lists 0 for its sizes, and the expand is refused before any size is
                   ' asked for.
                   seen = UI.Click(f.cmdExpandWV, UI.Press(DialogResult.Yes), UI.Press(DialogResult.OK))
                   Assert.Equal("This Writable Volume has never been mounted and can't be expanded.", seen(1))

                   UI.Check(f.lstWritables, "asmith!20!wv")
                   ' seen(2) is the third form, shown after the typed size; 4096 is below the
                   ' current 5120, and the next try with 5120 itself is refused too, so the new
                   ' size must be strictly larger.
                   seen = UI.Click(f.cmdExpandWV, UI.Press(DialogResult.Yes), UI.Type("4096"), UI.Press(DialogResult.OK))
                   Assert.Equal("You must enter a size that is larger than the current size.", seen(2))
                   seen = UI.Click(f.cmdExpandWV, UI.Press(DialogResult.Yes), UI.Type("5120"), UI.Press(DialogResult.OK))
                   Assert.Equal("You must enter a size that is larger than the current size.", seen(2))

                   ' With no names given, every row is unticked.
                   UI.Check(f.lstWritables)
                   Assert.Equal({"Please select a Writable Volume to Disable"}, UI.Click(f.cmddisableWV, UI.Press(DialogResult.OK)))
                   Assert.Equal({"Please select a Writable Volume to Enable"}, UI.Click(f.cmdenablewv, UI.Press(DialogResult.OK)))
                   ' After refreshing, three rows that are all enabled show that none of the
                   ' refusals changed the server.
                   UI.Click(f.cmdGetWritables)
                   Assert.Equal(3, f.lstWritables.Items.Count)
                   Assert.All(UI.Rows(f.lstWritables), Sub(r) Assert.Contains("|enabled|", r))
               End Sub)
    End Sub
End Class
