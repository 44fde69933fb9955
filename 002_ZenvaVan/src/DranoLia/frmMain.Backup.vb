Namespace DranoLia
' The main menu File > Backup/Restore items: they open the backup and
' restore wizard as frmOptions' Backup and Restore buttons do.
Partial Public Class frmMain

    Private Sub mnuBackup_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuBackup.ItemClick, mnuRestore.ItemClick
        Try
            blnBackupRestoreRunning = True
            ' True opens the wizard on backup, False on restore.
            Dim objBackupRestore As New frmBackupRestore(e.Item Is mnuBackup)
            objBackupRestore.ShowDialog(Me)
            objBackupRestore.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            blnBackupRestoreRunning = False
        End Try
    End Sub

End Class
End Namespace
