' Sets the form's DialogResult from the OK and Cancel buttons; when the form is shown with
' ShowDialog, this closes it and returns the chosen result to the caller.
Namespace DranoLia
Public Class frmPdfCustomStamp

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' Any exception is logged, and is also shown in a message box only when Show_Error is
            ' true.
            WriteLog(ex.ToString)
            If Show_Error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' The caller can use Cancel to tell a dismissed dialog from a confirmed one.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
