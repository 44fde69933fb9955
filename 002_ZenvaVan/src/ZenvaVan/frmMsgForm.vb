' Client-side notice dialog: on load it sets the icon, the client title and a message text looked
' up by key, the link control opens a fixed web page with the system's default handler, and OK
' closes the dialog with DialogResult OK.
Imports GalbeRio

Namespace ZenvaVan
Public Class frmMsgForm
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmMsgForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient
            Me.lblConnMsg.Text = MainModule.Message("A285")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub hleConnection_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hleConnection.OpenLink
        Try
            ' If the page cannot be opened, the error is only written to the log and the dialog
            ' stays open.
            System.Diagnostics.Process.Start("http://www.vendor.example/redir/dvp/connection.TS.redir.htm")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
