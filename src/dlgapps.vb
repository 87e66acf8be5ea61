' A dialog that closes with OK or Cancel and can ask a server to import one file share. The server
' base address comes from Form1's txtAVManager box and the share id from lblfileshareid. Both go
' into a URI that is handed to Form1.getdata.
Imports System.Windows.Forms
Imports System.Web
Imports System
Imports System.Data
Imports System.Web.Script.Serialization

Public Class dlgapps
    Public nitem As New ListViewItem

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dlgapps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub cmdGetAS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGetAS.Click

        Dim aUri As Uri
        ' Plain string joining, so base B and id 7 give B/xmp/file_share/file_shares/7/import. A
        ' base ending in a slash yields a double slash, and an empty or relative base makes New
        ' Uri throw UriFormatException.
        aUri = New Uri(Form1.txtAVManager.Text + "/xmp/file_share/file_shares/" + lblfileshareid.Text + "/import")

        ' The content type, the POST method and the label are passed through unchanged. The empty
        ' lstApps handlers mean list selection has no effect on this request.
        Form1.getdata(aUri, "application/json", "POST", "file_share_sync")

    End Sub

    Private Sub lstApps_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstApps.Click

    End Sub

    Private Sub lstApps_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstApps.SelectedIndexChanged

    End Sub

End Class
