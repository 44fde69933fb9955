' Collects a from/to page range in a dialog and checks it before closing with OK. The range is
' checked against the page count reported by the editor control on frmobjpdfeditor. On success the
' range span is stored in the public icount field, and DialogResult tells the caller which button
' closed the form. The radio group turns the two spinners on or off. Every handler catches its own
' exceptions, logs them, and shows them only when Show_Error is set.
Namespace DranoLia
Public Class frmPdfDelete
    ''' <summary>
    ''' Set only by the OK handler, and only once the page-count and sign checks have passed: it
    ''' holds To minus From.
    ''' </summary>
    Public icount As Integer
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Dim iPageCount As Integer
            ' The page count is read at the moment OK is pressed, and the range checks run even
            ' when the radio group has the spinners disabled.
            iPageCount = frmobjpdfeditor.AxVSPDFEdit1.pageCount
            If CInt(spnFrom.EditValue) > iPageCount Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A195"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                spnFrom.Focus()
                Exit Sub
            End If
            If CInt(spnTo.EditValue) > iPageCount Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A195"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                spnTo.Focus()
                Exit Sub
            End If

            ' Reached only when both values fit within the page count; the EditValueChanging
            ' handlers already cancel typed values below 1.
            If spnFrom.EditValue < 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A200"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            If spnTo.EditValue < 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A200"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' For example, From 3 and To 5 give icount 2, while From 5 and To 3 give -2, which is
            ' rejected below.
            icount = CInt(spnTo.EditValue.ToString()) - CInt(spnFrom.EditValue.ToString())
            If icount < 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A200"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ' Setting DialogResult before Close lets the code that opened the dialog tell OK apart
            ' from Cancel.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub rdgrpDelete_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdgrpDelete.SelectedIndexChanged
        Try
            ' Option 0 disables both spinners, but it does not change their values or skip the OK
            ' checks.
            If rdgrpDelete.SelectedIndex = 0 Then
                spnFrom.Enabled = False
                spnTo.Enabled = False
            Else
                spnFrom.Enabled = True
                spnTo.Enabled = True
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub spnTo_EditValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles spnTo.EditValueChanging
        Try
            ' Cancelling the change keeps the spinner's previous value, so the range can never
            ' start below page 1.
            If e.NewValue < 1 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A200"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                e.Cancel = True
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub spnFrom_EditValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles spnFrom.EditValueChanging
        Try
            ' Same lower bound of 1 as the To spinner, with the same message key A200.
            If e.NewValue < 1 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A200"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                e.Cancel = True
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
