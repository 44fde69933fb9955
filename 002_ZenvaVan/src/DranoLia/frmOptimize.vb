' Reminder dialog that lets the user optimize the document repository now, postpone it, or skip
' it, and reports the choice through DialogResult. Start runs clsOptimize and, when that succeeds,
' looks up two scheduled backup tasks by name, opening the backup starter form only when neither
' exists. Remind returns Cancel, while Start and Skip both return OK.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Namespace DranoLia
Public Class frmOptimize

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Try

            ' Buttons are disabled so no second click can act while optimization runs, and
            ' DoEvents lets the disabled state repaint before the blocking call.
            btnStart.Enabled = False
            btnRemind.Enabled = False
            btnSkip.Enabled = False


            Application.DoEvents()

            Try


                Dim objOptimize As New clsOptimize(True)

                ' A False result skips the backup lookup and only shows the OP3 error.
                If objOptimize.Optimize(False) Then
                    'Try to start a backup 
                    Dim tsScheduler As New TaskScheduler.ScheduledTasks
                    Dim tTask As TaskScheduler.Task
                    tTask = tsScheduler.OpenTask("ZenvaVan Full Backup")
                    ' When the full backup task exists nothing is shown and the task is simply
                    ' closed below; otherwise the incremental task is tried.
                    If tTask Is Nothing Then
                        tTask = tsScheduler.OpenTask("ZenvaVan Incremental Backup")
                        If tTask Is Nothing Then
                            'Need to start a backup
                            Dim objBackup As New frmStartBackupForm
                            objBackup.ShowDialog()
                            objBackup.Dispose()

                        Else
                            XtraMessageBox.Show(Message("OP2"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                        End If
                    End If
                    ' tTask holds whichever task opened, or Nothing when neither did and the
                    ' backup form was shown.
                    If Not tTask Is Nothing Then tTask.Close()
                    tsScheduler.Dispose()

                Else
                    XtraMessageBox.Show(Message("OP3"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                End If

            Catch ex As Exception
                WriteLog(ex.ToString)
                If Show_Error Then MsgBox(ex.ToString)
            Finally
            End Try
            ' Reached even after a failure, because the inner Catch swallows errors, so Start
            ' always ends with OK unless something earlier throws.
            Me.DialogResult = Windows.Forms.DialogResult.OK


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            btnStart.Enabled = True
            btnRemind.Enabled = True
            btnSkip.Enabled = True

        End Try
    End Sub

    Private Sub btnSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnRemind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemind.Click
        ' Cancel is what separates postponing from Skip, which also returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmOptimize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LoadApplicationIcon(Me)

            Me.Text = "Optimization Reminder"
            lblOptimization.Text = "Optimizing the document repository helps keep the application running smoothly and frees up unused space." & vbCrLf & vbCrLf & "You may postpone the optimization until the next application startup by clicking on the Remind Me On Next Startup button.  To skip the optimization entirely until its next scheduled occurance click on the Skip button."

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

   
End Class
End Namespace
