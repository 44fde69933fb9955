' Dialog that shows the stored "PrintOptions" flag as a checkbox, saves the checkbox back on OK,
' and closes with OK or Cancel; failures are logged and shown only when show_error is True.
Imports GalbeRio

Namespace ZenvaVan
Public Class frmpdfPrinter
    Private printer As String
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            ' Saving comes before DialogResult is set, so if editXml throws, the dialog stays
            ' open.
            editXml("PrintOptions", chkPrint.Checked.ToString, False)
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            ' Cancel closes without writing the checkbox back.
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try

    End Sub

    Private Sub frmPrinter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' The value was saved by Boolean.ToString, so CBool reads it back; an unconvertible
            ' value throws and skips the next line.
            chkPrint.Checked = CBool(getXml("PrintOptions"))
            ' The radio group always starts on its first option, since it is not saved.
            rgpPrint.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub
End Class
End Namespace
