' Form1's tab pages and buttons load data from the manager and act on its writable volumes, each
' by building a request URL and passing it to getdata with an HTTP method and a label such as
' "Writables" or "get_os". The URL depends on the shared flags benzo and smajorversion. With benzo
' set, requests go to the primary IP on port 3443; with version "3", ":3443" is appended to the
' manager address; otherwise the manager address is used as it is. Operating system and package
' lookups are cached in htoslist and htappstackname, and clean_up clears the session strings,
' certificate icons and lists so another login starts from empty.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Repeats the Applications tab load on demand, but without that tab's check for version "2".
    ''' </summary>
    Private Sub cmdGetApplications_Click(sender As Object, e As EventArgs) Handles cmdGetApplications.Click
        lstapps.Items.Clear()
        Dim u As Uri

        ' Each lookup is requested only while its table is empty, so later refreshes reuse what
        ' was loaded and only the applications list is fetched again.
        If htoslist.Count = 0 Then
            u = New Uri(txtAVManager.Text & "/xmp/workspace/operating_systems")
            getdata(u, "application/json", "GET", "get_os")
        End If

        If htappstackname.Count = 0 Then
            u = New Uri(txtAVManager.Text & "/xmp/workspace/application_packages")
            getdata(u, "application/json", "GET", "get_as")
        End If

        ' The applications request is always sent last, after any lookups.
        u = New Uri(txtAVManager.Text & "/xmp/workspace/applications")
        getdata(u, "application/json", "GET", "Applications")

    End Sub


    Private Sub ChkdeleteVMDK_CheckedChanged(sender As Object, e As EventArgs) Handles ChkdeleteVMDK.CheckedChanged


    End Sub

    Private Sub cmdExpandWV_Click(sender As Object, e As EventArgs) Handles cmdExpandWV.Click
        'Ok we want to expand some Writable Volume, get a scale in MB and the id of the volume and get it done


        If lstWritables.CheckedItems.Count > 1 Then
            MsgBox("You can only expand one Writable Volume at a time", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Multiple Writable Volumes Selected")
        Else
            ' With no box checked, this loop does not run and nothing happens; the check above
            ' allows at most one pass.
            For Each lwv As ListViewItem In lstWritables.CheckedItems
                Dim YN As MsgBoxResult
                YN = MsgBox("Are you sure you want to expand the following Writable Volume?" & vbCrLf & vbCrLf & "*-" & lwv.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Expand Writable Volume?")
                If YN = MsgBoxResult.Yes Then
                    'Ok expand that thing.
                    If lwv.SubItems.Item(3).Text = "0" Then
                        MsgBox("This Writable Volume has never been mounted and can't be expanded.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Writable Never Used")
                        Exit Sub
                    End If
                    Dim sSize, svolumeid, u As String
                    Dim address As Uri
                    sSize = InputBox("Enter the new size for " & lwv.Text & vbCrLf & "Current Size is: " & lwv.SubItems.Item(3).Text & " MB" & vbCrLf & vbCrLf & "Enter new size in MB", "Expand Writable Volume")
                    ' Val reads only the leading number, so blank input, Cancel or text gives 0
                    ' and is rejected here. For example, with a current size of 10240, "20480"
                    ' passes and "10240" and "abc" are rejected.
                    If Val(sSize) <= Val(lwv.SubItems.Item(3).Text) Then
                        MsgBox("You must enter a size that is larger than the current size.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Too Small")
                        Exit Sub
                    End If

                    ' Column 9 holds the volume id. It goes into the URL-encoded volumes[]
                    ' parameter, and the size as the number that Val read.
                    svolumeid = lwv.SubItems.Item(9).Text
                    ' The benzo branch sends POST to the primary IP and returns at once, while the
                    ' other branches send GET, so the two paths differ in method as well as host.
                    If benzo Then
                        u = "https://" & txtprimaryip.Text & ":3443/cv_api/writables/grow?bg=0&size_mb=" & Val(sSize) & "&volumes%5B%5D=" & svolumeid
                        address = New Uri(u)
                        getdata(address, "application/json", "POST", "Expand_WV")
                        Exit Sub
                    Else
                        If smajorversion = "3" Then
                            u = txtAVManager.Text & ":3443/cv_api/writables/grow?bg=0&size_mb=" & Val(sSize) & "&volumes%5B%5D=" & svolumeid
                            address = New Uri(u)
                        Else
                            u = txtAVManager.Text & "/cv_api/writables/grow?bg=0&size_mb=" & Val(sSize) & "&volumes%5B%5D=" & svolumeid
                            address = New Uri(u)
                        End If
                        getdata(address, "application/json", "GET", "Expand_WV")
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The manager refresh is built in the same three ways as the other cv_api tabs.
    ''' </summary>
    Private Sub tabOnline_Enter(sender As Object, e As EventArgs) Handles tabOnline.Enter
        ' Mono raises a page's Enter again each time focus moves between the page's own
        ' controls; this page and the others skip it, and load when they are opened.
        If tabOnline.Contains(ActiveControl) Then Exit Sub
        ' bnotenant stops the request before any URL is built.
        If bnotenant Then
            Exit Sub
        End If

        If benzo Then
            Dim address As New Uri("https://" & txtprimaryip.Text & ":3443/cv_api/online_entities")
            getdata(address, "application/json", "GET", "Online")
        Else
            ' Only the manager path checks for a session string; the benzo path sends without one.
            If ssession <> "" Then
                Dim address As Uri
                If smajorversion = "3" Then
                    address = New Uri(txtAVManager.Text & ":3443/cv_api/online_entities")
                Else
                    address = New Uri(txtAVManager.Text & "/cv_api/online_entities")
                End If
                getdata(address, "application/json", "GET", "Online")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same endpoint choice as the Online tab, but with no session check on the manager path.
    ''' </summary>
    Private Sub tabWritables_Enter(sender As Object, e As EventArgs) Handles tabWritables.Enter
        If tabWritables.Contains(ActiveControl) Then Exit Sub
        If bnotenant Then
            Exit Sub
        End If

        If benzo Then
            Dim address As New Uri("https://" & txtprimaryip.Text & ":3443/cv_api/writables")
            getdata(address, "application/json", "GET", "Writables")
        Else
            Dim address As Uri
            If smajorversion = "3" Then
                address = New Uri(txtAVManager.Text & ":3443/cv_api/writables")
            Else
                address = New Uri(txtAVManager.Text & "/cv_api/writables")
            End If
            getdata(address, "application/json", "GET", "Writables")
        End If
    End Sub
    ''' <summary>
    ''' Leaves the form as it is before login: passwords blank, tabAV disabled, the initial
    ''' certificate icon shown, and every session, token, tenant and CSRF string emptied.
    ''' </summary>
    Private Sub clean_up()

        dlgavlogin.txtpw.Text = ""
        dlgenzo.txtpw.Text = ""
        tabAV.Enabled = False

        ' Only the initial icon is left visible, so the good and bad certificate icons never show
        ' together.
        bbadcert = False
        imginitialcert.Visible = True
        imgbadcert.Visible = False
        imggoodcert.Visible = False

        ssession = ""
        sav3session = ""
        swemsession = ""
        senzoprimaryip = ""
        soauth = ""
        sredemptiontoken = ""
        sbasicguid = ""
        shydraloc = ""
        sdttenantid = ""
        sxmpcsrf = ""
        ' Clearing these lists and the log keeps rows from one session out of the next.
        lstapps.Items.Clear()
        lstAS.Items.Clear()
        LstAssignments.Items.Clear()
        lstAttachments.Items.Clear()
        lstOnline.Items.Clear()
        lstWritables.Items.Clear()
        statusstrip.Text = ""
        rtblog.Clear()
    End Sub


    ''' <summary>
    ''' Sends a fixed cloud URL through dlgavlogin.getdataenzo rather than getdata, with the label
    ''' "Writables".
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim u As New Uri("https://cloud.horizon.vmware.com/dt-rest/v100/infrastructure/TenantDesktopManager/YOUR_DESKTOP_MANAGER_ID/agent/accessible/ips")
        dlgavlogin.getdataenzo(u, "application/json", "GET", "Writables")

    End Sub

    'Documentation for Desktop Manager APIs
    'https://cloud.horizon.vmware.com/dt-rest/v100/swagger/index.html

    Private Sub chkEnzo_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnzo.CheckedChanged
        ' Checking stores "True" in the registry and fills in the cloud URL; the primary IP box is
        ' shown but disabled, so the user cannot type into it. benzo is not set here.
        If chkEnzo.Checked Then
            Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "Enzo", "True")
            txtAVManager.Text = "https://cloud.horizon.vmware.com"
            lblAVManager.Text = "Enzo Cloud URL:"
            lblPrimaryIP.Visible = True
            txtprimaryip.Visible = True
            txtprimaryip.Enabled = False
        Else
            ' Unchecking clears benzo, stores "False" and hides the primary IP fields, but leaves
            ' txtAVManager as it was.
            benzo = False
            lblAVManager.Text = "App Volumes Manager:"
            Reg_Write("Software\EvteTo Flings\App Volumes Toolbox", "Enzo", "False")
            lblPrimaryIP.Visible = False
            txtprimaryip.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' App package names come from the xmp workspace path, which is not sent for version "2".
    ''' </summary>
    Private Sub tabAppStacks_Enter(sender As Object, e As EventArgs) Handles tabAppStacks.Enter
        If tabAppStacks.Contains(ActiveControl) Then Exit Sub
        If smajorversion = "2" Then
            Exit Sub
        End If
        Dim u As New Uri(txtAVManager.Text & "/xmp/workspace/application_packages")
        getdata(u, "application/json", "GET", "get_as")

    End Sub

    ''' <summary>
    ''' Builds the attachments URL like the Writables tab does, gated by bnotenant.
    ''' </summary>
    Private Sub tabAttachments_Enter(sender As Object, e As EventArgs) Handles tabAttachments.Enter
        If tabAttachments.Contains(ActiveControl) Then Exit Sub
        If bnotenant Then
            Exit Sub
        End If

        If benzo Then
            Dim address As New Uri("https://" & txtprimaryip.Text & ":3443/cv_api/attachments")
            getdata(address, "application/json", "GET", "Attachments")
        Else
            Dim address As Uri
            If smajorversion = "3" Then
                address = New Uri(txtAVManager.Text & ":3443/cv_api/attachments")
            Else
                address = New Uri(txtAVManager.Text & "/cv_api/attachments")
            End If
            getdata(address, "application/json", "GET", "Attachments")
        End If
    End Sub


    ''' <summary>
    ''' Clears the stored and shown assignments on each opening so that rows do not pile up across
    ''' visits.
    ''' </summary>
    Private Sub Assignments_Enter(sender As Object, e As EventArgs) Handles Assignments.Enter
        If Assignments.Contains(ActiveControl) Then Exit Sub
        alistassignments.Clear()
        LstAssignments.Items.Clear()

        If smajorversion = "2" Then
            Exit Sub
        End If

        Dim u As New Uri(txtAVManager.Text & "/xmp/workspace/services")
        getdata(u, "application/json", "GET", "Get_Assignments")

        ' Under benzo, pools are requested from the same base URL as well as the services.
        If benzo Then
            u = New Uri(txtAVManager.Text & "/dt-rest/v100/pool/manager/pools")
            getdata(u, "application/json", "GET", "DT_Get_Pools")
        End If

        ' The empty-list label is tested only after both requests have been issued, and it is only
        ' ever made visible here.
        If alistassignments.Count = 0 Then
            lblnoassignments.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' Shares its request order with cmdGetApplications_Click.
    ''' </summary>
    Private Sub tabApplications_Enter(sender As Object, e As EventArgs) Handles tabApplications.Enter
        If tabApplications.Contains(ActiveControl) Then Exit Sub

        ' Version "2" returns before the list is cleared, so any earlier rows stay.
        If smajorversion = "2" Then
            Exit Sub
        End If
        lstapps.Items.Clear()
        Dim u As Uri

        If htoslist.Count = 0 Then
            u = New Uri(txtAVManager.Text & "/xmp/workspace/operating_systems")
            getdata(u, "application/json", "GET", "get_os")
        End If

        'this request is to get app stack name so it will refer to all isos on its method
        If htappstackname.Count = 0 Then
            u = New Uri(txtAVManager.Text & "/xmp/workspace/application_packages")
            getdata(u, "application/json", "GET", "get_as")
        End If


        u = New Uri(txtAVManager.Text & "/xmp/workspace/applications")
        getdata(u, "application/json", "GET", "Applications")
    End Sub

    ''' <summary>
    ''' The tab's Click is handled but does nothing; loading happens on Enter.
    ''' </summary>
    Private Sub Assignments_Click(sender As Object, e As EventArgs) Handles Assignments.Click

    End Sub

    ''' <summary>
    ''' Clicks on the initial certificate icon are handled and do nothing.
    ''' </summary>
    Private Sub imgCert_Click(sender As Object, e As EventArgs) Handles imginitialcert.Click

    End Sub
End Class
