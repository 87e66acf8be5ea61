Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim hiddenColumn1 As System.Windows.Forms.ColumnHeader
        Dim hiddenColumn2 As System.Windows.Forms.ColumnHeader
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.exportlog = New System.Windows.Forms.SaveFileDialog()
        Me.statusstrip = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statuslastupdated = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tabAppStacks = New System.Windows.Forms.TabPage()
        Me.ChkdeleteVMDK = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblnoas = New System.Windows.Forms.Label()
        Me.lblnoAV3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdDeleteAS = New System.Windows.Forms.Button()
        Me.cmdGetAS = New System.Windows.Forms.Button()
        Me.lstAS = New System.Windows.Forms.ListView()
        Me.AppStack = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Apps = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Modified = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.OScol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowInstalledApplicationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabLogs = New System.Windows.Forms.TabPage()
        Me.lbllogsnotenant = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chktail = New System.Windows.Forms.CheckBox()
        Me.cmdrefreshlogs = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtrefresh = New System.Windows.Forms.TextBox()
        Me.rtblog = New System.Windows.Forms.RichTextBox()
        Me.chkrefresh = New System.Windows.Forms.CheckBox()
        Me.tabAV = New System.Windows.Forms.TabControl()
        Me.tabOnline = New System.Windows.Forms.TabPage()
        Me.lblonlinenotenant = New System.Windows.Forms.Label()
        Me.lblnoonline = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdGetOnline = New System.Windows.Forms.Button()
        Me.lstOnline = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabWritables = New System.Windows.Forms.TabPage()
        Me.lblwvnotenant = New System.Windows.Forms.Label()
        Me.cmddisableWV = New System.Windows.Forms.Button()
        Me.cmdenablewv = New System.Windows.Forms.Button()
        Me.lblnowv = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdExpandWV = New System.Windows.Forms.Button()
        Me.cmdDeleteWV = New System.Windows.Forms.Button()
        Me.cmdGetWritables = New System.Windows.Forms.Button()
        Me.lstWritables = New System.Windows.Forms.ListView()
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabAttachments = New System.Windows.Forms.TabPage()
        Me.lblattachnotenant = New System.Windows.Forms.Label()
        Me.lblnoattachments = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdgetAttachments = New System.Windows.Forms.Button()
        Me.lstAttachments = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Assignments = New System.Windows.Forms.TabPage()
        Me.lblnoav3assign = New System.Windows.Forms.Label()
        Me.lblnoassignments = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdRefreshAssignments = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LstAssignments = New System.Windows.Forms.ListView()
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewAssignmentDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabApplications = New System.Windows.Forms.TabPage()
        Me.lblappsnoav3 = New System.Windows.Forms.Label()
        Me.lblnoapps = New System.Windows.Forms.Label()
        Me.cmdGetApplications = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lstapps = New System.Windows.Forms.ListView()
        Me.AppName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ver = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Assign = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.stack = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colos = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.status = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.txtAVManager = New System.Windows.Forms.TextBox()
        Me.lblAVManager = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtprimaryip = New System.Windows.Forms.TextBox()
        Me.lblPrimaryIP = New System.Windows.Forms.Label()
        Me.chkEnzo = New System.Windows.Forms.CheckBox()
        Me.imginitialcertTA = New System.Windows.Forms.PictureBox()
        Me.imginitialcert = New System.Windows.Forms.PictureBox()
        Me.imgdisconnected = New System.Windows.Forms.PictureBox()
        Me.imgconnected = New System.Windows.Forms.PictureBox()
        Me.imgbadcert = New System.Windows.Forms.PictureBox()
        Me.imggoodcert = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgBadCertTA = New System.Windows.Forms.PictureBox()
        Me.imggoodcertTA = New System.Windows.Forms.PictureBox()
        hiddenColumn1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        hiddenColumn2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.tabAppStacks.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.tabLogs.SuspendLayout()
        Me.tabAV.SuspendLayout()
        Me.tabOnline.SuspendLayout()
        Me.tabWritables.SuspendLayout()
        Me.tabAttachments.SuspendLayout()
        Me.Assignments.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.tabApplications.SuspendLayout()
        CType(Me.imginitialcertTA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imginitialcert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgdisconnected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgconnected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgbadcert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imggoodcert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBadCertTA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imggoodcertTA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        hiddenColumn1.Width = 0
        hiddenColumn2.Width = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(108, 26)
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.SearchToolStripMenuItem.Text = "Search"
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(906, 24)
        Me.MenuStrip1.TabIndex = 14
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.AboutToolStripMenuItem.Text = "About..."
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'exportlog
        '
        Me.exportlog.FileName = "production.log"
        Me.exportlog.Filter = "Log Files|*.log"
        Me.exportlog.RestoreDirectory = True
        '
        'statusstrip
        '
        Me.statusstrip.Name = "statusstrip"
        Me.statusstrip.Size = New System.Drawing.Size(0, 17)
        '
        'statuslastupdated
        '
        Me.statuslastupdated.Name = "statuslastupdated"
        Me.statuslastupdated.Size = New System.Drawing.Size(0, 17)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusstrip, Me.statuslastupdated})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 604)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(906, 22)
        Me.StatusStrip1.TabIndex = 13
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tabAppStacks
        '
        Me.tabAppStacks.BackColor = System.Drawing.SystemColors.Control
        Me.tabAppStacks.Controls.Add(Me.ChkdeleteVMDK)
        Me.tabAppStacks.Controls.Add(Me.Label6)
        Me.tabAppStacks.Controls.Add(Me.lblnoas)
        Me.tabAppStacks.Controls.Add(Me.lblnoAV3)
        Me.tabAppStacks.Controls.Add(Me.Label2)
        Me.tabAppStacks.Controls.Add(Me.cmdDeleteAS)
        Me.tabAppStacks.Controls.Add(Me.cmdGetAS)
        Me.tabAppStacks.Controls.Add(Me.lstAS)
        Me.tabAppStacks.Location = New System.Drawing.Point(4, 22)
        Me.tabAppStacks.Name = "tabAppStacks"
        Me.tabAppStacks.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAppStacks.Size = New System.Drawing.Size(892, 480)
        Me.tabAppStacks.TabIndex = 1
        Me.tabAppStacks.Text = "View / Delete AppStacks"
        '
        'ChkdeleteVMDK
        '
        Me.ChkdeleteVMDK.AutoSize = True
        Me.ChkdeleteVMDK.Location = New System.Drawing.Point(589, 457)
        Me.ChkdeleteVMDK.Name = "ChkdeleteVMDK"
        Me.ChkdeleteVMDK.Size = New System.Drawing.Size(275, 17)
        Me.ChkdeleteVMDK.TabIndex = 41
        Me.ChkdeleteVMDK.Text = "Delete Files from File Share when Deleting AppStack"
        Me.ChkdeleteVMDK.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(233, 19)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "View and Delete AppStacks"
        '
        'lblnoas
        '
        Me.lblnoas.AutoSize = True
        Me.lblnoas.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblnoas.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnoas.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblnoas.Location = New System.Drawing.Point(254, 195)
        Me.lblnoas.Name = "lblnoas"
        Me.lblnoas.Size = New System.Drawing.Size(316, 58)
        Me.lblnoas.TabIndex = 39
        Me.lblnoas.Text = "No AppStacks"
        Me.lblnoas.Visible = False
        '
        'lblnoAV3
        '
        Me.lblnoAV3.AutoSize = True
        Me.lblnoAV3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblnoAV3.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnoAV3.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblnoAV3.Location = New System.Drawing.Point(35, 201)
        Me.lblnoAV3.Name = "lblnoAV3"
        Me.lblnoAV3.Size = New System.Drawing.Size(803, 42)
        Me.lblnoAV3.TabIndex = 38
        Me.lblnoAV3.Text = "This feature is only available with App Volumes 3.x"
        Me.lblnoAV3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label2.Location = New System.Drawing.Point(23, 438)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(367, 14)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Right click an AppStack name to see Installed Applications"
        '
        'cmdDeleteAS
        '
        Me.cmdDeleteAS.Location = New System.Drawing.Point(667, 430)
        Me.cmdDeleteAS.Name = "cmdDeleteAS"
        Me.cmdDeleteAS.Size = New System.Drawing.Size(197, 23)
        Me.cmdDeleteAS.TabIndex = 33
        Me.cmdDeleteAS.Text = "Delete Selected AppStacks"
        Me.cmdDeleteAS.UseVisualStyleBackColor = True
        '
        'cmdGetAS
        '
        Me.cmdGetAS.Location = New System.Drawing.Point(667, 27)
        Me.cmdGetAS.Name = "cmdGetAS"
        Me.cmdGetAS.Size = New System.Drawing.Size(197, 23)
        Me.cmdGetAS.TabIndex = 32
        Me.cmdGetAS.Text = "Refresh AppStacks"
        Me.cmdGetAS.UseVisualStyleBackColor = True
        '
        'lstAS
        '
        Me.lstAS.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstAS.CheckBoxes = True
        Me.lstAS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.AppStack, Me.Apps, Me.Modified, Me.OScol, hiddenColumn1, hiddenColumn2})
        Me.lstAS.ContextMenuStrip = Me.ContextMenuStrip2
        Me.lstAS.GridLines = True
        Me.lstAS.HoverSelection = True
        Me.lstAS.Location = New System.Drawing.Point(15, 52)
        Me.lstAS.Name = "lstAS"
        Me.lstAS.Size = New System.Drawing.Size(849, 375)
        Me.lstAS.TabIndex = 0
        Me.lstAS.UseCompatibleStateImageBehavior = False
        Me.lstAS.View = System.Windows.Forms.View.Details
        '
        'AppStack
        '
        Me.AppStack.Text = "AppStack Name"
        Me.AppStack.Width = 292
        '
        'Apps
        '
        Me.Apps.Text = "Number of Applications"
        Me.Apps.Width = 146
        '
        'Modified
        '
        Me.Modified.Text = "AppStack Last Modified"
        Me.Modified.Width = 260
        '
        'OScol
        '
        Me.OScol.Text = "Operating System"
        Me.OScol.Width = 137
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowInstalledApplicationsToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(205, 26)
        '
        'ShowInstalledApplicationsToolStripMenuItem
        '
        Me.ShowInstalledApplicationsToolStripMenuItem.Name = "ShowInstalledApplicationsToolStripMenuItem"
        Me.ShowInstalledApplicationsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ShowInstalledApplicationsToolStripMenuItem.Text = "Show Installed Applications"
        '
        'tabLogs
        '
        Me.tabLogs.BackColor = System.Drawing.SystemColors.Control
        Me.tabLogs.Controls.Add(Me.lbllogsnotenant)
        Me.tabLogs.Controls.Add(Me.Label10)
        Me.tabLogs.Controls.Add(Me.chktail)
        Me.tabLogs.Controls.Add(Me.cmdrefreshlogs)
        Me.tabLogs.Controls.Add(Me.cmdExport)
        Me.tabLogs.Controls.Add(Me.Label1)
        Me.tabLogs.Controls.Add(Me.txtrefresh)
        Me.tabLogs.Controls.Add(Me.rtblog)
        Me.tabLogs.Controls.Add(Me.chkrefresh)
        Me.tabLogs.Location = New System.Drawing.Point(4, 22)
        Me.tabLogs.Name = "tabLogs"
        Me.tabLogs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLogs.Size = New System.Drawing.Size(892, 480)
        Me.tabLogs.TabIndex = 0
        Me.tabLogs.Text = "App Volumes Logs"
        '
        'lbllogsnotenant
        '
        Me.lbllogsnotenant.AutoSize = True
        Me.lbllogsnotenant.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbllogsnotenant.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllogsnotenant.ForeColor = System.Drawing.Color.LimeGreen
        Me.lbllogsnotenant.Location = New System.Drawing.Point(46, 190)
        Me.lbllogsnotenant.Name = "lbllogsnotenant"
        Me.lbllogsnotenant.Size = New System.Drawing.Size(758, 58)
        Me.lbllogsnotenant.TabIndex = 39
        Me.lbllogsnotenant.Text = "Can't Connect to Tenant Appliance"
        Me.lbllogsnotenant.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(22, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(157, 19)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "App Volumes Logs"
        '
        'chktail
        '
        Me.chktail.AutoSize = True
        Me.chktail.Checked = True
        Me.chktail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chktail.Location = New System.Drawing.Point(783, 22)
        Me.chktail.Name = "chktail"
        Me.chktail.Size = New System.Drawing.Size(97, 17)
        Me.chktail.TabIndex = 36
        Me.chktail.Text = "Tail Server Log"
        Me.chktail.UseVisualStyleBackColor = True
        '
        'cmdrefreshlogs
        '
        Me.cmdrefreshlogs.Location = New System.Drawing.Point(570, 17)
        Me.cmdrefreshlogs.Name = "cmdrefreshlogs"
        Me.cmdrefreshlogs.Size = New System.Drawing.Size(197, 23)
        Me.cmdrefreshlogs.TabIndex = 35
        Me.cmdrefreshlogs.Text = "Refresh App Volumes Server Log"
        Me.cmdrefreshlogs.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(689, 446)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(195, 23)
        Me.cmdExport.TabIndex = 25
        Me.cmdExport.Text = "Download App Volumes Server Log"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(175, 449)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "seconds"
        '
        'txtrefresh
        '
        Me.txtrefresh.Enabled = False
        Me.txtrefresh.Location = New System.Drawing.Point(134, 447)
        Me.txtrefresh.Name = "txtrefresh"
        Me.txtrefresh.Size = New System.Drawing.Size(37, 21)
        Me.txtrefresh.TabIndex = 23
        Me.txtrefresh.Text = "5"
        Me.txtrefresh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rtblog
        '
        Me.rtblog.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rtblog.DetectUrls = False
        Me.rtblog.Location = New System.Drawing.Point(6, 46)
        Me.rtblog.Name = "rtblog"
        Me.rtblog.Size = New System.Drawing.Size(879, 400)
        Me.rtblog.TabIndex = 21
        Me.rtblog.Text = ""
        '
        'chkrefresh
        '
        Me.chkrefresh.AutoSize = True
        Me.chkrefresh.Location = New System.Drawing.Point(15, 449)
        Me.chkrefresh.Name = "chkrefresh"
        Me.chkrefresh.Size = New System.Drawing.Size(124, 17)
        Me.chkrefresh.TabIndex = 22
        Me.chkrefresh.Text = "Auto Refresh Every "
        Me.chkrefresh.UseVisualStyleBackColor = True
        '
        'tabAV
        '
        Me.tabAV.Controls.Add(Me.tabOnline)
        Me.tabAV.Controls.Add(Me.tabLogs)
        Me.tabAV.Controls.Add(Me.tabAppStacks)
        Me.tabAV.Controls.Add(Me.tabWritables)
        Me.tabAV.Controls.Add(Me.tabAttachments)
        Me.tabAV.Controls.Add(Me.Assignments)
        Me.tabAV.Controls.Add(Me.tabApplications)
        Me.tabAV.Enabled = False
        Me.tabAV.Location = New System.Drawing.Point(5, 92)
        Me.tabAV.Name = "tabAV"
        Me.tabAV.SelectedIndex = 0
        Me.tabAV.Size = New System.Drawing.Size(900, 506)
        Me.tabAV.TabIndex = 15
        '
        'tabOnline
        '
        Me.tabOnline.BackColor = System.Drawing.SystemColors.Control
        Me.tabOnline.Controls.Add(Me.lblonlinenotenant)
        Me.tabOnline.Controls.Add(Me.lblnoonline)
        Me.tabOnline.Controls.Add(Me.Label4)
        Me.tabOnline.Controls.Add(Me.cmdGetOnline)
        Me.tabOnline.Controls.Add(Me.lstOnline)
        Me.tabOnline.Location = New System.Drawing.Point(4, 22)
        Me.tabOnline.Name = "tabOnline"
        Me.tabOnline.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOnline.Size = New System.Drawing.Size(892, 480)
        Me.tabOnline.TabIndex = 2
        Me.tabOnline.Text = "Online Entities"
        '
        'lblonlinenotenant
        '
        Me.lblonlinenotenant.AutoSize = True
        Me.lblonlinenotenant.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblonlinenotenant.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblonlinenotenant.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblonlinenotenant.Location = New System.Drawing.Point(46, 190)
        Me.lblonlinenotenant.Name = "lblonlinenotenant"
        Me.lblonlinenotenant.Size = New System.Drawing.Size(758, 58)
        Me.lblonlinenotenant.TabIndex = 38
        Me.lblonlinenotenant.Text = "Can't Connect to Tenant Appliance"
        Me.lblonlinenotenant.Visible = False
        '
        'lblnoonline
        '
        Me.lblnoonline.AutoSize = True
        Me.lblnoonline.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblnoonline.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnoonline.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblnoonline.Location = New System.Drawing.Point(67, 190)
        Me.lblnoonline.Name = "lblnoonline"
        Me.lblnoonline.Size = New System.Drawing.Size(746, 58)
        Me.lblnoonline.TabIndex = 37
        Me.lblnoonline.Text = "No Users or Computers are Online"
        Me.lblnoonline.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(22, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(239, 19)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Online Users and Computers"
        '
        'cmdGetOnline
        '
        Me.cmdGetOnline.Location = New System.Drawing.Point(667, 23)
        Me.cmdGetOnline.Name = "cmdGetOnline"
        Me.cmdGetOnline.Size = New System.Drawing.Size(197, 23)
        Me.cmdGetOnline.TabIndex = 33
        Me.cmdGetOnline.Text = "Refresh Data"
        Me.cmdGetOnline.UseVisualStyleBackColor = True
        '
        'lstOnline
        '
        Me.lstOnline.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstOnline.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lstOnline.GridLines = True
        Me.lstOnline.HoverSelection = True
        Me.lstOnline.Location = New System.Drawing.Point(15, 52)
        Me.lstOnline.Name = "lstOnline"
        Me.lstOnline.Size = New System.Drawing.Size(849, 396)
        Me.lstOnline.TabIndex = 1
        Me.lstOnline.UseCompatibleStateImageBehavior = False
        Me.lstOnline.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Time Online"
        Me.ColumnHeader1.Width = 186
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "User/Computer"
        Me.ColumnHeader2.Width = 111
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Entity"
        Me.ColumnHeader3.Width = 248
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Agent Status"
        Me.ColumnHeader4.Width = 132
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Duration"
        Me.ColumnHeader5.Width = 137
        '
        'tabWritables
        '
        Me.tabWritables.BackColor = System.Drawing.SystemColors.Control
        Me.tabWritables.Controls.Add(Me.lblwvnotenant)
        Me.tabWritables.Controls.Add(Me.cmddisableWV)
        Me.tabWritables.Controls.Add(Me.cmdenablewv)
        Me.tabWritables.Controls.Add(Me.lblnowv)
        Me.tabWritables.Controls.Add(Me.Label5)
        Me.tabWritables.Controls.Add(Me.cmdExpandWV)
        Me.tabWritables.Controls.Add(Me.cmdDeleteWV)
        Me.tabWritables.Controls.Add(Me.cmdGetWritables)
        Me.tabWritables.Controls.Add(Me.lstWritables)
        Me.tabWritables.Location = New System.Drawing.Point(4, 22)
        Me.tabWritables.Name = "tabWritables"
        Me.tabWritables.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWritables.Size = New System.Drawing.Size(892, 480)
        Me.tabWritables.TabIndex = 3
        Me.tabWritables.Text = "Writable Volumes"
        '
        'lblwvnotenant
        '
        Me.lblwvnotenant.AutoSize = True
        Me.lblwvnotenant.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblwvnotenant.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblwvnotenant.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblwvnotenant.Location = New System.Drawing.Point(46, 190)
        Me.lblwvnotenant.Name = "lblwvnotenant"
        Me.lblwvnotenant.Size = New System.Drawing.Size(758, 58)
        Me.lblwvnotenant.TabIndex = 40
        Me.lblwvnotenant.Text = "Can't Connect to Tenant Appliance"
        Me.lblwvnotenant.Visible = False
        '
        'cmddisableWV
        '
        Me.cmddisableWV.Location = New System.Drawing.Point(239, 452)
        Me.cmddisableWV.Name = "cmddisableWV"
        Me.cmddisableWV.Size = New System.Drawing.Size(197, 23)
        Me.cmddisableWV.TabIndex = 39
        Me.cmddisableWV.Text = "Disable Selected Writable Volumes"
        Me.cmddisableWV.UseVisualStyleBackColor = True
        '
        'cmdenablewv
        '
        Me.cmdenablewv.Location = New System.Drawing.Point(442, 452)
        Me.cmdenablewv.Name = "cmdenablewv"
        Me.cmdenablewv.Size = New System.Drawing.Size(197, 23)
        Me.cmdenablewv.TabIndex = 38
        Me.cmdenablewv.Text = "Enable Selected Writable Volumes"
        Me.cmdenablewv.UseVisualStyleBackColor = True
        '
        'lblnowv
        '
        Me.lblnowv.AutoSize = True
        Me.lblnowv.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblnowv.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnowv.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblnowv.Location = New System.Drawing.Point(199, 191)
        Me.lblnowv.Name = "lblnowv"
        Me.lblnowv.Size = New System.Drawing.Size(467, 58)
        Me.lblnowv.TabIndex = 37
        Me.lblnowv.Text = "No Writable Volumes"
        Me.lblnowv.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(153, 19)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Writable Volumes"
        '
        'cmdExpandWV
        '
        Me.cmdExpandWV.Location = New System.Drawing.Point(36, 452)
        Me.cmdExpandWV.Name = "cmdExpandWV"
        Me.cmdExpandWV.Size = New System.Drawing.Size(197, 23)
        Me.cmdExpandWV.TabIndex = 35
        Me.cmdExpandWV.Text = "Expand Selected Writable Volume"
        Me.cmdExpandWV.UseVisualStyleBackColor = True
        '
        'cmdDeleteWV
        '
        Me.cmdDeleteWV.Location = New System.Drawing.Point(645, 452)
        Me.cmdDeleteWV.Name = "cmdDeleteWV"
        Me.cmdDeleteWV.Size = New System.Drawing.Size(197, 23)
        Me.cmdDeleteWV.TabIndex = 34
        Me.cmdDeleteWV.Text = "Delete Selected Writable Volumes"
        Me.cmdDeleteWV.UseVisualStyleBackColor = True
        '
        'cmdGetWritables
        '
        Me.cmdGetWritables.Location = New System.Drawing.Point(667, 26)
        Me.cmdGetWritables.Name = "cmdGetWritables"
        Me.cmdGetWritables.Size = New System.Drawing.Size(197, 23)
        Me.cmdGetWritables.TabIndex = 33
        Me.cmdGetWritables.Text = "Refresh Data"
        Me.cmdGetWritables.UseVisualStyleBackColor = True
        '
        'lstWritables
        '
        Me.lstWritables.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstWritables.CheckBoxes = True
        Me.lstWritables.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader20, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader21})
        Me.lstWritables.GridLines = True
        Me.lstWritables.HoverSelection = True
        Me.lstWritables.Location = New System.Drawing.Point(15, 52)
        Me.lstWritables.Name = "lstWritables"
        Me.lstWritables.Size = New System.Drawing.Size(849, 396)
        Me.lstWritables.TabIndex = 1
        Me.lstWritables.UseCompatibleStateImageBehavior = False
        Me.lstWritables.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Writable Volume Name"
        Me.ColumnHeader12.Width = 217
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Type"
        Me.ColumnHeader13.Width = 64
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Used MB"
        Me.ColumnHeader14.Width = 62
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Total MB"
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "% Free"
        Me.ColumnHeader15.Width = 62
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Status"
        Me.ColumnHeader16.Width = 62
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Attached?"
        Me.ColumnHeader17.Width = 66
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Datastore"
        Me.ColumnHeader18.Width = 90
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Last Mounted"
        Me.ColumnHeader19.Width = 154
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "id"
        Me.ColumnHeader21.Width = 0
        '
        'tabAttachments
        '
        Me.tabAttachments.BackColor = System.Drawing.SystemColors.Control
        Me.tabAttachments.Controls.Add(Me.lblattachnotenant)
        Me.tabAttachments.Controls.Add(Me.lblnoattachments)
        Me.tabAttachments.Controls.Add(Me.Label3)
        Me.tabAttachments.Controls.Add(Me.cmdgetAttachments)
        Me.tabAttachments.Controls.Add(Me.lstAttachments)
        Me.tabAttachments.Location = New System.Drawing.Point(4, 22)
        Me.tabAttachments.Name = "tabAttachments"
        Me.tabAttachments.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAttachments.Size = New System.Drawing.Size(892, 480)
        Me.tabAttachments.TabIndex = 4
        Me.tabAttachments.Text = "Attachments"
        '
        'lblattachnotenant
        '
        Me.lblattachnotenant.AutoSize = True
        Me.lblattachnotenant.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblattachnotenant.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblattachnotenant.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblattachnotenant.Location = New System.Drawing.Point(46, 190)
        Me.lblattachnotenant.Name = "lblattachnotenant"
        Me.lblattachnotenant.Size = New System.Drawing.Size(758, 58)
        Me.lblattachnotenant.TabIndex = 39
        Me.lblattachnotenant.Text = "Can't Connect to Tenant Appliance"
        Me.lblattachnotenant.Visible = False
        '
        'lblnoattachments
        '
        Me.lblnoattachments.AutoSize = True
        Me.lblnoattachments.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblnoattachments.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnoattachments.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblnoattachments.Location = New System.Drawing.Point(160, 200)
        Me.lblnoattachments.Name = "lblnoattachments"
        Me.lblnoattachments.Size = New System.Drawing.Size(535, 58)
        Me.lblnoattachments.TabIndex = 36
        Me.lblnoattachments.Text = "No Current Attachments"
        Me.lblnoattachments.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(22, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(180, 19)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Current Attachments"
        '
        'cmdgetAttachments
        '
        Me.cmdgetAttachments.Location = New System.Drawing.Point(667, 27)
        Me.cmdgetAttachments.Name = "cmdgetAttachments"
        Me.cmdgetAttachments.Size = New System.Drawing.Size(197, 23)
        Me.cmdgetAttachments.TabIndex = 34
        Me.cmdgetAttachments.Text = "Refresh Data"
        Me.cmdgetAttachments.UseVisualStyleBackColor = True
        '
        'lstAttachments
        '
        Me.lstAttachments.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstAttachments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader11, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        Me.lstAttachments.GridLines = True
        Me.lstAttachments.HoverSelection = True
        Me.lstAttachments.Location = New System.Drawing.Point(15, 52)
        Me.lstAttachments.Name = "lstAttachments"
        Me.lstAttachments.Size = New System.Drawing.Size(849, 396)
        Me.lstAttachments.TabIndex = 2
        Me.lstAttachments.UseCompatibleStateImageBehavior = False
        Me.lstAttachments.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Volume Type"
        Me.ColumnHeader6.Width = 79
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Entity Type"
        Me.ColumnHeader11.Width = 72
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Volume Name"
        Me.ColumnHeader7.Width = 248
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Host Computer"
        Me.ColumnHeader8.Width = 166
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "When Attached"
        Me.ColumnHeader9.Width = 160
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Duration"
        Me.ColumnHeader10.Width = 110
        '
        'Assignments
        '
        Me.Assignments.BackColor = System.Drawing.SystemColors.Control
        Me.Assignments.Controls.Add(Me.lblnoav3assign)
        Me.Assignments.Controls.Add(Me.lblnoassignments)
        Me.Assignments.Controls.Add(Me.Label8)
        Me.Assignments.Controls.Add(Me.cmdRefreshAssignments)
        Me.Assignments.Controls.Add(Me.Label7)
        Me.Assignments.Controls.Add(Me.LstAssignments)
        Me.Assignments.Location = New System.Drawing.Point(4, 22)
        Me.Assignments.Name = "Assignments"
        Me.Assignments.Size = New System.Drawing.Size(892, 480)
        Me.Assignments.TabIndex = 5
        Me.Assignments.Text = "Assignments"
        '
        'lblnoav3assign
        '
        Me.lblnoav3assign.AutoSize = True
        Me.lblnoav3assign.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblnoav3assign.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnoav3assign.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblnoav3assign.Location = New System.Drawing.Point(32, 210)
        Me.lblnoav3assign.Name = "lblnoav3assign"
        Me.lblnoav3assign.Size = New System.Drawing.Size(803, 42)
        Me.lblnoav3assign.TabIndex = 40
        Me.lblnoav3assign.Text = "This feature is only available with App Volumes 3.x"
        Me.lblnoav3assign.Visible = False
        '
        'lblnoassignments
        '
        Me.lblnoassignments.AutoSize = True
        Me.lblnoassignments.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblnoassignments.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnoassignments.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblnoassignments.Location = New System.Drawing.Point(247, 197)
        Me.lblnoassignments.Name = "lblnoassignments"
        Me.lblnoassignments.Size = New System.Drawing.Size(363, 58)
        Me.lblnoassignments.TabIndex = 39
        Me.lblnoassignments.Text = "No Assignments"
        Me.lblnoassignments.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label8.Location = New System.Drawing.Point(22, 453)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(355, 14)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Right click an Assignment name to see more information"
        '
        'cmdRefreshAssignments
        '
        Me.cmdRefreshAssignments.Location = New System.Drawing.Point(667, 23)
        Me.cmdRefreshAssignments.Name = "cmdRefreshAssignments"
        Me.cmdRefreshAssignments.Size = New System.Drawing.Size(197, 23)
        Me.cmdRefreshAssignments.TabIndex = 37
        Me.cmdRefreshAssignments.Text = "Refresh Data"
        Me.cmdRefreshAssignments.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(179, 19)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Current Assignments"
        '
        'LstAssignments
        '
        Me.LstAssignments.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.LstAssignments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader22, Me.ColumnHeader26, Me.ColumnHeader23, Me.ColumnHeader28, Me.ColumnHeader27, Me.ColumnHeader24, Me.ColumnHeader25})
        Me.LstAssignments.ContextMenuStrip = Me.ContextMenuStrip3
        Me.LstAssignments.GridLines = True
        Me.LstAssignments.HoverSelection = True
        Me.LstAssignments.Location = New System.Drawing.Point(15, 52)
        Me.LstAssignments.Name = "LstAssignments"
        Me.LstAssignments.Size = New System.Drawing.Size(849, 396)
        Me.LstAssignments.TabIndex = 1
        Me.LstAssignments.UseCompatibleStateImageBehavior = False
        Me.LstAssignments.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Assignment Name"
        Me.ColumnHeader22.Width = 250
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "Type"
        Me.ColumnHeader26.Width = 120
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Number of Items"
        Me.ColumnHeader23.Width = 102
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Writable Volume?"
        Me.ColumnHeader28.Width = 96
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Number of Users"
        Me.ColumnHeader27.Width = 94
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Operating System"
        Me.ColumnHeader24.Width = 166
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "id"
        Me.ColumnHeader25.Width = 0
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewAssignmentDetailsToolStripMenuItem})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(190, 26)
        '
        'ViewAssignmentDetailsToolStripMenuItem
        '
        Me.ViewAssignmentDetailsToolStripMenuItem.Name = "ViewAssignmentDetailsToolStripMenuItem"
        Me.ViewAssignmentDetailsToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ViewAssignmentDetailsToolStripMenuItem.Text = "View Assignment Details"
        '
        'tabApplications
        '
        Me.tabApplications.BackColor = System.Drawing.SystemColors.Control
        Me.tabApplications.Controls.Add(Me.lblappsnoav3)
        Me.tabApplications.Controls.Add(Me.lblnoapps)
        Me.tabApplications.Controls.Add(Me.cmdGetApplications)
        Me.tabApplications.Controls.Add(Me.Label11)
        Me.tabApplications.Controls.Add(Me.lstapps)
        Me.tabApplications.Location = New System.Drawing.Point(4, 22)
        Me.tabApplications.Name = "tabApplications"
        Me.tabApplications.Padding = New System.Windows.Forms.Padding(3)
        Me.tabApplications.Size = New System.Drawing.Size(892, 480)
        Me.tabApplications.TabIndex = 6
        Me.tabApplications.Text = "Applications"
        '
        'lblappsnoav3
        '
        Me.lblappsnoav3.AutoSize = True
        Me.lblappsnoav3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblappsnoav3.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblappsnoav3.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblappsnoav3.Location = New System.Drawing.Point(32, 207)
        Me.lblappsnoav3.Name = "lblappsnoav3"
        Me.lblappsnoav3.Size = New System.Drawing.Size(803, 42)
        Me.lblappsnoav3.TabIndex = 41
        Me.lblappsnoav3.Text = "This feature is only available with App Volumes 3.x"
        Me.lblappsnoav3.Visible = False
        '
        'lblnoapps
        '
        Me.lblnoapps.AutoSize = True
        Me.lblnoapps.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblnoapps.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnoapps.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblnoapps.Location = New System.Drawing.Point(262, 194)
        Me.lblnoapps.Name = "lblnoapps"
        Me.lblnoapps.Size = New System.Drawing.Size(351, 58)
        Me.lblnoapps.TabIndex = 40
        Me.lblnoapps.Text = "No Applications"
        Me.lblnoapps.Visible = False
        '
        'cmdGetApplications
        '
        Me.cmdGetApplications.Location = New System.Drawing.Point(667, 28)
        Me.cmdGetApplications.Name = "cmdGetApplications"
        Me.cmdGetApplications.Size = New System.Drawing.Size(197, 23)
        Me.cmdGetApplications.TabIndex = 38
        Me.cmdGetApplications.Text = "Refresh Data"
        Me.cmdGetApplications.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(22, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(109, 19)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Applications"
        '
        'lstapps
        '
        Me.lstapps.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.lstapps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.AppName, Me.ver, Me.Assign, Me.stack, Me.colos, Me.status})
        Me.lstapps.ContextMenuStrip = Me.ContextMenuStrip4
        Me.lstapps.GridLines = True
        Me.lstapps.HoverSelection = True
        Me.lstapps.Location = New System.Drawing.Point(15, 53)
        Me.lstapps.Name = "lstapps"
        Me.lstapps.Size = New System.Drawing.Size(849, 396)
        Me.lstapps.TabIndex = 2
        Me.lstapps.UseCompatibleStateImageBehavior = False
        Me.lstapps.View = System.Windows.Forms.View.Details
        '
        'AppName
        '
        Me.AppName.Text = "Application Name"
        Me.AppName.Width = 314
        '
        'ver
        '
        Me.ver.Text = "Version"
        Me.ver.Width = 98
        '
        'Assign
        '
        Me.Assign.Text = "Assignments"
        Me.Assign.Width = 75
        '
        'stack
        '
        Me.stack.Text = "Parent AppStack"
        Me.stack.Width = 193
        '
        'colos
        '
        Me.colos.Text = "Operating System"
        Me.colos.Width = 158
        '
        'status
        '
        Me.status.Width = 0
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(61, 4)
        '
        'cmdlogin
        '
        Me.cmdlogin.Location = New System.Drawing.Point(407, 41)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(213, 23)
        Me.cmdlogin.TabIndex = 36
        Me.cmdlogin.Text = "Connect to App Volumes API"
        Me.cmdlogin.UseVisualStyleBackColor = True
        '
        'txtAVManager
        '
        Me.txtAVManager.Location = New System.Drawing.Point(152, 43)
        Me.txtAVManager.Name = "txtAVManager"
        Me.txtAVManager.Size = New System.Drawing.Size(216, 21)
        Me.txtAVManager.TabIndex = 35
        '
        'lblAVManager
        '
        Me.lblAVManager.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAVManager.Location = New System.Drawing.Point(10, 45)
        Me.lblAVManager.Name = "lblAVManager"
        Me.lblAVManager.Size = New System.Drawing.Size(136, 13)
        Me.lblAVManager.TabIndex = 34
        Me.lblAVManager.Text = "App Volumes Manager:"
        Me.lblAVManager.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(689, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 13)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "API Connection State:"
        '
        'txtprimaryip
        '
        Me.txtprimaryip.Location = New System.Drawing.Point(152, 67)
        Me.txtprimaryip.Name = "txtprimaryip"
        Me.txtprimaryip.Size = New System.Drawing.Size(216, 21)
        Me.txtprimaryip.TabIndex = 42
        Me.txtprimaryip.Visible = False
        '
        'lblPrimaryIP
        '
        Me.lblPrimaryIP.AutoSize = True
        Me.lblPrimaryIP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrimaryIP.Location = New System.Drawing.Point(23, 70)
        Me.lblPrimaryIP.Name = "lblPrimaryIP"
        Me.lblPrimaryIP.Size = New System.Drawing.Size(123, 13)
        Me.lblPrimaryIP.TabIndex = 43
        Me.lblPrimaryIP.Text = "Tenant Appliance IP:"
        Me.lblPrimaryIP.Visible = False
        '
        'chkEnzo
        '
        Me.chkEnzo.AutoSize = True
        Me.chkEnzo.Location = New System.Drawing.Point(421, 71)
        Me.chkEnzo.Name = "chkEnzo"
        Me.chkEnzo.Size = New System.Drawing.Size(165, 17)
        Me.chkEnzo.TabIndex = 44
        Me.chkEnzo.Text = "Connect to an Enzo Instance"
        Me.chkEnzo.UseVisualStyleBackColor = True
        '
        'imginitialcertTA
        '
        Me.imginitialcertTA.Image = My.Resources.Resources.stock_lock_open
        Me.imginitialcertTA.Location = New System.Drawing.Point(370, 67)
        Me.imginitialcertTA.Name = "imginitialcertTA"
        Me.imginitialcertTA.Size = New System.Drawing.Size(27, 21)
        Me.imginitialcertTA.TabIndex = 46
        Me.imginitialcertTA.TabStop = False
        Me.imginitialcertTA.Visible = False
        '
        'imginitialcert
        '
        Me.imginitialcert.Image = My.Resources.Resources.stock_lock_open
        Me.imginitialcert.Location = New System.Drawing.Point(370, 43)
        Me.imginitialcert.Name = "imginitialcert"
        Me.imginitialcert.Size = New System.Drawing.Size(27, 21)
        Me.imginitialcert.TabIndex = 45
        Me.imginitialcert.TabStop = False
        '
        'imgdisconnected
        '
        Me.imgdisconnected.Image = My.Resources.Resources.Aqua_Ball_Red_1_
        Me.imgdisconnected.Location = New System.Drawing.Point(823, 53)
        Me.imgdisconnected.Name = "imgdisconnected"
        Me.imgdisconnected.Size = New System.Drawing.Size(32, 30)
        Me.imgdisconnected.TabIndex = 41
        Me.imgdisconnected.TabStop = False
        '
        'imgconnected
        '
        Me.imgconnected.Image = My.Resources.Resources.Aqua_Ball_Green_1_
        Me.imgconnected.Location = New System.Drawing.Point(823, 53)
        Me.imgconnected.Name = "imgconnected"
        Me.imgconnected.Size = New System.Drawing.Size(32, 30)
        Me.imgconnected.TabIndex = 40
        Me.imgconnected.TabStop = False
        Me.imgconnected.Visible = False
        '
        'imgbadcert
        '
        Me.imgbadcert.Image = My.Resources.Resources.stock_lock_brocken
        Me.imgbadcert.Location = New System.Drawing.Point(370, 43)
        Me.imgbadcert.Name = "imgbadcert"
        Me.imgbadcert.Size = New System.Drawing.Size(27, 21)
        Me.imgbadcert.TabIndex = 47
        Me.imgbadcert.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgbadcert, "This Certificate is NOT Trusted")
        Me.imgbadcert.Visible = False
        '
        'imggoodcert
        '
        Me.imggoodcert.Image = My.Resources.Resources.stock_lock_ok
        Me.imggoodcert.Location = New System.Drawing.Point(370, 43)
        Me.imggoodcert.Name = "imggoodcert"
        Me.imggoodcert.Size = New System.Drawing.Size(27, 21)
        Me.imggoodcert.TabIndex = 48
        Me.imggoodcert.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imggoodcert, "This Certificate is Trusted")
        Me.imggoodcert.Visible = False
        '
        'imgBadCertTA
        '
        Me.imgBadCertTA.Image = My.Resources.Resources.stock_lock_brocken
        Me.imgBadCertTA.Location = New System.Drawing.Point(370, 67)
        Me.imgBadCertTA.Name = "imgBadCertTA"
        Me.imgBadCertTA.Size = New System.Drawing.Size(27, 21)
        Me.imgBadCertTA.TabIndex = 49
        Me.imgBadCertTA.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imgBadCertTA, "This Certificate is NOT Trusted")
        Me.imgBadCertTA.Visible = False
        '
        'imggoodcertTA
        '
        Me.imggoodcertTA.Image = My.Resources.Resources.stock_lock_ok
        Me.imggoodcertTA.Location = New System.Drawing.Point(370, 67)
        Me.imggoodcertTA.Name = "imggoodcertTA"
        Me.imggoodcertTA.Size = New System.Drawing.Size(27, 21)
        Me.imggoodcertTA.TabIndex = 50
        Me.imggoodcertTA.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imggoodcertTA, "This Certificate is Trusted")
        Me.imggoodcertTA.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(906, 626)
        Me.Controls.Add(Me.imggoodcertTA)
        Me.Controls.Add(Me.imgBadCertTA)
        Me.Controls.Add(Me.imggoodcert)
        Me.Controls.Add(Me.imgbadcert)
        Me.Controls.Add(Me.imginitialcertTA)
        Me.Controls.Add(Me.imginitialcert)
        Me.Controls.Add(Me.chkEnzo)
        Me.Controls.Add(Me.lblPrimaryIP)
        Me.Controls.Add(Me.txtprimaryip)
        Me.Controls.Add(Me.imgdisconnected)
        Me.Controls.Add(Me.imgconnected)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmdlogin)
        Me.Controls.Add(Me.txtAVManager)
        Me.Controls.Add(Me.lblAVManager)
        Me.Controls.Add(Me.tabAV)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "App Volumes Toolbox"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tabAppStacks.ResumeLayout(False)
        Me.tabAppStacks.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.tabLogs.ResumeLayout(False)
        Me.tabLogs.PerformLayout()
        Me.tabAV.ResumeLayout(False)
        Me.tabOnline.ResumeLayout(False)
        Me.tabOnline.PerformLayout()
        Me.tabWritables.ResumeLayout(False)
        Me.tabWritables.PerformLayout()
        Me.tabAttachments.ResumeLayout(False)
        Me.tabAttachments.PerformLayout()
        Me.Assignments.ResumeLayout(False)
        Me.Assignments.PerformLayout()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.tabApplications.ResumeLayout(False)
        Me.tabApplications.PerformLayout()
        CType(Me.imginitialcertTA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imginitialcert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgdisconnected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgconnected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgbadcert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imggoodcert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBadCertTA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imggoodcertTA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
