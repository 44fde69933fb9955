Namespace DranoLia
Partial Public Class frmMain

    ' Main menu Archive: the same two choices as Options > Archive (frmOptions.cmdArchive_Click):
    ' to CD/DVD media through frmArchiveToCD, to other locations through ExporEntireRepository.
    Private Sub miArchiveCDDVD_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miArchiveCDDVD.ItemClick
        Try
            ' The whole CD/DVD archive runs inside this modal dialog, and the form is disposed
            ' once it closes.
            Dim objFrmArchiveToCD As New frmArchiveToCD()
            objFrmArchiveToCD.ShowDialog()
            objFrmArchiveToCD.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub miArciveHarddrive_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miArciveHarddrive.ItemClick
        Try
            ' A frmOptions instance is created only to call its ExporEntireRepository export and
            ' is not shown here; it is disposed right after the call returns.
            Dim objFrmOptions As New frmOptions()
            objFrmOptions.ExporEntireRepository()
            objFrmOptions.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
