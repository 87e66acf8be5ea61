' Dialog that returns OK when closed, and can post an import request for the file share shown in
' lblfileshareid to the manager address typed on Form1.
Imports System.Windows.Forms

Public Class dlgassignments
    Public nitem As New ListViewItem
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close lets a ShowDialog caller see OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs)

    End Sub

    Private Sub dlgassignments_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub cmdGetAS_Click(sender As Object, e As EventArgs)
        ' The address is built by plain concatenation, with no trimming or escaping; if the result
        ' is not an absolute URI, the Uri constructor throws UriFormatException.
        Dim aUri As New Uri(Form1.txtAVManager.Text + "/xmp/file_share/file_shares/" + lblfileshareid.Text + "/import")
        ' Form1.getdata receives the URI, the JSON content type, POST and the file_share_sync
        ' label.
        Form1.getdata(aUri, "application/json", "POST", "file_share_sync")


    End Sub
End Class
