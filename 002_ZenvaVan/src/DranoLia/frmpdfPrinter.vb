Namespace DranoLia
Public Class frmpdfPrinter
    Private printer As String

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            ' Stores the checkbox state under PrintOptions as the text True or False, which the
            ' load handler reads back into the same checkbox.
            editXml("PrintOptions", chkPrint.Checked.ToString, False)
            ' Set only after the save succeeds, so a failed save logs the error and leaves the
            ' dialog open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmPrinter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Restores the checkbox from the value saved on OK; a value that doesn't convert to
            ' Boolean ends up in the catch.
            chkPrint.Checked = getXml("PrintOptions")
            rgpPrint.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
