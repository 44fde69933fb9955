Imports System.Data.SqlClient

Namespace ZenvaVan
Public Class clsTaskManipulation
    Dim dtTask As DataTable
    Dim strTaskType, strTaskId, strDocumentsId As String
    Dim struserORownerName As String
    Dim fromTaskReminder As Boolean = False
    Public Sub New(Optional ByVal TaskType As String = Nothing, Optional ByVal DocumentsId As String = Nothing)
        Try
            If objMain.trvTask.Visible Then
                For Each cntr As Control In objMain.tcmain.SelectedTabPage.Controls
                    If TypeOf cntr Is DevExpress.XtraGrid.GridControl Then
                        dtTask = CType(CType(cntr, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                    End If
                Next
                strTaskId = objMain.gvActiveView.GetFocusedRowCellValue("TASKID")
                If objMain.trvTask.Nodes(0).Selected Then
                    strTaskType = "Task In"
                ElseIf objMain.trvTask.Nodes(1).Selected Then
                    strTaskType = "Task Out"
                Else
                    strTaskType = "Personal"
                End If
                struserORownerName = objMain.gvActiveView.GetFocusedRowCellValue("USERNAME")
            ElseIf TaskType = Nothing Then
                strTaskId = objMain.gvTasks.GetFocusedRowCellValue("TASKID")
                Dim strTempOwnerId = CStr(objMain.gvTasks.GetFocusedRowCellValue("OWNERID")).Trim()
                If strTempOwnerId = strUserId Then
                    If objMain.gvTasks.GetFocusedRowCellValue("TASKID").StartsWith("TR") Then
                        strTaskType = "Task Out"
                        struserORownerName = objMain.gvTasks.GetFocusedRowCellValue("USERNAME")
                    Else
                        strTaskType = "Personal"
                    End If
                Else
                    strTaskType = "Task In"
                    struserORownerName = objMain.gvTasks.GetFocusedRowCellValue("USERNAME")
                End If

            Else
                strTaskType = TaskType
            End If
            strDocumentsId = DocumentsId
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Sub
    Public Sub New(ByVal blnTaskReminder As Boolean, ByVal TaskID As String, Optional ByVal strMemberName As String = Nothing)
        Try
            strTaskId = TaskID

            If (strTaskId.Substring(0, 2) = "TR") Or (strTaskId.Substring(0, 2) = "RS") Then
                strTaskType = "Task Out"
            Else
                strTaskType = "Personal"
            End If
            If blnTaskReminder Then
                fromTaskReminder = True
            End If
            struserORownerName = strMemberName
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Sub

    Public Sub AddTask()
        Try
            OpenTask(True)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Public Sub EditTask(ByVal status As Char)
        Try
            OpenTask(False, status)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Public Sub DeleteTask(ByVal Recurrence As Boolean)
        Try
            Dim parameters As New ArrayList
            Dim values As New ArrayList
            parameters.Add("tasktype")
            parameters.Add("taskid")
            parameters.Add("Recurrence")
            values.Add(strTaskType)
            values.Add(strTaskId)
            If Recurrence Then
                values.Add("T")
            Else
                values.Add("F")
            End If
            objDB.storeProcedureNonQuery("DELETETASK", parameters, values)
            If strTaskType = "Task Out" Then
                If objMain.trvTask.Visible Then
                    If Not objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") Is DBNull.Value Then
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") = "Y" Then
                            GetTaskIndicators()
                            CheckNotifyIcon()
                            objMain.trvTask.Refresh()
                        End If
                    End If
                Else
                    If Not objMain.gvTasks.GetFocusedRowCellValue("OWNERNOTEFLAG") Is DBNull.Value Then
                        If objMain.gvTasks.GetFocusedRowCellValue("OWNERNOTEFLAG") = "Y" Then
                            GetTaskIndicators()
                            CheckNotifyIcon()
                        End If
                    End If
                End If
            End If
            RefreshDataSource()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Sub

    Public Sub SetPriority(ByVal priority As Char)
        Try
            Dim parameters As New ArrayList
            Dim values As New ArrayList
            parameters.Add("tasktype")
            parameters.Add("taskid")
            parameters.Add("priority")
            values.Add(strTaskType)
            values.Add(strTaskId)
            values.Add(priority)
            objDB.storeProcedureNonQuery("SETPRIORITY", parameters, values)
            If strTaskType.ToLower() <> "personal" Then
                SendTaskEmailAlert(strTaskId, strUserId, objDB.cmdExecuteScalar("Select tasktitle from taskrouting where taskid='" & Replace(strTaskId, "'", "''") & "'", False).ToString(), TaskType.ChangePriority, IIf(priority = "H", "High", "Normal"))
            End If
            RefreshDataSource()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Sub
    Public Sub setstatus(ByVal status As Char)
        Try
            Dim parameters As New ArrayList
            Dim values As New ArrayList
            parameters.Add("tasktype")
            parameters.Add("taskid")
            parameters.Add("status")
            values.Add(strTaskType)
            values.Add(strTaskId)
            values.Add(status)
            objDB.storeProcedureNonQuery("SETSTATUS", parameters, values)
            If strTaskType.ToLower() <> "personal" Then
                Dim strStatus As String
                Select Case status
                    Case "C"
                        strStatus = "Current"
                    Case "D"
                        strStatus = "Done"
                    Case "F"
                        strStatus = "Filed"
                End Select
                SendTaskEmailAlert(strTaskId, strUserId, objDB.cmdExecuteScalar("Select tasktitle from taskrouting where taskid='" & Replace(strTaskId, "'", "''") & "'", False).ToString(), TaskType.ChangeStatus, strStatus)
            End If
            If strTaskType = "Task In" And status = "D" Then
                If objMain.trvTask.Visible Then
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "NEWTASKFLAG") = "Y" Then
                        GetTaskIndicators()
                        CheckNotifyIcon()
                    End If
                Else
                    If objMain.gvTasks.GetFocusedRowCellValue("NEWTASKFLAG") = "Y" Then
                        GetTaskIndicators()
                        CheckNotifyIcon()
                    End If
                End If
            End If

            If strTaskType = "Task Out" And status = "D" Then
                If objMain.trvTask.Visible Then
                    If Not objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") Is DBNull.Value Then
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") = "Y" Then
                            GetTaskIndicators()
                            CheckNotifyIcon()
                        End If
                    End If
                Else
                    If Not objMain.gvTasks.GetFocusedRowCellValue("OWNERNOTEFLAG") Is DBNull.Value Then
                        If objMain.gvTasks.GetFocusedRowCellValue("OWNERNOTEFLAG") = "Y" Then
                            GetTaskIndicators()
                            CheckNotifyIcon()
                        End If
                    End If
                End If
            End If
            RefreshDataSource()
            objMain.trvTask.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Sub

    Public Sub OpenTask(ByVal NewTask As Boolean, Optional ByVal status As Char = "C")
        Try
            Dim newTaskForm As frmNewTask
            If fromTaskReminder Then
                Select Case strTaskType
                    Case "Task In"
                        newTaskForm = New frmNewTask(strTaskType, NewTask, strTaskId, struserORownerName, status, True)
                    Case "Task Out"
                        If strDocumentsId = Nothing Then
                            newTaskForm = New frmNewTask(strTaskType, NewTask, strTaskId, struserORownerName, status, True)
                        Else
                            newTaskForm = New frmNewTask(strTaskType, strDocumentsId)
                        End If
                    Case "Personal"
                        If strDocumentsId = Nothing Then
                            newTaskForm = New frmNewTask(strTaskType, NewTask, strTaskId, strUserName, status, True)
                        Else
                            newTaskForm = New frmNewTask(strTaskType, strDocumentsId)
                        End If
                End Select
            Else
                Select Case strTaskType
                    Case "Task In"
                        newTaskForm = New frmNewTask(strTaskType, NewTask, strTaskId, struserORownerName, status, False)
                    Case "Task Out"
                        If strDocumentsId = Nothing Then
                            newTaskForm = New frmNewTask(strTaskType, NewTask, strTaskId, struserORownerName, status, False)
                        Else
                            newTaskForm = New frmNewTask(strTaskType, strDocumentsId)
                        End If
                    Case "Personal"
                        If strDocumentsId = Nothing Then
                            newTaskForm = New frmNewTask(strTaskType, NewTask, strTaskId, strUserName, status, False)
                        Else
                            newTaskForm = New frmNewTask(strTaskType, strDocumentsId)
                        End If
                End Select
            End If

            If fromTaskReminder Then
                newTaskForm.TopMost = True
                newTaskForm.ShowDialog()
            Else
                If newTaskForm.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then

                    RefreshDataSource()
                    objMain.tmrCheckForNewTasks_Tick(Me, New System.EventArgs())
                    objMain.trvTask.Refresh()
                End If

            End If
            newTaskForm.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Sub
    Public Sub RefreshDataSource()
        Try
            If objMain.trvTask.Visible Then
                Dim parameters As New ArrayList
                Dim values As New ArrayList
                Select Case strTaskType
                    Case "Task In"
                        dtTask.Rows.Clear()
                        parameters.Add("userid")
                        values.Add(strUserId)
                        objDB.storeProcedureDataTable("FILL_IN_TASKS", dtTask, parameters, values, Nothing)
                    Case "Task Out"
                        dtTask.Rows.Clear()
                        parameters.Add("userid")
                        values.Add(strUserId)
                        objDB.storeProcedureDataTable("FILL_OUT_TASKS", dtTask, parameters, values, Nothing)
                        GetPersonalTasks()
                    Case "Personal"
                        dtTask.Rows.Clear()
                        parameters.Add("userid")
                        values.Add(strUserId)
                        objDB.storeProcedureDataTable("FILL_PERSONAL_TASKS", dtTask, parameters, values, Nothing)
                        GetPersonalTasks()
                End Select
                If objMain.gvActiveView.RowCount = 0 Then
                    objMain.BarStaticLeftPane.Caption = "0 Task"
                Else
                    objMain.BarStaticLeftPane.Caption = objMain.gvActiveView.RowCount & " Task(s)"
                End If
            Else
                ShowTasks()
                If strTaskType = "Personal" Or strTaskType = "Task Out" Then
                    GetPersonalTasks()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

End Class
End Namespace
