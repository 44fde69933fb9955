' Carries out the add, open, delete, priority and status actions on one task picked in the main
' window, then brings the views back in line with the database. A constructor fixes the task's
' type ("Personal", "Task In" or "Task Out"), its TASKID and the user value. These come from the
' focused grid row, read from the tree view's active grid or from the list grid, or are passed in
' for notes and reminders. Each action sends those fields to a stored procedure through objDB and
' lowers the shared new-task and note counters from flags on the focused row. It then calls
' RefreshDataSource so the grid and the status caption match the stored data.
Namespace DranoLia
Public Class clsTaskManipulation
    ''' <summary>
    ''' The DataTable behind the grid on the selected tab; it is only set when the tree view is
    ''' visible, and RefreshDataSource clears and refills it in place for personal tasks.
    ''' </summary>
    Dim dtTask As DataTable
    Dim strTaskType As String
    Dim strTaskId As String
    Dim struserORownerName As String
    Dim strDocumentsId As String
    ''' <summary>
    ''' Set only by the reminder constructor; it makes OpenTask show the form on top and skip the
    ''' refresh afterwards.
    ''' </summary>
    Dim fromTaskReminder As Boolean = False

    Sub New(Optional ByVal TaskType As String = Nothing, Optional ByVal DocumentsId As String = Nothing)
        Try
            ' In the tree view the type is set only when the first node is selected; otherwise
            ' strTaskType stays Nothing.
            If objMain.trvTask.Visible Then
                ' From tree opens
                For Each ctl As Control In objMain.tcMain.SelectedTabPage.Controls
                    ' If the tab holds more than one grid, the last one found supplies dtTask.
                    If TypeOf ctl Is DevExpress.XtraGrid.GridControl Then dtTask = CType(CType(ctl, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                Next
                strTaskId = objMain.gvActiveView.GetFocusedRowCellValue("TASKID")
                If objMain.trvTask.Nodes(0).Selected Then
                    strTaskType = "Personal"
                End If
                struserORownerName = strUserId
            ElseIf TaskType = Nothing Then
                'From list view opens
                strTaskId = objMain.gvTasks.GetFocusedRowCellValue("TASKID")
                ' Example: OWNERID "U01 " trims to "U01"; if that equals strUserId, a TASKID such
                ' as "TR12" gives "Task Out" and any other gives "Personal" (user value left
                ' Nothing); a different owner gives "Task In".
                Dim strFocussedTaskId As String = CStr(objMain.gvTasks.GetFocusedRowCellValue("OWNERID")).Trim
                If strFocussedTaskId = strUserId Then
                    If CStr(objMain.gvTasks.GetFocusedRowCellValue("TASKID")).StartsWith("TR") Then
                        strTaskType = "Task Out"
                        struserORownerName = strUserId
                    Else
                        strTaskType = "Personal"
                    End If
                Else
                    strTaskType = "Task In"
                    struserORownerName = strUserId
                End If
            Else
                'From tasks notes
                strTaskType = TaskType
            End If
            ' When a documents id is kept, OpenTask builds the form from the type and this id
            ' instead of from the task id.
            strDocumentsId = DocumentsId
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Used for reminders: the task is always treated as "Personal", and the flag passed in only
    ''' decides whether the form later opens on top.
    ''' </summary>
    Sub New(ByVal blnTaskReminder As Boolean, ByVal TaskID As String)
        Try
            strTaskId = TaskID
            strTaskType = "Personal"
            If blnTaskReminder Then
                fromTaskReminder = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens an empty task form with status "C", the same default OpenTask uses.
    ''' </summary>
    Sub AddTask()
        Try
            OpenTask(True, "C")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the stored task, handing the given status through to the form.
    ''' </summary>
    Sub EditTask(ByVal status As Char)
        Try
            OpenTask(False, status)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Recurrence is sent as "T" or "F". The focused row is read after the delete but before
    ''' RefreshDataSource, because the refresh reloads the grid and the row holding the flag would
    ''' be gone.
    ''' </summary>
    Sub DeleteTask(ByVal Recurrence As Boolean)
        Try
            Dim alParam As New ArrayList
            Dim alParamValue As New ArrayList
            alParam.Add("tasktype")
            alParam.Add("taskid")
            alParam.Add("Recurrence")
            alParamValue.Add(strTaskType)
            alParamValue.Add(strTaskId)
            If Recurrence Then
                alParamValue.Add("T")
            Else
                alParamValue.Add("F")
            End If
            objDB.storeProcedureNonQuery("DELETETASK", alParam, alParamValue)
            If strTaskType = "Task Out" Then
                If objMain.trvTask.Visible Then
                    ' OWNERNOTEFLAG is checked against DBNull first, so only a real "Y" lowers the
                    ' unread owner-note count by one.
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") IsNot DBNull.Value Then
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") = "Y" Then
                            NewTaskOutNotes -= 1
                            objMain.trvTask.Refresh()
                        End If
                    End If
                Else
                    ' The list view reads the same flag from gvTasks instead of the tree's active
                    ' view.
                    If objMain.gvTasks.GetFocusedRowCellValue("OWNERNOTEFLAG") IsNot DBNull.Value Then
                        If objMain.gvTasks.GetFocusedRowCellValue("OWNERNOTEFLAG") = "Y" Then
                            NewTaskOutNotes -= 1
                        End If
                    End If
                End If
            End If
            RefreshDataSource()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sends the priority code with the task type and id, then reloads the view so the new priority
    ''' shows.
    ''' </summary>
    Sub SetPriority(ByVal priority As Char)
        Try
            Dim alParam As New ArrayList
            Dim alParamValue As New ArrayList
            alParam.Add("tasktype")
            alParam.Add("taskid")
            alParam.Add("priority")
            alParamValue.Add(strTaskType)
            alParamValue.Add(strTaskId)
            alParamValue.Add(priority)
            objDB.storeProcedureNonQuery("SETPRIORITY", alParam, alParamValue)
            RefreshDataSource()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Only status "D" touches the counters, and always from the focused row before the refresh
    ''' replaces it.
    ''' </summary>
    Sub setstatus(ByVal status As Char)
        Try
            Dim alParam As New ArrayList
            Dim alParamValue As New ArrayList
            alParam.Add("tasktype")
            alParam.Add("taskid")
            alParam.Add("status")
            alParamValue.Add(strTaskType)
            alParamValue.Add(strTaskId)
            alParamValue.Add(status)
            objDB.storeProcedureNonQuery("SETSTATUS", alParam, alParamValue)
            If strTaskType = "Task In" And status = "D" Then
                If objMain.trvTask.Visible Then
                    ' Example: a "Task In" row with NEWTASKFLAG "Y" and USERNOTEFLAG "Y" lowers
                    ' NewTasksIn and NewTaskInNotes by one each. With NEWTASKFLAG "N", neither
                    ' changes, even when a note flag is set.
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "NEWTASKFLAG") = "Y" Then
                        NewTasksIn -= 1
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "USERNOTEFLAG") IsNot DBNull.Value Then
                            If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "USERNOTEFLAG") = "Y" Then
                                NewTaskInNotes -= 1
                            End If
                        End If
                    End If
                Else
                    If objMain.gvTasks.GetFocusedRowCellValue("NEWTASKFLAG") = "Y" Then
                        NewTasksIn -= 1
                        If objMain.gvTasks.GetFocusedRowCellValue("USERNOTEFLAG") IsNot DBNull.Value Then
                            If objMain.gvTasks.GetFocusedRowCellValue("USERNOTEFLAG") = "Y" Then
                                NewTaskInNotes -= 1
                            End If
                        End If
                    End If

                End If
            End If
            ' For an outgoing task only the owner-note counter is lowered, and only when
            ' OWNERNOTEFLAG is "Y".
            If strTaskType = "Task Out" And status = "D" Then
                If objMain.trvTask.Visible Then
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") IsNot DBNull.Value Then
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") = "Y" Then
                            NewTaskOutNotes -= 1
                        End If
                    End If
                Else
                    If objMain.gvTasks.GetFocusedRowCellValue("OWNERNOTEFLAG") IsNot DBNull.Value Then
                        If objMain.gvTasks.GetFocusedRowCellValue("OWNERNOTEFLAG") = "Y" Then
                            NewTaskOutNotes -= 1
                        End If
                    End If
                End If
            End If
            RefreshDataSource()
            ' Redraws the tree after the counters have changed.
            objMain.trvTask.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Picks a frmTask constructor by type. "Task In" and "Task Out" pass the stored user value,
    ''' while "Personal" passes strUserName. The last argument is True only when opened from a
    ''' reminder.
    ''' </summary>
    Sub OpenTask(ByVal NewTask As Boolean, Optional ByVal status As Char = "C"c)
        Try
            Dim frm As frmTask
            Select Case strTaskType
                Case "Task In"
                    frm = New frmTask(strTaskType, NewTask, strTaskId, struserORownerName, status, False)
                Case "Task Out"
                    If strDocumentsId = Nothing Then
                        frm = New frmTask(strTaskType, NewTask, strTaskId, struserORownerName, status, False)
                    Else
                        frm = New frmTask(strTaskType, strDocumentsId)
                    End If

                Case "Personal"
                    If strDocumentsId = Nothing Then
                        If fromTaskReminder Then
                            frm = New frmTask(strTaskType, NewTask, strTaskId, strUserName, status, True)
                        Else
                            frm = New frmTask(strTaskType, NewTask, strTaskId, strUserName, status, False)
                        End If
                    Else
                        frm = New frmTask(strTaskType, strDocumentsId)
                    End If
            End Select
            ' A reminder form is kept on top and its result is ignored. Otherwise any result but
            ' Cancel reloads the data, runs the new-task timer handler directly to recount, and
            ' redraws the tree.
            If fromTaskReminder Then
                frm.TopMost = True
                frm.ShowDialog()
            ElseIf frm.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                RefreshDataSource()
                objMain.tmrCheckForNewTasks_Tick(Me, New EventArgs)
                objMain.trvTask.Refresh()
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
            frm.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reloads whichever view is visible. In the tree view only personal tasks are refetched into
    ''' the shared dtTask, but the caption is recounted for any type.
    ''' </summary>
    Sub RefreshDataSource()
        Try
            If objMain.trvTask.Visible Then
                'This section is for refreshing personal tasks from the treeview
                Dim alParam As ArrayList
                Dim alParamValue As ArrayList

                Select Case strTaskType
                    Case "Personal"
                        ' Clearing and refilling the same table keeps the grid bound to it, so no
                        ' rebinding is needed.
                        dtTask.Rows.Clear()
                        alParam = New ArrayList
                        alParamValue = New ArrayList
                        alParam.Add("userid")
                        alParamValue.Add(strUserId)
                        objDB.storeProcedureDataTable("FILL_PERSONAL_TASKS", dtTask, alParam, alParamValue)
                        refreshPersonalTasks()
                End Select

                ' Example: three rows give "3 Task(s)"; an empty view gives "0 Task".
                If objMain.gvActiveView.RowCount = 0 Then
                    objMain.BarStaticLeftPane.Caption = "0 Task"
                Else
                    objMain.BarStaticLeftPane.Caption = CStr(objMain.gvActiveView.RowCount) & " Task(s)"
                End If
            Else
                ' In the list view the whole list is rebuilt. Personal and outgoing tasks also
                ' refresh the personal task data.
                ShowTasks()
                If strTaskType = "Personal" Or strTaskType = "Task Out" Then
                    refreshPersonalTasks()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

End Class
End Namespace
