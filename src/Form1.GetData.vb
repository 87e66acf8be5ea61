' Sends one HTTP request to the management server and routes the JSON reply to a handler chosen by
' the query name, which fills list views, labels, dialogs or lookup hashtables on the form. Most
' handlers cut out the JSON they need by splitting the text on markers such as the quoted data and
' took keys, restore the brackets, and then deserialize the result with JavaScriptSerializer into
' typed lists. Some handlers fill lookups that other handlers read: get_os fills htoslist and
' get_as fills htappstackname, and the Applications handler indexes both, so those two queries
' must run before it. Session state travels in the shared cookie container and the csrf value, and
' any exception, including a parse failure, ends in a message box.
Imports System.IO
Imports System.Net
Imports Microsoft.VisualBasic
Imports System.Web.Script.Serialization
Imports AppVolumes
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The uri, content type and method go straight onto the request, and thequery decides both
    ''' which extra headers are sent and which branch of the Select Case handles the reply.
    ''' </summary>
    Sub getdata(ByVal uri As Uri, ByVal contentType As String, ByVal method As String, ByVal thequery As String)
        Dim responseData As String = ""
        Try
            Dim request As HttpWebRequest
            ' The result of WebRequest.Create is cast to HttpWebRequest because the cookie
            ' container and the Accept header are set only on that type.
            request = DirectCast(WebRequest.Create(uri), HttpWebRequest)
            request.ContentType = contentType
            request.Method = method
            ' Every call uses the same form-level cookies container, so session cookies set by one
            ' request go out with the next one.
            request.CookieContainer = cookies
            request.Accept = "application/json"
            ' The Authorization header is added only when the query name contains "DT", which in
            ' this file means DT_Get_Pools.
            If InStr(thequery, "DT") > 0 Then
                request.Headers.Add("Authorization:" & sbasicguid)
            End If
            ' The csrf header is sent only while benzo is True, with whatever value sxmpcsrf holds
            ' at that moment.
            If benzo = True Then
                request.Headers.Add("x-xmp-csrf:" & sxmpcsrf)
            End If
            ' GetResponse throws on an error status, so a rejected request never reaches the
            ' handlers below and goes straight to the Catch block.
            Dim rcvStream As Stream = request.GetResponse().GetResponseStream()
            ' create a response stream 
            Dim readStream As New StreamReader(rcvStream)
            ' read the response stream 
            responseData = readStream.ReadToEnd()
            ' clean up
            readStream.Close()

            ' One serializer is shared by every branch. Each branch hands it a JSON array so that
            ' the result is a List of the target type.
            Dim serializer As New JavaScriptSerializer
            ' The query name must match a Case exactly. A name that matches none still sends the
            ' request, but the reply is ignored.
            Select Case thequery


                ' The caret is moved to the end and scrolled into view so the newest log lines are
                ' shown.
                Case Is = "log_tail"
                    rtblog.Clear()
                    rtblog.Text = responseData
                    rtblog.SelectionStart = rtblog.TextLength
                    rtblog.ScrollToCaret()
                Case Is = "get_os"
                    ' Wrapping the single JSON object in brackets turns it into a one-element
                    ' array, so only listOS(0) is ever read.
                    Dim data As String = "[" & responseData & "]"
                    Dim listOS As List(Of get_os) = serializer.Deserialize(data, GetType(List(Of get_os)))
                    Dim results As Integer = listOS(0).data.Count
                    For t As Integer = 0 To results - 1
                        ' Hashtable.Add throws on a duplicate key, so a second get_os call without
                        ' clearing htoslist ends in the Catch block.
                        htoslist.Add(listOS(0).data.Item(t).id.ToString, listOS(0).data.Item(t).name)

                    Next
                Case Is = "Delete_WV"
                    MsgBox(responseData, vbInformation, "Delete Writable Volume")
                Case "Apps"
                    ' The application id to name map is rebuilt from scratch on each call.
                    htapplications.Clear()
                    ' This branch and the ones that follow use the same extraction. For example,
                    ' {"data":[{a},{b}],"took":5} splits after "data":[ into {a},{b}],"took":5},
                    ' splitting that before ,"took" leaves {a},{b}], and adding "[" gives
                    ' [{a},{b}].
                    Dim parts As Array = Strings.Split(responseData, Chr(34) & "data" & Chr(34) & ":[")
                    Dim sdata As String = parts(1)
                    Dim parts2 As Array = Strings.Split(sdata, "," & Chr(34) & "took" & Chr(34))
                    sdata = parts2(0)
                    sdata = "[" & sdata
                    Dim listnodes As List(Of applications) = serializer.Deserialize(sdata, GetType(List(Of applications)))
                    For t As Integer = 0 To listnodes.Count - 1
                        htapplications.Add(listnodes(t).id.ToString, listnodes(t).name)
                    Next
                Case "Applications"
                    lstapps.Items.Clear()
                    Dim parts As Array = Strings.Split(responseData, Chr(34) & "data" & Chr(34) & ":[")
                    Dim sdata As String = parts(1)
                    Dim parts2 As Array = Strings.Split(sdata, "," & Chr(34) & "took" & Chr(34))
                    sdata = parts2(0)
                    sdata = "[" & sdata

                    ' A rebuilt array shorter than 50 characters is treated as no applications,
                    ' and the empty-list label is shown instead.
                    If Strings.Len(sdata) >= 50 Then
                        lblnoapps.Visible = False
                        Dim listnodes As List(Of applications) = serializer.Deserialize(sdata, GetType(List(Of applications)))
                        Dim results As Integer = listnodes.Count

                        For t As Integer = 0 To results - 1
                            nitem = lstapps.Items.Add(listnodes(t).name)
                            nitem.SubItems.Add(listnodes(t).version)
                            nitem.SubItems.Add(listnodes(t).service_count)
                            ' Both lookups need their keys to be present: htappstackname comes
                            ' from get_as and htoslist comes from get_os.
                            nitem.SubItems.Add(htappstackname.Item(listnodes(t).application_package_id))
                            nitem.SubItems.Add(htoslist.Item(listnodes(t).operating_system_id))
                        Next
                    Else
                        lblnoapps.Visible = True
                    End If

                Case "Online"
                    lstOnline.Items.Clear()
                    ' Split on "[" keeps only the text between the first and second "[", so the
                    ' entries can hold no "[" of their own. The leading bracket is then restored
                    ' and the last two characters are dropped.
                    Dim parts As Array = Strings.Split(responseData, "[")
                    Dim sdata As String = parts(1)
                    sdata = "[" & sdata
                    sdata = sdata.Remove(sdata.Length - 2)
                    Dim listnodes As List(Of online) = serializer.Deserialize(sdata, GetType(List(Of online)))
                    If listnodes.Count = 0 Then
                        lblnoonline.Visible = True
                    Else
                        lblnoonline.Visible = False
                        For t As Integer = 0 To listnodes.Count - 1
                            nitem = lstOnline.Items.Add(listnodes(t).connection_time_human)
                            nitem.SubItems.Add(listnodes(t).entity_type)
                            Dim sname As String = listnodes(t).entity_name
                            Dim sparts As Array = Strings.Split(sname, ">")
                            Dim sparts2 As Array = Strings.Split(sparts(1), "<")
                            sname = Strings.Replace(sparts2(0), "\\", "\")
                            nitem.SubItems.Add(sname)
                            nitem.SubItems.Add(listnodes(t).agent_status)
                            nitem.SubItems.Add(listnodes(t).duration_words)
                        Next
                    End If

                Case "Attachments"
                    lstAttachments.Items.Clear()
                    Dim parts As Array = Strings.Split(responseData, "[")
                    Dim sdata As String = parts(1)
                    sdata = "[" & sdata
                    ' Same extraction as Online, except that only one trailing character is
                    ' removed.
                    sdata = sdata.Remove(sdata.Length - 1)
                    Dim listnodes As List(Of Attachments) = serializer.Deserialize(sdata, GetType(List(Of Attachments)))
                    If listnodes.Count = 0 Then
                        lblnoattachments.Visible = True
                    Else
                        lblnoattachments.Visible = False
                        For t As Integer = 0 To listnodes.Count - 1

                            nitem = lstAttachments.Items.Add(listnodes(t).volume_type)
                            nitem.SubItems.Add(listnodes(t).entityt)
                            ' The snapvol and computer fields use the same markup-stripping and
                            ' backslash collapsing as the Online entity name.
                            Dim ssnapvol As String = listnodes(t).snapvol
                            Dim sparts As Array = Strings.Split(ssnapvol, ">")
                            Dim sparts2 As Array = Strings.Split(sparts(1), "<")
                            ssnapvol = Strings.Replace(sparts2(0), "\\", "\")
                            nitem.SubItems.Add(ssnapvol)

                            Dim scomputer As String = listnodes(t).computer
                            Dim sparts3 As Array = Strings.Split(scomputer, ">")
                            Dim sparts4 As Array = Strings.Split(sparts3(1), "<")
                            scomputer = Strings.Replace(sparts4(0), "\\", "\")
                            nitem.SubItems.Add(scomputer)

                            nitem.SubItems.Add(listnodes(t).event_time_human)
                            nitem.SubItems.Add(listnodes(t).duration)
                        Next
                    End If
                Case "Disable_WV"
                    MsgBox(responseData, vbInformation, "Disable Writable Volume")
                Case "Enable_WV"
                    MsgBox(responseData, vbInformation, "Enable Writable Volume")
                Case "Writables"
                    lstWritables.Items.Clear()
                    ' As with get_os, the single object is wrapped in brackets. The volume count
                    ' is taken from listWVs(0) and is checked for zero separately from the list
                    ' count.
                    Dim data As String = "[" & responseData & "]"
                    Dim listWVs As List(Of writable_volume) = serializer.Deserialize(data, GetType(List(Of writable_volume)))
                    If listWVs.Count = 0 Then
                        lblnowv.Visible = True

                    Else
                        lblnowv.Visible = False

                        Dim numvols As Integer = 0
                        numvols = listWVs(0).datastores.writable_volumes.Count
                        If numvols = 0 Then
                            lblnowv.Visible = True
                        Else
                            lblnowv.Visible = False
                            ' avol is declared outside the For loop, so the Do loop runs until it
                            ' equals the count taken from the first element.
                            Dim avol As Integer = 0
                            For p As Integer = 0 To listWVs.Count - 1
                                Do Until avol = numvols

                                    nitem = lstWritables.Items.Add(listWVs(p).datastores.writable_volumes(avol).name)
                                    nitem.SubItems.Add(listWVs(p).datastores.writable_volumes(avol).owner_type)
                                    Dim totalspace As String = listWVs(p).datastores.writable_volumes(avol).total_mb
                                    ' Used space comes from implicit string-to-number conversion
                                    ' of total_mb, minus free_mb, stored back as text. For
                                    ' example, total 10240 and free 2048 gives "8192".
                                    Dim usedspace As String = totalspace - listWVs(p).datastores.writable_volumes(avol).free_mb
                                    nitem.SubItems.Add(usedspace)
                                    nitem.SubItems.Add(totalspace)
                                    nitem.SubItems.Add(listWVs(p).datastores.writable_volumes(avol).percent_available)
                                    nitem.SubItems.Add(listWVs(p).datastores.writable_volumes(avol).status)
                                    nitem.SubItems.Add(listWVs(p).datastores.writable_volumes(avol).attached)
                                    nitem.SubItems.Add(listWVs(p).datastores.writable_volumes(avol).datastore_name)
                                    nitem.SubItems.Add(listWVs(p).datastores.writable_volumes(avol).mounted_at)
                                    nitem.SubItems.Add(listWVs(p).datastores.writable_volumes(avol).id)
                                    avol = avol + 1

                                Loop
                            Next
                        End If

                    End If

                Case "Assignments"
                    ' aassignments ends up holding each distinct application_id once. The Contains
                    ' check skips repeats that come from several assignments.
                    aassignments.Clear()
                    Dim parts As Array = Strings.Split(responseData, Chr(34) & "data" & Chr(34) & ":[")
                    Dim sdata As String = parts(1)
                    Dim parts2 As Array = Strings.Split(sdata, "," & Chr(34) & "took" & Chr(34))
                    sdata = parts2(0)
                    sdata = "[" & sdata

                    Dim listas As List(Of Assignments) = serializer.Deserialize(sdata, GetType(List(Of Assignments)))
                    For t As Integer = 0 To listas.Count - 1
                        If aassignments.Contains(listas(t).application_id) = False Then
                            aassignments.Add(listas(t).application_id)
                        End If

                    Next
                Case "One_App"
                    dlgapps.lstApps.Items.Clear()
                    ' The data value here is a single object, not an array. The split takes the
                    ' text between "data": and "took", removes three characters and appends "}}".
                    ' For example, a segment ending in }}, loses only its separating comma before
                    ' the brackets make it a one-element list.
                    Dim parts As Array = Strings.Split(responseData, Chr(34) & "data" & Chr(34) & ":")
                    Dim sdata As String = parts(1)
                    Dim parts2 As Array = Strings.Split(sdata, Chr(34) & "took" & Chr(34))
                    sdata = parts2(0)
                    sdata = sdata.Remove(sdata.Length - 3)
                    sdata = sdata & "}}"
                    sdata = "[" & sdata & "]"
                    Dim listas As List(Of singleappstack) = serializer.Deserialize(sdata, GetType(List(Of singleappstack)))
                    For t As Integer = 0 To listas.Count - 1
                        dlgapps.lblfileshare.Text = "File Share: " & listas(t).file_share.path
                        Dim dsync As Date = listas(t).file_share.last_sync
                        dlgapps.lblfilesync.Text = "File Share Last Synced: " & listas(t).file_share.last_sync
                        Dim z As Integer = 0
                        ' application_count controls the Do loop, so it must not exceed the length
                        ' of the applications list.
                        Dim z2 As Integer = listas(t).application_count
                        dlgapps.lblfileshareid.Text = listas(t).file_share_id
                        Do Until (z = z2)
                            nitem = dlgapps.lstApps.Items.Add(listas(t).applications(z).name)
                            nitem.SubItems.Add(listas(t).applications(z).publisher)
                            nitem.SubItems.Add(listas(t).applications(z).version)
                            z = z + 1
                        Loop

                    Next
                Case "Get_Share"
                    dlgassignments.lstApps.Items.Clear()
                    Dim parts As Array = Strings.Split(responseData, Chr(34) & "data" & Chr(34) & ":")
                    Dim sdata As String = parts(1)
                    Dim parts2 As Array = Strings.Split(sdata, Chr(34) & "took" & Chr(34))
                    sdata = parts2(0)
                    sdata = sdata.Remove(sdata.Length - 3)
                    sdata = sdata & "}}"
                    sdata = "[" & sdata & "]"
                    Dim listas As List(Of singleappstack) = serializer.Deserialize(sdata, GetType(List(Of singleappstack)))
                    For t As Integer = 0 To listas.Count - 1
                        Dim sshare As String = listas(t).file_share.path
                        ' Only the path of the last deserialized element remains in sfileshare.
                        sfileshare = sshare
                    Next
                Case "DT_Get_Pools"
                    ' The whole reply is deserialized directly, with no marker splitting, so it
                    ' must already be a JSON array.
                    Dim listpools As List(Of Enzo_DT_Pools) = serializer.Deserialize(responseData, GetType(List(Of Enzo_DT_Pools)))
                    For t As Integer = 0 To listpools.Count - 1
                        ' Only pools with at least one assigned group are listed. Rows are
                        ' appended without clearing LstAssignments, so they follow any rows added
                        ' by a preceding Get_Assignments call.
                        If listpools(t).dtPoolPolicy.AssignedGroups.Count > 0 Then
                            alistassignments.Add(listpools(t).vmRootName)
                            nitem = LstAssignments.Items.Add(listpools(t).vmRootName)
                            nitem.SubItems.Add("Desktop Pool")
                            nitem.SubItems.Add(listpools(t).actualSize)
                            nitem.SubItems.Add("N/A")
                            nitem.SubItems.Add(listpools(t).dtPoolPolicy.AssignedGroups.Count)
                            nitem.SubItems.Add(listpools(t).dtGoldPattern.osType)

                        End If
                    Next
                Case "Get_Assignments"
                    LstAssignments.Items.Clear()
                    htservices.Clear()
                    ' After the split, only the last character is removed from the segment before
                    ' "took", and no brackets are added, so the segment must already be an array
                    ' followed by one separator character.
                    Dim parts As Array = Strings.Split(responseData, Chr(34) & "data" & Chr(34) & ":")
                    Dim sdata As String = parts(1)
                    Dim parts2 As Array = Strings.Split(sdata, Chr(34) & "took" & Chr(34))
                    sdata = parts2(0)
                    sdata = sdata.Remove(sdata.Length - 1)
                    Dim listas As List(Of Services) = serializer.Deserialize(sdata, GetType(List(Of Services)))
                    ' An empty result leaves lblnoassignments in whatever state it already had.
                    If listas.Count = 0 Then
                    Else
                        lblnoassignments.Visible = False
                        For t As Integer = 0 To listas.Count - 1
                            Dim numapps As Integer = listas(t).application_count
                            Dim listapps As String = ""
                            For t2 As Integer = 0 To numapps - 1

                                If listapps = "" Then
                                    ' The application ids are joined with "|". For example, ids 4
                                    ' and 9 give "4|9", which is stored in htservices under the
                                    ' service id.
                                    listapps = listas(t).application_ids(t2)
                                Else
                                    listapps = listapps & "|" & listas(t).application_ids(t2)
                                End If
                                'add list of application ids to hash table so you can lookup the application name based on appstack id
                            Next
                            htservices.Add(listas(t).id, listapps)
                            nitem = LstAssignments.Items.Add(listas(t).name)
                            ' alistassignments is never cleared here, so names build up across
                            ' calls.
                            alistassignments.Add(listas(t).name)
                            nitem.SubItems.Add(listas(t).service_type)
                            nitem.SubItems.Add(listas(t).application_count)
                            nitem.SubItems.Add(listas(t).writable)
                            nitem.SubItems.Add(listas(t).assigned_users)
                            nitem.SubItems.Add(listas(t).operating_system.name)
                            nitem.SubItems.Add(listas(t).id)
                        Next
                    End If



                Case "Get_One_Assignment"
                    dlgassignments.lstApps.Items.Clear()
                    dlgassignments.lstusers.Items.Clear()
                    Dim parts As Array = Strings.Split(responseData, Chr(34) & "data" & Chr(34) & ":")
                    Dim sdata As String = parts(1)
                    Dim parts2 As Array = Strings.Split(sdata, Chr(34) & "took" & Chr(34))
                    sdata = parts2(0)
                    ' The segment loses four characters, is wrapped in brackets, and then gets
                    ' "}}]" appended. The tail of the segment must match this exactly for the text
                    ' to deserialize.
                    sdata = sdata.Remove(sdata.Length - 4)
                    sdata = "[" & sdata & "]"
                    sdata = sdata & "}}]"
                    Dim listas As List(Of One_Service) = serializer.Deserialize(sdata, GetType(List(Of One_Service)))
                    ' The operating system and service type labels use only the first service.
                    dlgassignments.lblos.Text = "Operating System: " & listas(0).operating_system.name
                    dlgassignments.lblServiceType.Text = "Service Type: " & listas(0).service_type
                    For t As Integer = 0 To listas.Count - 1
                        'Loop through the apps foreach service.
                        Dim numapps As Integer = listas(t).application_count
                        Dim t2 As Integer = 0
                        ' The application and identity loops run to application_count and
                        ' assigned_users. Those counts must not exceed the lengths of the
                        ' applications and identities lists.
                        Do Until t2 = numapps
                            nitem = dlgassignments.lstApps.Items.Add(listas(t).applications(t2).name)
                            nitem.SubItems.Add(listas(t).applications(t2).publisher)
                            nitem.SubItems.Add(listas(t).applications(t2).version)
                            t2 = t2 + 1
                        Loop
                        'Add the users.

                        Dim numusers As Integer = listas(t).assigned_users
                        Dim t3 As Integer = 0
                        Do Until t3 = numusers
                            nitem = dlgassignments.lstusers.Items.Add(listas(t).identities(t3).account_name)
                            nitem.SubItems.Add(listas(t).identities(t3).entity_type)
                            nitem.SubItems.Add(listas(t).identities(t3).path)
                            t3 = t3 + 1

                        Loop

                    Next
                Case "file_share_sync"
                    ' Only a response holding "ok" in its quotes is reported as success.
                    If InStr(responseData, Chr(34) & "ok" & Chr(34)) > 0 Then
                        MsgBox("File Share Sync Initiated Successfully", vbInformation, "Sync File Share")
                    Else
                        MsgBox("Error Syncing File Share: " & responseData, vbOKOnly + vbExclamation, "Error Syncing File Share")
                    End If

                Case "get_as"
                    ' All three appstack collections are cleared before the length check, so a
                    ' short reply leaves them empty and only shows the empty-list label.
                    htapps.Clear()
                    htappstackname.Clear()
                    lstAS.Items.Clear()
                    If Len(responseData) < 50 Then
                        lblnoas.Visible = True
                        Exit Sub
                    End If
                    Dim parts As Array = Strings.Split(responseData, Chr(34) & "data" & Chr(34) & ":[")
                    Dim sdata As String = parts(1)
                    Dim parts2 As Array = Strings.Split(sdata, "," & Chr(34) & "took" & Chr(34))
                    sdata = parts2(0)
                    ' Same trim-and-append step as One_App, applied after cutting out the array
                    ' between "data":[ and ,"took", then rebuilt into a bracketed list.
                    sdata = sdata.Remove(sdata.Length - 3)
                    sdata = sdata & "}}"
                    sdata = "[" & sdata & "]"
                    Dim listas As List(Of appstacks) = serializer.Deserialize(sdata, GetType(List(Of appstacks)))
                    If listas.Count = 0 Then
                        lblnoas.Visible = True

                    Else
                        lblnoas.Visible = False
                        For t As Integer = 0 To listas.Count - 1
                            ' The second argument sets image index 1 for the appstack row.
                            nitem = lstAS.Items.Add(listas(t).name, 1)

                            ' htappstackname maps appstack id to name, and the Applications
                            ' handler reads it through application_package_id.
                            htappstackname.Add(listas(t).id, listas(t).name)
                            Dim acount As Integer = listas(t).application_count
                            nitem.SubItems.Add(acount)
                            nitem.SubItems.Add(listas(t).appstack_modified)
                            Dim sstackid As String = listas(t).id
                            nitem.SubItems.Add(listas(t).operating_system.name)
                            nitem.SubItems.Add(sstackid)
                            Dim spath As String = listas(t).path
                            Dim sparts As Array = Strings.Split(spath, "/")
                            ' The fifth "/"-separated segment of the path is shown. For example,
                            ' a/b/c/d/stack.vmdk gives stack.vmdk, and a path with fewer than five
                            ' segments throws.
                            spath = sparts(4)
                            nitem.SubItems.Add(spath)
                            Dim t2 As Integer = 0
                            Do Until t2 = acount
                                ' htapps gathers each appstack's application ids joined by "|".
                                ' With apps 3 and 7, the first pass adds "3" and the second pass
                                ' extends it to "3|7".
                                If htapps.ContainsKey(sstackid) Then
                                    Dim sappids As String = htapps.Item(sstackid)
                                    sappids = sappids & "|" & listas(t).applications(t2).id
                                    htapps.Item(sstackid) = sappids
                                Else
                                    htapps.Add(sstackid, listas(t).applications(t2).id)
                                End If
                                t2 = t2 + 1

                            Loop
                        Next
                    End If
                Case "Delete_AS"
                    ' Only the text before ,"enabled" is used. It is split on ":", so the second
                    ' piece, cut at its first comma, is the status, and the seventh piece is taken
                    ' as the appstack identity.
                    Dim parts As Array = Strings.Split(responseData, "," & Chr(34) & "enabled" & Chr(34))
                    Dim parts2 As Array = Strings.Split(parts(0), ":")
                    Dim sstatus As String = parts2(1)
                    Dim parts3 As Array = Strings.Split(sstatus, ",")
                    Dim identity As String = parts2(6)
                    ' sdeletedas is appended to and never reset here, so results from several
                    ' deletions collect in one report.
                    sdeletedas = sdeletedas & "AppStack Deletion Status:" & vbNewLine
                    ' The status is compared with the quoted "ok". A match becomes " was deleted",
                    ' and any other value is reported as it stands.
                    If parts3(0) = Chr(34) & "ok" & Chr(34) Then
                        sstatus = " was deleted"
                    Else
                        sstatus = parts3(0)

                    End If
                    sdeletedas = sdeletedas & "AppStack: " & identity & " Status: " & sstatus & vbNewLine & vbNewLine
                ' Replies to get_icon are received and then ignored.
                Case "get_icon"

                Case "Expand_WV"
                    MsgBox(responseData)
                Case "export_log"
                    ' The reply is already in memory, so cancelling the save dialog simply drops
                    ' it without writing a file.
                    If exportlog.ShowDialog() <> DialogResult.OK Then
                        Exit Sub
                    End If
                    Dim sw As StreamWriter
                    sw = New StreamWriter(exportlog.FileName)
                    sw.Write(responseData)
                    sw.Flush()
                    sw.Close()
                    MsgBox("App Volumes Log Exported to: " & exportlog.FileName, vbInformation, "App Volumes Log Exported")
            End Select
        Catch ex As Exception
            ' Any exception whose message contains "403" is reported as an expired session. Every
            ' other failure, including split, parse and lookup errors from the handlers, shows its
            ' raw message.
            If InStr(ex.Message, "403") <> 0 Then
                MsgBox("Session expired. Please login again.")
            Else
                MsgBox(ex.Message)
            End If
        End Try
    End Sub

End Class
