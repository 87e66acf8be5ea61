<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgapps
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.lstApps = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblfileshare = New System.Windows.Forms.Label()
        Me.lblfilesync = New System.Windows.Forms.Label()
        Me.lblfileshareid = New System.Windows.Forms.Label()
        Me.cmdGetAS = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(627, 323)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'lstApps
        '
        Me.lstApps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5})
        Me.lstApps.GridLines = True
        Me.lstApps.Location = New System.Drawing.Point(9, 50)
        Me.lstApps.Name = "lstApps"
        Me.lstApps.Size = New System.Drawing.Size(685, 267)
        Me.lstApps.TabIndex = 4
        Me.lstApps.UseCompatibleStateImageBehavior = False
        Me.lstApps.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Application Name"
        Me.ColumnHeader1.Width = 349
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Publisher"
        Me.ColumnHeader2.Width = 200
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Version"
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Width = 0
        '
        'lblfileshare
        '
        Me.lblfileshare.AutoSize = True
        Me.lblfileshare.Location = New System.Drawing.Point(12, 9)
        Me.lblfileshare.Name = "lblfileshare"
        Me.lblfileshare.Size = New System.Drawing.Size(54, 13)
        Me.lblfileshare.TabIndex = 5
        Me.lblfileshare.Text = "Fileshare:"
        '
        'lblfilesync
        '
        Me.lblfilesync.AutoSize = True
        Me.lblfilesync.Location = New System.Drawing.Point(12, 30)
        Me.lblfilesync.Name = "lblfilesync"
        Me.lblfilesync.Size = New System.Drawing.Size(115, 13)
        Me.lblfilesync.TabIndex = 6
        Me.lblfilesync.Text = "Fileshare Last Synced:"
        '
        'lblfileshareid
        '
        Me.lblfileshareid.AutoSize = True
        Me.lblfileshareid.Location = New System.Drawing.Point(640, 12)
        Me.lblfileshareid.Name = "lblfileshareid"
        Me.lblfileshareid.Size = New System.Drawing.Size(0, 13)
        Me.lblfileshareid.TabIndex = 7
        Me.lblfileshareid.Visible = False
        '
        'cmdGetAS
        '
        Me.cmdGetAS.Location = New System.Drawing.Point(587, 20)
        Me.cmdGetAS.Name = "cmdGetAS"
        Me.cmdGetAS.Size = New System.Drawing.Size(107, 23)
        Me.cmdGetAS.TabIndex = 33
        Me.cmdGetAS.Text = "Sync File Share"
        Me.cmdGetAS.UseVisualStyleBackColor = True
        '
        'dlgapps
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(706, 352)
        Me.Controls.Add(Me.cmdGetAS)
        Me.Controls.Add(Me.lblfileshareid)
        Me.Controls.Add(Me.lblfilesync)
        Me.Controls.Add(Me.lblfileshare)
        Me.Controls.Add(Me.lstApps)
        Me.Controls.Add(Me.OK_Button)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgapps"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Details for"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lstApps As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblfileshare As System.Windows.Forms.Label
    Friend WithEvents lblfilesync As System.Windows.Forms.Label
    Friend WithEvents lblfileshareid As System.Windows.Forms.Label
    Friend WithEvents cmdGetAS As System.Windows.Forms.Button
End Class
