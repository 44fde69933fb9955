Imports GalbeRio.ModMain
Namespace ZenvaVan
Public Class frmDeleteRecurrenceTask
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim objtask As clsTaskManipulation

        Try
            ' Index 0 or no selection deletes this occurrence only; any other index deletes the entire task with
            ' its future occurrences.
            If rbtnDeleteOptions.SelectedIndex <= 0 Then
                'Only this occurrence of the task
                objtask = New clsTaskManipulation(Nothing, Nothing)
                ' Both branches build the object alike, so the Boolean alone picks the scope.
                objtask.DeleteTask(True)
            Else
                'All the occurrences of the task
                objtask = New clsTaskManipulation(Nothing, Nothing)
                objtask.DeleteTask(False)
            End If
            objtask = Nothing
            ' Closes only after DeleteTask returns; if it throws, the error is logged and the
            ' dialog stays open.
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub frmDeleteRecurrenceTask_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = GalbeRio.ModMain.strDVTitleClient & " - " & "Delete Task"

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
