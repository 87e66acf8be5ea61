' Handles the main window's menu and button events: each action validates its input, asks for
' confirmation before changing anything, then builds a request address and passes it to getdata
' with a content type, an HTTP verb and a tag naming the operation. Addresses come from
' txtAVManager, or from txtprimaryip over https on port 3443 when benzo is set; when smajorversion
' is "3", ":3443" is appended to the manager address. Shared fields such as ssession, htapps,
' aassignments, sfileshare and sdeletedas carry state between these calls. Deletes, disables and
' enables then issue a GET that reloads the affected list, except the benzo branch of the writable
' delete. Timer1 and the wired chkrefresh handler drive periodic calls to get_log.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        ' The version shown is the assembly's product version, read at run time through
        ' Me.ProductVersion, so it changes with the build and not with this text.
        MsgBox("App Volumes Toolbox" & vbCrLf & "Version: " & Me.ProductVersion & vbCrLf & "Jane Doe - @janedoe" & vbCrLf & "Copyright © 2016", vbInformation, "About...")
    End Sub

    ''' <summary>
    ''' Each tick reloads the log through get_log. The interval and the enabled state are set only
    ''' by the chkrefresh handlers, so the timer stays idle until auto refresh is checked.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        get_log()
    End Sub

    Private Sub chkrefresh_CheckedChanged(sender As Object, e As EventArgs)
        If chkrefresh.CheckState = CheckState.Checked Then
            txtrefresh.Enabled = True
            Timer1.Interval = txtrefresh.Text * 1000
            Timer1.Enabled = True
        ElseIf chkrefresh.CheckState = CheckState.Unchecked Then
            txtrefresh.Enabled = False
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' End stops the process at once, so FormClosing and FormClosed are not raised and nothing
        ' in those handlers runs on this path.
        If MsgBox("Are you sure you want to exit?", vbYesNo + vbInformation) = vbYes Then
            End
        End If
    End Sub

    Private Sub SearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SearchToolStripMenuItem.Click
        Dim sInput As String
        sInput = InputBox("Enter String to Search For:", "Search")
        ' Unchecking auto refresh fires the wired CheckedChanged handler, which disables Timer1,
        ' so no tick calls get_log while the highlights are shown. If the user cancels, InputBox
        ' returns an empty string and highlight exits without changing anything.
        chkrefresh.CheckState = CheckState.Unchecked

        highlight(rtblog, sInput, Color.Red)
    End Sub

    ''' <summary>
    ''' Colours every occurrence of Word in T: the match is selected, then red text on black is
    ''' applied. The search is case-sensitive and starts one character past each match, so overlaps
    ''' count. For "aaa" and "aa", IndexOf gives 0, then 1 (from index 1), then -1 (from index 2),
    ''' giving two highlights. Earlier highlights are never cleared here.
    ''' </summary>
    Public Sub highlight(ByVal T As RichTextBox, ByVal Word As String, ByVal color1 As Color)
        Dim textlog As String = T.Text
        Dim index As Integer = 0
        Dim endOfText As Boolean = False

        ' A null or empty Word would match at every position, so the method leaves before the
        ' loop.
        If String.IsNullOrEmpty(Word) Then Exit Sub

        Do Until endOfText = True
            Dim n = textlog.IndexOf(Word, index)
            If n < 0 Then
                endOfText = True
            Else
                T.[Select](n, Word.Length)
                T.SelectionColor = color1
                T.SelectionBackColor = Color.Black
                ' Advancing by one and not by Word.Length lets overlapping matches be found. The
                ' loop ends because index grows on each pass until IndexOf returns -1.
                index = n + 1
            End If
        Loop
        ' Collapses the selection to the start so the last match is not left selected and later
        ' typing cannot overwrite it.
        T.[Select](0, 0)
    End Sub


    Private Sub cmdlogin_Click(sender As Object, e As EventArgs) Handles cmdlogin.Click
        ' InStr returns 0 when the text is absent, so this rejects an address with no "http" in
        ' any case. Both checks only look for a substring anywhere in the text, not at a fixed
        ' position.
        If InStr(LCase(txtAVManager.Text), "http") <= 0 Then
            MsgBox("Please provide the full path to the AV Manager - https://avmanager.company.com", vbOKOnly + vbExclamation, "Missing http")
            Exit Sub
        End If

        ' Any "3443" in the text is refused, because the API calls below append ":3443" themselves
        ' for major version 3 and benzo mode.
        If InStr(txtAVManager.Text, "3443") > 0 Then
            MsgBox("Please enter the AV Manager Address without ports - https://avmanager.company.com", vbOKOnly + vbExclamation, "Ports not required")
            Exit Sub
        End If

        ' The button caption doubles as the connection state, so both captions must match these
        ' Case strings exactly or the click does nothing.
        Select Case cmdlogin.Text
            Case "Connect to App Volumes API"
                If chkEnzo.Checked Then
                    dlgenzo.ShowDialog()
                Else
                    dlgavlogin.ShowDialog()
                End If
                ' A successful login is inferred from either session field being non-empty after
                ' the modal dialog closes; a cancelled dialog leaves the caption unchanged.
                If Not ssession = "" Or Not swemsession = "" Then
                    cmdlogin.Text = "Disconnect from App Volumes API" 'login is probably OK since we have a session variable
                End If
            Case "Disconnect from App Volumes API"
                If MsgBox("Are you sure you want to disconnect from " & Me.txtAVManager.Text & "?", vbQuestion + vbYesNo, "Disconnect from App Volumes API?") = vbYes Then
                    clean_up()
                    cmdlogin.Text = "Connect to App Volumes API"
                    ' The two status images are swapped together so exactly one of them is
                    ' visible.
                    imgconnected.Visible = False : imgdisconnected.Visible = True
                End If
        End Select
    End Sub

    Private Sub cmdGetAS_Click(sender As Object, e As EventArgs) Handles cmdGetAS.Click
        '*** Get the app STACKS
        Dim Uri As System.Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/application_packages")
        getdata(Uri, "application/json", "GET", "get_as")
    End Sub

    ''' <summary>
    ''' Deletes the checked app stacks in several steps. It first fetches applications and
    ''' assignments. After a confirmation listing every selected stack, any stack whose applications
    ''' appear in aassignments is refused. Each remaining stack optionally has its files removed
    ''' from the share, then is deleted by API call. Finally the list is reloaded and the
    ''' accumulated file report is shown.
    ''' </summary>
    Private Sub cmdDeleteAS_Click(sender As Object, e As EventArgs) Handles cmdDeleteAS.Click
        Dim lAS As ListViewItem
        Dim sAppID As String = ""
        Dim sFileName As String = ""
        Dim bShouldIDelete As Boolean = False
        Dim sMessage As String = ""
        Dim Uri As System.Uri
        sdeletedas = "" 'clear this buffer--just in case there are more than one items deleted
        sMessage = ""
        'lets check to see if there are any applications in this AppStack tthat have existing user assignments.
        'if they do, that makes this AppStack more important...so we should let the admin know that they cannot delete this AppStack until they remove the assignments

        '*** Get the applications
        Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/applications")
        ' The later checks read htapps, htapplications and aassignments, which are expected to
        ' reflect these two requests, so the requests must come before the loop that uses those
        ' tables.
        getdata(Uri, "application/json", "GET", "Apps")

        '*** Get the AppStack assignments (users, groups, computers, etc)
        Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/assignments")
        getdata(Uri, "application/json", "GET", "Assignments")

        ' try to figure out if we have anything checked off first
        If lstAS.CheckedItems.Count = 0 Then
            MsgBox("There are no AppStacks selected to Delete", vbInformation + vbOKOnly, "Nothing Selected")
            Exit Sub
        Else
            sMessage = "Are you sure you want to delete the following AppStacks?" & vbCrLf & vbCrLf
            For Each lAS In lstAS.CheckedItems 'write all the AppStacks out
                sMessage = sMessage & "*-" & lAS.Text & vbCrLf
            Next
            If ChkdeleteVMDK.Checked Then
                sMessage = sMessage & vbCrLf & "**You have opted to delete files for AppStacks from the File Share**" & vbCrLf
            End If
            sMessage = sMessage & vbCrLf & "**THIS ACTION CANNOT BE UNDONE**"
            If MsgBox(sMessage, vbCritical + vbQuestion + vbYesNo, "Delete AppStacks?") = vbYes Then
                For Each lAS In lstAS.CheckedItems 'write all the AppStacks out
                    Dim sappnames As String = ""
                    Dim sDisplay As String
                    Dim bdontdelete As Boolean = False
                    ' The list columns are positional: SubItems(4) holds the stack ID sent to the
                    ' API, and SubItems(5) holds the file name on the share.
                    sAppID = lAS.SubItems(4).Text
                    sFileName = lAS.SubItems(5).Text
                    sDisplay = htapps(sAppID)

                    ' htapps maps a stack ID to its application IDs, pipe-separated when there are
                    ' several. For "12|15" with only 15 in aassignments, the stack is blocked and
                    ' the application name htapplications gives for 15 is listed.
                    If InStr(sDisplay, "|") > 0 Then 'multiple entries
                        For Each str As Object In Split(sDisplay, "|")
                            If aassignments.Contains(str) Then
                                bdontdelete = True
                                Dim sAppName As String = htapplications.Item(str)
                                sappnames = sappnames + "*" + sAppName + vbCrLf
                            End If
                        Next
                    Else
                        If aassignments.Contains(sDisplay) Then
                            bdontdelete = True
                            Dim sAppName As String = htapplications.Item(sDisplay)
                            sappnames = sappnames + "*" + sAppName
                        End If
                    End If
                    If bdontdelete = True Then 'cannot delete AppStack because there is an assignment
                        MsgBox("The AppStack " + lAS.Text + " cannot be deleted." + vbCrLf + "The following Applications have User Assignments:" + vbCrLf + vbCrLf + sappnames, vbCritical + vbOKOnly, "Cannot Delete")
                    Else
                        ' Set for any stack that passes the assignment check, so the status box at
                        ' the end appears if at least one stack went on to deletion.
                        bShouldIDelete = True
                        'Delete VMDK file from the FileSHARE
                        If ChkdeleteVMDK.Checked Then
                            'Lets lookup the path for the File Share
                            Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/application_packages/" + sAppID)
                            getdata(Uri, "application/json", "GET", "Get_Share")
                            If sfileshare = "" Then
                                ' With no known share path, file removal is skipped, but the API
                                ' delete at skipme still runs for this stack.
                                GoTo skipme 'we don't know the file share path...skip the delete part
                            Else
                                ' Only the text before the first dot is kept as the base name, so
                                ' "app.v2.vmdk" gives "app.vhd" and "app.json".
                                Dim sFileParts As Array = Split(sFileName, ".")
                                Dim sVhdFileName As String = sFileParts(0) + ".vhd"
                                Dim sjsonFileName As String = sFileParts(0) + ".json" ' when you delete an AppStack, you have to delete the attachments file too
                                Dim sFullPath As String = sfileshare + "\" + sFileName
                                Try
                                    Dim fileexists As Boolean = False
                                    sdeletedas = sdeletedas + "File Deletions from " + sfileshare + ":" + vbCrLf
                                    ' Each of the three files is handled the same way: delete it
                                    ' if present, then check again and record "was deleted" or
                                    ' "not deleted" in sdeletedas. A missing file adds no line.
                                    If IO.File.Exists(sfileshare + (("\") + sFileName)) Then
                                        fileexists = True
                                        IO.File.Delete(sfileshare + (("\") + sFileName)) 'first lets check to see for .vmdk
                                        If IO.File.Exists(sfileshare + (("\") + sFileName)) Then
                                            sdeletedas = sdeletedas + sFileName + " not deleted" + vbCrLf
                                        Else
                                            sdeletedas = sdeletedas + sFileName + " was deleted" + vbCrLf
                                        End If
                                    End If
                                    If IO.File.Exists(sfileshare + (("\") + sVhdFileName)) Then
                                        fileexists = True
                                        IO.File.Delete(sfileshare + (("\") + sVhdFileName))
                                        If IO.File.Exists(sfileshare + (("\") + sVhdFileName)) Then
                                            sdeletedas = sdeletedas + sVhdFileName + " not deleted" + vbCrLf
                                        Else
                                            sdeletedas = sdeletedas + sVhdFileName + " was deleted" + vbCrLf
                                        End If
                                    End If
                                    If IO.File.Exists(sfileshare + (("\") + sjsonFileName)) Then
                                        fileexists = True
                                        IO.File.Delete(sfileshare + (("\") + sjsonFileName)) 'also lets check to see for the .json file that has the attachments
                                        If IO.File.Exists(sfileshare + (("\") + sjsonFileName)) Then
                                            sdeletedas = sdeletedas + sjsonFileName + " not deleted" + vbCrLf
                                        Else
                                            sdeletedas = sdeletedas + sjsonFileName + " was deleted" + vbCrLf
                                        End If
                                    End If
                                    ' If none of the three files existed, the report assumes the
                                    ' share itself was unreachable.
                                    If fileexists = False Then
                                        sdeletedas = sdeletedas + "**The Fileserver Cannot Be Reached**" + vbCrLf
                                    End If

                                Catch ex As Exception
                                    ' An exception skips the rest of this stack's file steps, but
                                    ' the API delete below still runs.
                                    sdeletedas = sdeletedas + "Error Deleting Files: " + ex.Message
                                End Try
                            End If
                            sdeletedas = sdeletedas + vbCrLf
                        End If
skipme:
                        Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/application_packages/" + sAppID)
                        getdata(Uri, "application/json", "DELETE", "Delete_AS")
                    End If
                Next
                ' The list is cleared before the GET so the reload does not add to the stale rows,
                ' including rows for stacks that were just deleted.
                lstAS.Items.Clear()
                Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/application_packages")
                getdata(Uri, "application/json", "GET", "get_as")
                If bShouldIDelete Then
                    MsgBox(sdeletedas, vbInformation + vbOKOnly, "Status")
                End If
            End If
        End If
    End Sub


    Private Sub ShowInstalledApplicationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowInstalledApplicationsToolStripMenuItem.Click
        Dim lAS As ListViewItem
        ' Zero selected items simply skip the loop; exactly one fetches that stack's applications
        ' under the One_App tag and shows dlgapps modally.
        If lstAS.SelectedItems.Count > 1 Then
            MsgBox("You can't view installed applications for more than one AppStack at a time", vbOKOnly, "Too many AppStacks Selected")
            Exit Sub
        Else
            For Each lAS In lstAS.SelectedItems
                Dim Uri As System.Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/application_packages/" + lAS.SubItems(4).Text)
                getdata(Uri, "application/json", "GET", "One_App")
                dlgapps.Text = "Applications Installed in " + lAS.Text + " AppStack"
                dlgapps.ShowDialog()
            Next
        End If
    End Sub

    Private Sub cmdGetOnline_Click(sender As Object, e As EventArgs) Handles cmdGetOnline.Click
        Dim Uri As System.Uri
        If benzo = True Then
            ' In benzo mode the request goes straight to txtprimaryip over https on port 3443,
            ' ignoring txtAVManager and smajorversion.
            Uri = New System.Uri("https://" + txtprimaryip.Text + ":3443" + "/cv_api/online_entities")
            getdata(Uri, "application/json", "GET", "Online")
        Else
            If smajorversion = "3" Then
                ' ":3443" is appended directly after the manager text, so the address must not end
                ' in a slash or a path for the port to land on the host.
                Uri = New System.Uri(txtAVManager.Text + ":3443" + "/cv_api/online_entities")
            Else 'non 3 releases don't use the port
                Uri = New System.Uri(txtAVManager.Text + "/cv_api/online_entities")
            End If
            getdata(Uri, "application/json", "GET", "Online")
        End If
    End Sub

    Private Sub cmdgetAttachments_Click(sender As Object, e As EventArgs) Handles cmdgetAttachments.Click
        Dim Uri As System.Uri
        If benzo = True Then
            Uri = New System.Uri("https://" + txtprimaryip.Text + ":3443" + "/cv_api/attachments")
            getdata(Uri, "application/json", "GET", "Attachments")
        Else
            If smajorversion = "3" Then
                Uri = New System.Uri(txtAVManager.Text + ":3443" + "/cv_api/attachments")
            Else 'non 3 releases don't use the port
                Uri = New System.Uri(txtAVManager.Text + "/cv_api/attachments")
            End If
            getdata(Uri, "application/json", "GET", "Attachments")
        End If
    End Sub

    Private Sub cmdGetWritables_Click(sender As Object, e As EventArgs) Handles cmdGetWritables.Click
        Dim Uri As System.Uri
        If benzo = True Then
            Uri = New System.Uri("https://" + txtprimaryip.Text + ":3443" + "/cv_api/writables")
            getdata(Uri, "application/json", "GET", "Writables")
        Else
            If smajorversion = "3" Then
                Uri = New System.Uri(txtAVManager.Text + ":3443" + "/cv_api/writables")
            Else 'non 3 releases don't use the port
                Uri = New System.Uri(txtAVManager.Text + "/cv_api/writables")
            End If
            getdata(Uri, "application/json", "GET", "Writables")
        End If
    End Sub


    ''' <summary>
    ''' Only a single writable volume can be deleted at a time. An attached volume, detected by the
    ''' "Attached" text in SubItems(6), is refused after the confirmation.
    ''' </summary>
    Private Sub cmdDeleteWV_Click(sender As Object, e As EventArgs) Handles cmdDeleteWV.Click
        If lstWritables.CheckedItems.Count > 1 Then
            MsgBox("You can only delete one Writable Volume at a time", vbOKOnly + vbInformation, "Multiple Writable Volumes Selected")
            Exit Sub
        End If
        Dim lwv As ListViewItem
        Dim uri As System.Uri
        For Each lwv In lstWritables.CheckedItems
            If MsgBox("Are you sure you want to delete the following Writable Volume?" & vbCrLf & vbCrLf & "*-" & lwv.Text & vbCrLf & vbCrLf & "**THIS ACTION CANNOT BE UNDONE**", vbYesNo + vbQuestion + vbCritical, "Delete Writable Volume?") = vbYes Then
                If lwv.SubItems(6).Text = "Attached" Then
                    MsgBox("The Writable Volume:" & vbCrLf & lwv.Text & vbCrLf & vbCrLf & "is currently user attached--it cannot be deleted at this time.", vbCritical + vbOKOnly, "Writable Attached")
                    Exit Sub
                Else
                    ' SubItems(9) holds the volume ID. "%5B%5D" is the URL-encoded form of "[]",
                    ' so the query sends the ID as one element of a volumes[] array.
                    Dim s_writable As String = lwv.SubItems(9).Text
                    If benzo = True Then
                        uri = New System.Uri("https://" + txtprimaryip.Text + ":3443" + "/cv_api/volumes/delete?bg=0&volumes%5B%5D=" + s_writable)
                        getdata(uri, "application/json", "POST", "Delete_WV")
                        ' Leaving here skips the shared reload below, so in benzo mode the list is
                        ' not refreshed after a delete.
                        Exit Sub
                    Else
                        If smajorversion = "3" Then
                            uri = New System.Uri(txtAVManager.Text + ":3443" + "/cv_api/volumes/delete?bg=0&volumes%5B%5D=" + s_writable)
                        Else 'non 3 releases don't use the port
                            uri = New System.Uri(txtAVManager.Text + "/cv_api/volumes/delete?bg=0&volumes%5B%5D=" + s_writable)
                        End If
                        getdata(uri, "application/json", "POST", "Delete_WV")
                    End If
                End If
            End If
        Next

        ' Reached after a non-benzo delete, a declined prompt or an empty selection. The reload
        ' uses txtprimaryip in benzo mode, like the delete.
        If benzo = True Then
            uri = New System.Uri("https://" + txtprimaryip.Text + ":3443" + "/cv_api/writables")
        ElseIf smajorversion = "3" Then
            uri = New System.Uri(txtAVManager.Text + ":3443" + "/cv_api/writables")
        Else 'non 3 releases don't use the port
            uri = New System.Uri(txtAVManager.Text + "/cv_api/writables")
        End If
        getdata(uri, "application/json", "GET", "Writables")
    End Sub


    ''' <summary>
    ''' Builds the log export address under the same port rule as the other calls, without the benzo
    ''' branch, and passes it to getdata with the export_log tag.
    ''' </summary>
    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        Dim Uri As System.Uri
        If smajorversion = 3 Then
            Uri = New System.Uri(txtAVManager.Text + ":3443" + "/log")
        Else 'non 3 releases don't use the port
            Uri = New System.Uri(txtAVManager.Text + "/log")
        End If
        getdata(Uri, "application/json", "GET", "export_log")
    End Sub

    Private Sub txtAVManager_TextChanged_1(sender As Object, e As EventArgs) Handles txtAVManager.TextChanged
        ' Every change, even a single keystroke, writes the current address under the AV_Manager
        ' registry value, so the last text typed is what persists.
        Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "AV_Manager", txtAVManager.Text)
    End Sub

    Private Sub cmdrefreshlogs_Click(sender As Object, e As EventArgs) Handles cmdrefreshlogs.Click
        get_log()
    End Sub

    Private Sub cmdRefreshAssignments_Click(sender As Object, e As EventArgs) Handles cmdRefreshAssignments.Click
        ' Both the backing collection and the visible list are emptied first, so the Count test
        ' below reflects only what these requests return.
        alistassignments.Clear()
        LstAssignments.Items.Clear()
        Dim Uri As System.Uri
        Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/services")
        getdata(Uri, "application/json", "GET", "Get_Assignments")
        If benzo Then
            ' Desktop pools are requested only in benzo mode, and still through txtAVManager
            ' rather than txtprimaryip.
            Uri = New System.Uri(txtAVManager.Text + "/dt-rest/v100/pool/manager/pools")
            getdata(Uri, "application/json", "GET", "DT_Get_Pools")
        End If
        If alistassignments.Count = 0 Then 'there are no Assignments
            lblnoassignments.Visible = True
        End If
    End Sub

    Private Sub ViewAssignmentDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewAssignmentDetailsToolStripMenuItem.Click
        Dim lassignments As ListViewItem
        If LstAssignments.SelectedItems.Count > 1 Then
            MsgBox("You can't view Assignment data for more than one Assignment at a time", vbOKOnly, "Too many Assignments Selected")
            Exit Sub
        Else
            For Each lassignments In LstAssignments.SelectedItems
                ' SubItems(1) holds the assignment type. Only "Native" rows have a detail request,
                ' and its ID comes from SubItems(6).
                If lassignments.SubItems(1).Text <> "Native" Then
                    MsgBox("Desktop and Customization Assignments have no more details yet.", vbInformation + vbOKOnly, "No more details")
                    Exit Sub
                End If
                Dim Uri As System.Uri = New System.Uri(txtAVManager.Text + "/xmp/workspace/services/" + lassignments.SubItems(6).Text)
                getdata(Uri, "application/json", "GET", "Get_One_Assignment")
                dlgassignments.Text = "Assignment Details for: " + lassignments.Text
                dlgassignments.ShowDialog()
            Next
        End If
    End Sub

    Private Sub cmddisableWV_Click(sender As Object, e As EventArgs) Handles cmddisableWV.Click
        Dim WritableIDs As New ArrayList
        ' Declared with no type, so writable is an Object and the subitems and text members below
        ' are resolved at run time.
        Dim writable 'this grabs the GUID sneakily from the Writables List
        Dim uri As System.Uri
        Dim sMessage As String = "Are you sure you want to Disable the following Writable Volumes?" & vbCrLf & vbCrLf
        Dim s_writable As String = ""

        If lstWritables.CheckedItems.Count = 0 Then
            MsgBox("Please select a Writable Volume to Disable", vbInformation + vbOKOnly, "No Writable Volume Selected")
            Exit Sub
        End If
        For Each writable In lstWritables.CheckedItems
            WritableIDs.Add(writable.subitems(9).text) 'the disableing or enabling of writables was changed to come from the listview...so this change must be made.
            sMessage = sMessage + "*-" & writable.text & vbCrLf
        Next
        If MsgBox(sMessage, vbCritical + vbQuestion + vbYesNo, "Disable Writable Volume?") = vbYes Then
            Dim i As Integer
            ' Builds a repeated volumes[] query. IDs A and B give
            ' "volumes%5B%5D=A&volumes%5B%5D=B". The single-ID branch produces the same text the
            ' loop would produce for one item.
            If WritableIDs.Count = 1 Then
                s_writable = "volumes%5B%5D=" & WritableIDs(0)
            Else
                For i = 0 To WritableIDs.Count - 1
                    If i = 0 Then
                        s_writable = s_writable + "volumes%5B%5D=" & WritableIDs(i)
                    Else
                        s_writable = s_writable + "&" + "volumes%5B%5D=" & WritableIDs(i)
                    End If
                Next
            End If

            If benzo = True Then
                uri = New System.Uri("https://" + txtprimaryip.Text + ":3443/cv_api/writables/disable?" + s_writable)
                ' The disable POST comes first, then a GET on the same host reloads lstWritables
                ' so it shows the new state.
                getdata(uri, "application/json", "POST", "Disable_WV")

                uri = New System.Uri("https://" + txtprimaryip.Text + ":3443/cv_api/writables")
                getdata(uri, "application/json", "GET", "Writables")
            Else
                If smajorversion = "3" Then
                    uri = New System.Uri(txtAVManager.Text + ":3443/cv_api/writables/disable?" + s_writable)
                Else 'non 3 releases don't use the port
                    uri = New System.Uri(txtAVManager.Text + "/cv_api/writables/disable?" + s_writable)
                End If
                getdata(uri, "application/json", "POST", "Disable_WV")

                If smajorversion = "3" Then
                    uri = New System.Uri(txtAVManager.Text + ":3443" + "/cv_api/writables")
                Else 'non 3 releases don't use the port
                    uri = New System.Uri(txtAVManager.Text + "/cv_api/writables")
                End If
                getdata(uri, "application/json", "GET", "Writables")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors cmddisableWV step for step, including the query format and the reload, but posts to
    ''' the enable endpoint under the Enable_WV tag.
    ''' </summary>
    Private Sub cmdenablewv_Click(sender As Object, e As EventArgs) Handles cmdenablewv.Click
        Dim WritableIDs As New ArrayList
        Dim writable 'this grabs the GUID sneakily from the Writables List
        Dim uri As System.Uri
        Dim s_writable As String = ""
        Dim sMessage As String = "Are you sure you want to enable the following Writable Volumes?" & vbCrLf & vbCrLf
        If lstWritables.CheckedItems.Count = 0 Then
            MsgBox("Please select a Writable Volume to Enable", vbInformation + vbOKOnly, "No Writable Volume Selected")
            Exit Sub
        End If
        For Each writable In lstWritables.CheckedItems
            WritableIDs.Add(writable.subitems(9).text) 'the disableing or enabling of writables was changed to come from the listview...so this change must be made.
            sMessage = sMessage + "*-" & writable.text & vbCrLf
        Next
        If MsgBox(sMessage, vbCritical + vbQuestion + vbYesNo, "Enable Writable Volume?") = vbYes Then
            Dim i As Integer
            If WritableIDs.Count = 1 Then
                s_writable = "volumes%5B%5D=" & WritableIDs(0)
            Else
                For i = 0 To WritableIDs.Count - 1
                    If i = 0 Then
                        s_writable = s_writable + "volumes%5B%5D=" & WritableIDs(i)
                    Else
                        s_writable = s_writable + "&" + "volumes%5B%5D=" & WritableIDs(i)
                    End If
                Next
            End If
            If benzo = True Then
                uri = New System.Uri("https://" + txtprimaryip.Text + ":3443/cv_api/writables/enable?" + s_writable)
                getdata(uri, "application/json", "POST", "Enable_WV")

                uri = New System.Uri("https://" + txtprimaryip.Text + ":3443/cv_api/writables")
                getdata(uri, "application/json", "GET", "Writables")
            Else
                If smajorversion = "3" Then
                    uri = New System.Uri(txtAVManager.Text + ":3443/cv_api/writables/enable?" + s_writable)
                Else 'non 3 releases don't use the port
                    uri = New System.Uri(txtAVManager.Text + "/cv_api/writables/enable?" + s_writable)
                End If
                getdata(uri, "application/json", "POST", "Enable_WV")

                If smajorversion = "3" Then
                    uri = New System.Uri(txtAVManager.Text + ":3443" + "/cv_api/writables")
                Else 'non 3 releases don't use the port
                    uri = New System.Uri(txtAVManager.Text + "/cv_api/writables")
                End If
                getdata(uri, "application/json", "GET", "Writables")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The handler wired to chkrefresh. txtrefresh must hold a number of seconds: "5" gives
    ''' 5000 ms. Zero, text that is no number and numbers too large for the timer are refused, and
    ''' the current interval is kept.
    ''' </summary>
    Private Sub chkrefresh_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkrefresh.CheckedChanged
        If chkrefresh.CheckState = CheckState.Checked Then
            txtrefresh.Enabled = True
            ' Val reads the leading number and yields 0 for text that does not start with one, so
            ' "2.5" gives 2500 ms while "abc" gives 0 and is refused.
            Dim ms As Double = Val(txtrefresh.Text) * 1000
            If ms < 1 Or ms > Integer.MaxValue Then
                MsgBox("Please enter the number of seconds between refreshes.", vbExclamation + vbOKOnly, "Auto Refresh")
                ' On refusal the box is reset to the current interval in seconds; for the default
                ' of 100 ms it shows 0.1.
                txtrefresh.Text = Timer1.Interval / 1000
            Else
                Timer1.Interval = ms
            End If
            ' The timer is enabled even after a refusal, running on the interval it already had.
            Timer1.Enabled = True
        ElseIf chkrefresh.CheckState = CheckState.Unchecked Then
            txtrefresh.Enabled = False
            Timer1.Enabled = False
        End If
    End Sub
End Class
