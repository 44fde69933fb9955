' Shown after a repository optimization finishes, this form offers a backup; choosing yes opens
' frmBackupRestore modally while the shared blnBackupRestoreRunning flag is raised, and errors in
' either handler are logged and optionally displayed.
Imports System.Windows.Forms

Namespace DranoLia
Public Class frmStartBackupForm

    Private Sub frmStartBackupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Text = strDVTitle
            Me.lblBackup.Text = "Repository optimization was completed successfully." + vbNewLine + vbNewLine + _
                                "Would you also like to backup your repository at this time? Having a backup of your repository is invaluable in case of data loss due to any reason in the future."

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Try
            ' The flag stays set for the whole modal dialog, and the Finally block clears it even
            ' when showing the dialog throws.
            blnBackupRestoreRunning = True
            Dim objfrmBackupRestoreDialog As New frmBackupRestore(True)
            objfrmBackupRestoreDialog.ShowDialog(Me)
            objfrmBackupRestoreDialog.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            blnBackupRestoreRunning = False
        End Try
    End Sub
End Class
End Namespace
