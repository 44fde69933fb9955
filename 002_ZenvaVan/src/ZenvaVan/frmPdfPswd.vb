Imports GalbeRio

Namespace ZenvaVan
Public Class frmPdfPswd

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' Setting DialogResult closes the modal dialog, and Enter reaches here too because btnok
        ' is the AcceptButton.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        ' Returns Cancel to the caller of ShowDialog, so it can tell that the entry was declined
        ' rather than confirmed with OK.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmPdfPswd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' The entry box is emptied each time the Load handler runs, so the form never opens
            ' with leftover text.
            Textbox1.Text = ""
        Catch ex As Exception
            ' A setup failure is logged and shown to the user only when show_error is true, and it
            ' does not stop the dialog from opening.
            WriteLogServer(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub
End Class
End Namespace
