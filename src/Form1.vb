' Declares the main form's designer-built controls and a set of public fields that hold
' connection, session, credential and lookup state for the rest of the program. It also disposes
' the form's component container. The controls are declared WithEvents so that event handlers
' elsewhere in the class can attach to them through Handles clauses. The fields are Public, so any
' code holding the form can read or change this shared state, and nothing here enforces an order
' of assignment.
Imports System.Net


Imports System.Web.Script.Serialization
Imports System.ComponentModel.Design

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves any Handles-bound
    ''' handlers onto that control. Friend scope lets other code in the same assembly reach the
    ''' controls directly.
    ''' </summary>
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdRefreshAssignments As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents imgconnected As System.Windows.Forms.PictureBox
    Friend WithEvents imgdisconnected As System.Windows.Forms.PictureBox
    Friend WithEvents lblnoassignments As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewAssignmentDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblnoav3assign As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tabApplications As System.Windows.Forms.TabPage
    Friend WithEvents cmdGetApplications As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lstapps As System.Windows.Forms.ListView
    Friend WithEvents AppName As System.Windows.Forms.ColumnHeader
    Friend WithEvents Assign As System.Windows.Forms.ColumnHeader
    Friend WithEvents ver As System.Windows.Forms.ColumnHeader
    Friend WithEvents stack As System.Windows.Forms.ColumnHeader
    Friend WithEvents colos As System.Windows.Forms.ColumnHeader
    Friend WithEvents status As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ChkdeleteVMDK As System.Windows.Forms.CheckBox
    Friend WithEvents lblnoapps As System.Windows.Forms.Label
    Friend WithEvents lblappsnoav3 As System.Windows.Forms.Label
    Friend WithEvents txtprimaryip As System.Windows.Forms.TextBox
    Friend WithEvents lblPrimaryIP As System.Windows.Forms.Label
    Friend WithEvents chkEnzo As System.Windows.Forms.CheckBox
    Friend WithEvents lbllogsnotenant As System.Windows.Forms.Label
    Friend WithEvents lblonlinenotenant As System.Windows.Forms.Label
    Friend WithEvents lblwvnotenant As System.Windows.Forms.Label
    Friend WithEvents lblattachnotenant As System.Windows.Forms.Label
    Friend WithEvents imginitialcert As System.Windows.Forms.PictureBox
    Friend WithEvents imginitialcertTA As System.Windows.Forms.PictureBox
    Friend WithEvents imgbadcert As System.Windows.Forms.PictureBox
    Friend WithEvents imggoodcert As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imgBadCertTA As System.Windows.Forms.PictureBox
    Friend WithEvents imggoodcertTA As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Fields with no initializer, such as theuri, ssession and the credential strings, stay
    ''' Nothing until some code assigns them, so readers must allow for Nothing.
    ''' </summary>
    Public theuri As Uri
    Public ssession As String
    ''' <summary>
    ''' One CookieContainer is created per form instance, so any requests that are given this
    ''' container share and keep its cookies for the form's lifetime.
    ''' </summary>
    Public cookies As New System.Net.CookieContainer
    Public savmanager As String
    Public susername As String
    Public sdomain As String
    Public spassword As String

    Public sav3session As String
    ''' <summary>
    ''' Declared as Object, so any value fits, and operations on it are resolved at run time instead
    ''' of being checked at compile time.
    ''' </summary>
    Public smajorversion As Object

    Public nitem As ListViewItem
    ''' <summary>
    ''' These Hashtable and ArrayList collections are created with the form and never cleared here,
    ''' so their entries persist until other code removes them. Their keys and values are Object, so
    ''' readers must cast what they retrieve.
    ''' </summary>
    Public htapps As New Hashtable
    Public aassignments As New ArrayList
    Public htapplications As New Hashtable
    ''' <summary>
    ''' These strings start as "" rather than Nothing, so they can be concatenated or compared
    ''' without a null check.
    ''' </summary>
    Public sdeletedas As String = ""
    Public sversion As String = ""
    Public htappstackname As New Hashtable
    Public htoslist As New Hashtable
    Public htservices As New Hashtable
    Public sfileshare As String = ""

    ''' <summary>
    ''' The Boolean flags start False and change only when other code sets them.
    ''' </summary>
    Public benzo As Boolean = False
    Public senzoprimaryip As String = ""
    Public shydraloc As String = ""
    Public soauth As String = ""
    Public sredemptiontoken As String = ""
    Public swemsession As String = ""
    Public sbasicguid As String = ""
    Public bnotenant As Boolean = False
    Public sdttenantid As String = ""
    Public sxmpcsrf As String = ""
    Public bav210 As Boolean = False
    Public atrustedcerts As New ArrayList
    Public alistassignments As New ArrayList
    Public bbadcert As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so that the controls exist before any later setup touches
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures MyBase.Dispose still runs if disposing the components throws.
        Try
            ' disposing is False when this is called from finalization, so the component container
            ' is released only on an explicit Dispose. The Nothing check covers a form that never
            ' created its container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
