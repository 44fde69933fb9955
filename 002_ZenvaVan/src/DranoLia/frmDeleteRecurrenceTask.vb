' Asks whether to delete one occurrence of a recurring task or the whole series. It passes the
' choice to clsTaskManipulation.DeleteTask as False or True, then closes the form.
Namespace DranoLia
Public Class frmDeleteRecurrenceTask


    ''' <summary>
    ''' DeleteTask receives only the flag, so this form does not choose which task is removed.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            ' Index 0 deletes this occurrence only (DELETETASK recurrence "F"). Any other index,
            ' including no selection, deletes the entire task.
            If rbtnDeleteOptions.SelectedIndex = 0 Then
                Dim objTask As New clsTaskManipulation()

                objTask.DeleteTask(False)
                objTask = Nothing
            Else
                Dim objTask As New clsTaskManipulation()

                objTask.DeleteTask(True)
                objTask = Nothing
            End If
            ' This is reached only if DeleteTask did not throw; on an error the form stays open
            ' after logging.
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub frmDeleteRecurrenceTask_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Trim keeps any stray spaces in the shared title out of the caption.
            Me.Text = strDVTitle.Trim & " - Delete Task"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
