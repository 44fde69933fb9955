' A dialog that deletes audit history older than a chosen date. On load the date picker is set to
' today. Purge asks for confirmation, then runs two deletes through objDB, one on auditevent and
' one on permanentdeltrail, reports the cutoff and closes. Any exception is written to the log,
' and shown as well when Show_Error is set, so the form stays open.
Imports DevExpress.XtraEditors

Namespace DranoLia
Public Class frmPurgeAudit

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPurge.Click
        Try
            ' Button2 (No) is the default, so pressing Enter does not purge.
            If XtraMessageBox.Show(Message("A34"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

            ' The picked date is formatted as MM-dd-yyyy with no time, and the comparison is
            ' strict. Rows dated on the chosen day are kept, so the default of today removes every
            ' row from before today.
            objDB.cmdExecuteNonQuery("delete from auditevent where auditevent.eventtime < '" & Microsoft.VisualBasic.Format(dtpPurgeDate.DateTime, "MM-dd-yyyy") & "'", Nothing, Nothing)
            ' This delete runs on its own after the first one. If it throws, the auditevent rows
            ' are already gone and the success message is not shown.
            objDB.cmdExecuteNonQuery("delete from permanentdeltrail where eventtime < '" & Microsoft.VisualBasic.Format(dtpPurgeDate.DateTime, "MM-dd-yyyy") & "'", Nothing, Nothing)
            XtraMessageBox.Show("Audit log events older than " & dtpPurgeDate.DateTime & " purged successfully.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmPurgeAudit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Now.Date drops the time, so the default cutoff is midnight at the start of today.
            dtpPurgeDate.DateTime = Now.Date
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
