' Dialog that deletes audit rows older than a chosen date, after a Yes/No confirmation. Loading
' sets the date picker to today, Purge runs two deletes and reports the date used, and Cancel just
' closes the form. Each handler logs any exception with WriteLog and shows it only when show_error
' is True.
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Public Class frmPurgeAudit

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try

            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPurge.Click
        Try
            ' Button2 (No) is the default, so pressing Enter declines, and answering No returns
            ' before anything is deleted.
            If XtraMessageBox.Show(MainModule.Message("A34"), CStr(strDVTitleClient), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' The cutoff is formatted as month-day-year text with no time of day, and rows are
            ' removed only when strictly earlier.
            objDB.cmdExecuteNonQuery("delete from auditevent where auditevent.eventtime < '" & Format(dtpPurgeDate.DateTime, "MM-dd-yyyy") & "'", Nothing, Nothing, Nothing, Nothing)

            ' This is a separate call, so if it throws, the rows already deleted from auditevent
            ' stay deleted.
            objDB.cmdExecuteNonQuery("delete from permanentdeltrail where eventtime < '" & Format(dtpPurgeDate.DateTime, "MM-dd-yyyy") & "'", Nothing, Nothing, Nothing, Nothing)

            XtraMessageBox.Show(MainModule.Message("A316") & " " & dtpPurgeDate.DateTime & " " & MainModule.Message("A317"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmPurgeAudit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            ' Now.Date drops the time, so the default cutoff is the start of today.
            dtpPurgeDate.DateTime = Now.Date

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
