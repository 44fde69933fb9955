Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Validates the task form when Save is clicked, saves the task, then records events,
    ''' notifications and email alerts for what changed. Tasks other than "Task In" get full field
    ''' validation and are written through the "taskmanipulation" stored procedure, with parameter
    ''' names in one ArrayList and their values at the same positions in a second ArrayList. For
    ''' "Task In" tasks, only the forwarding fields are validated; the attachment list is saved
    ''' through "ADDTASKDOCUMENT", and the done status is toggled through clsTaskManipulation. Both
    ''' paths then log document, title, status and priority changes by comparing with the shadow
    ''' controls (txtTaskTitle1, dtpDueDate1, rbtnPriority1) and chStatus. They also handle
    ''' forwarding by rewriting the TaskRouting user and set DialogResult to OK. Any exception is
    ''' written with WriteLog and shown only when show_error is set.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' An exception at any step ends the save early, so DialogResult is never set to OK on that
        ' path, and earlier database writes are not undone here.
        Try
            ' Starts empty rather than Nothing and collects comma-separated user ids. When an
            ' existing task is forwarded, it is replaced by the forward user's id.
            Dim strMembers As String = ""
            Dim tpTaskTitle As String
            ' Priority defaults to N; only a selected option described as "High" switches it to H.
            Dim charPriority As Char = "N"
            ' "Task In" tasks skip field validation and the full record update; only attachments,
            ' status and forwarding are saved for them.
            If strTaskType <> "Task In" Then
                ' Validation is skipped only when the stored status is not C and the done box is
                ' checked, e.g. an already completed task saved again.
                If chStatus = "C" Or chkMarkDone.Checked = False Then
                    ' The title must be non-empty after trimming and at most 255 characters; the
                    ' trimmed text is what gets saved.
                    If txtTaskTitle.Text.Trim.Length = 0 Then
                        XtraMessageBox.Show(Message("A101"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtTaskTitle.Focus()
                        Exit Sub
                    ElseIf txtTaskTitle.Text.Trim.Length > 255 Then
                        XtraMessageBox.Show(Message("A11"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtTaskTitle.Focus()
                        Exit Sub
                    End If
                    ' Pending tasks may not have dates in the past, while tasks being marked done
                    ' are checked against their creation date instead.
                    If chkMarkDone.Checked = False Then
                        ' A past due date is rejected only for new tasks or when the due date was
                        ' edited, so an existing overdue task can still be saved unchanged. An
                        ' empty due date always passes.
                        If (blnNewTask = True Or blnDueDateChanged = True) AndAlso (dtpDueDate.EditValue < Today And dtpDueDate.EditValue <> Nothing) Then
                            XtraMessageBox.Show(Message("A28"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            dtpDueDate.Focus()
                            Exit Sub
                        End If
                        If cbxReminder.Checked = True Then
                            ' As with the due date, an unchanged reminder on an existing task is
                            ' not re-checked against the current date.
                            If blnNewTask = True Or blnReminderChanged = True Then
                                If (dtpReminderDate.EditValue < Today And dtpReminderDate.EditValue <> Nothing) Then
                                    XtraMessageBox.Show(Message("A29"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    dtpReminderDate.Focus()
                                    Exit Sub
                                ElseIf CDate(FormatDateTime(dtpReminderDate.EditValue, DateFormat.ShortDate)) = Today And Format(dtpReminderTime.EditValue, "HH:mm") < Format(Now, "HH:mm") Then
                                    XtraMessageBox.Show(Message("A29"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    dtpReminderTime.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else
                        Dim tpCreateDate As Date
                        ' The creation date comes from the task table for Personal tasks and from
                        ' taskrouting for all others.
                        If strTaskType = "Personal" Then
                            tpCreateDate = objDB.cmdExecuteScalar("select creationdate from task where taskid='" & strTaskId & "'", False)
                        Else
                            tpCreateDate = objDB.cmdExecuteScalar("select creationdate from taskrouting where taskid='" & strTaskId & "'", False)
                        End If

                        ' The creation date is cut to its day by the "dd-MMM-yyyy" round trip, so
                        ' a task created at 15:00 today may still be due today. An empty due date
                        ' passes.
                        If dtpDueDate.EditValue < CDate(Format(tpCreateDate, "dd-MMM-yyyy")) And dtpDueDate.EditValue <> Nothing Then
                            XtraMessageBox.Show(Message("A145"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        ElseIf cbxReminder.Checked = True Then
                            If dtpReminderDate.EditValue < tpCreateDate.Date AndAlso dtpReminderDate.EditValue <> Nothing Then
                                XtraMessageBox.Show(Message("A146"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End If
                    End If
                    ' When the member list is shown, at least one member is required.
                    If lbTaskMembers.Visible = True And lbTaskMembers.ItemCount = 0 Then
                        XtraMessageBox.Show(Message("A30"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmdAddMember.Focus()
                        Exit Sub
                    End If
                End If

                ' Forwarding requires a target user to be chosen.
                If chkForwardTo.Checked = True AndAlso cmbForwardUser.Text = "" Then
                    XtraMessageBox.Show(Message("A256"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbForwardUser.Focus()
                    Exit Sub
                End If
                ' More than 100 attached rows are rejected before any value is built or saved.
                If layoutIcon.RowCount > 100 Then
                    XtraMessageBox.Show(Message("A150"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Dim strDocs As String = ""
                Dim tpDueDate, tpReminderDate As Date
                Dim strReminderTime As String = Nothing
                Dim charRecurrence As Char
                Dim strFiles As String
                Dim filePath, tpOldForwardUser As String
                tpTaskTitle = txtTaskTitle.Text.Trim
                Dim i As Int16
                Dim item As Object
                tpDueDate = FormatDateTime(dtpDueDate.EditValue, DateFormat.ShortDate)
                If rbtnPriority.Properties.Items(rbtnPriority.SelectedIndex).Description = "High" Then
                    charPriority = "H"
                End If
                ' The reminder date and time are filled only when the reminder is checked;
                ' otherwise they keep their defaults and are sent as DBNull below.
                If cbxReminder.Checked = True Then
                    tpReminderDate = FormatDateTime(dtpReminderDate.EditValue, DateFormat.ShortDate)
                    strReminderTime = Format(dtpReminderTime.EditValue, "HH:mm")
                End If
                If cbxRepeatTask.Checked = True Then
                    ' The recurrence code is the first character of the selected option's
                    ' description.
                    charRecurrence = rbtnTaskRecurrence.Properties.Items(rbtnTaskRecurrence.SelectedIndex).Description.Substring(0, 1)
                End If
                ' Only the file name after the last backslash is kept, and the trailing comma is
                ' removed. For example, "C:\docs\a.pdf" and "D:\b.txt" give "a.pdf,b.txt".
                If layoutIcon.RowCount <> 0 Then
                    For i = 0 To layoutIcon.RowCount - 1
                        filePath = layoutIcon.GetRowCellValue(CInt(i), "FilePath").ToString
                        strFiles += filePath.Substring(filePath.LastIndexOf("\") + 1) & ","
                    Next
                    strFiles = strFiles.Remove(strFiles.Length - 1, 1)
                End If
                ' Each display name is mapped to a user id by taking its index in username and
                ' reading the same index in userid, so those two lists must stay parallel. The
                ' item equal to the last entry gets no trailing comma.
                For Each item In lbTaskMembers.Items
                    If item <> lbTaskMembers.Items(lbTaskMembers.Items.Count - 1) Then
                        strMembers = strMembers & userid(username.IndexOf(item)) & ","
                    Else
                        strMembers = strMembers & userid(username.IndexOf(item))
                    End If
                Next
                ' Every Add on ht must be paired with an Add on ht2, because the procedure matches
                ' names to values by position.
                Dim ht As New ArrayList
                Dim ht2 As New ArrayList
                If blnNewTask = True Then
                    ht.Add("command")
                    ht2.Add("insert")
                Else
                    ht.Add("command")
                    ht2.Add("update")
                End If
                ht.Add("tasktype")
                ht2.Add(strTaskType)
                ' New tasks send an empty taskid.
                If blnNewTask = True Then
                    strTaskId = ""
                End If
                ht.Add("taskid")
                ht2.Add(strTaskId)
                ht.Add("tasktitle")
                ht2.Add(tpTaskTitle)
                ' A default (Nothing) date is sent as DBNull rather than as a real date.
                If tpDueDate = Nothing Then
                    ht.Add("duedate")
                    ht2.Add(DBNull.Value)
                Else
                    ht.Add("duedate")
                    ht2.Add(tpDueDate)
                End If
                ht.Add("priority")
                ht2.Add(charPriority)
                If tpReminderDate = Nothing Then
                    ht.Add("reminderdate")
                    ht2.Add(DBNull.Value)
                Else
                    ht.Add("reminderdate")
                    ht2.Add(tpReminderDate)
                End If
                ht.Add("REMINDERTIME")
                If strReminderTime Is Nothing Or strReminderTime = "" Then
                    ht2.Add(DBNull.Value)
                Else
                    ht2.Add(strReminderTime)
                End If
                ' An unset Char compares equal to Nothing, so a task without recurrence sends
                ' DBNull.
                If charRecurrence = Nothing Then
                    ht.Add("recurrence")
                    ht2.Add(DBNull.Value)
                Else
                    ht.Add("recurrence")
                    ht2.Add(charRecurrence)
                End If

                ht.Add("ownerid")
                ht2.Add(strUserId)

                ' When forwarding an existing task, memberid becomes the forward user's id. The
                ' current routing user is read before the save, so that user's event notifications
                ' can be deleted afterwards.
                If blnNewTask = False And chkForwardTo.Checked = True Then
                    strMembers = CType(cmbForwardUser.SelectedItem, DataItem).GetData
                    tpOldForwardUser = objDB.cmdExecuteScalar("Select userid from taskrouting where taskid='" & strTaskId & "'", False)
                End If
                If strMembers Is Nothing Then
                    ht.Add("memberid")
                    ht2.Add(DBNull.Value)
                Else
                    ht.Add("memberid")
                    ht2.Add(strMembers.Trim)
                End If
                ht.Add("fileid")
                If strFiles Is Nothing Or strFiles = "" Then
                    ht2.Add(DBNull.Value)
                Else
                    ht2.Add(strFiles)
                End If
                ' Personal tasks take their status from chkMarkDonePersonal and others from
                ' chkMarkDone; D is stored for done and C for pending.
                If strTaskType = "Personal" Then
                    If chkMarkDonePersonal.Checked = True Then
                        ht.Add("status")
                        ht2.Add("D")
                    Else
                        ht.Add("status")
                        ht2.Add("C")
                    End If
                Else
                    If chkMarkDone.Checked = True Then
                        ht.Add("status")
                        ht2.Add("D")
                    Else
                        ht.Add("status")
                        ht2.Add("C")
                    End If
                End If

                objDB.storeProcedureNonQuery("taskmanipulation", ht, ht2)
                ' The old due date is taken as the text of dtpDueDate1, and the new one as the
                ' saved date part.
                If blnDueDateChanged = True And blnNewTask = False Then
                    AddSystemTaskEvent(SystemTaskEvent.DueDateChanged, strTaskId, "", "", "", "", "D", dtpDueDate1.Text, CStr(tpDueDate.Date), "")
                    If strMembers IsNot Nothing Then
                        ' The routing user is read again after the save, so the notification and
                        ' email reach the assignee recorded at that point.
                        CreateNotification(strTaskId, objDB.cmdExecuteScalar("Select userid from taskrouting where taskid='" & strTaskId & "'", False), tpTaskTitle, "Due date changed from " & dtpDueDate1.Text & " to " & CStr(tpDueDate.Date) & " by " & strUserName, SystemNoficationType.NewEvent)
                        SendTaskEmailAlert(strTaskId, strUserId & "," & objDB.cmdExecuteScalar("Select userid from taskrouting where taskid='" & strTaskId & "'", False), tpTaskTitle, TaskType.DueDateChanged, "")
                    End If
                End If
                ' After a forward, the previous assignee's event notifications for this task are
                ' deleted.
                If strTaskType.ToLower <> "personal" Then
                    If blnNewTask = False And chkForwardTo.Checked = True Then objDB.cmdExecuteNonQuery("Delete from eventnotification where refid='" & strTaskId & "' and Userid='" & tpOldForwardUser & "'", Nothing, Nothing, Nothing, Nothing)
                End If
                If strTaskType = "Personal" Then
                refreshPersonalTasks()
                End If
                ' The attachment list is cleared once it has been saved.
                strFiles = ""
            Else
                Dim ht As ArrayList
                Dim ht2 As ArrayList
                Dim strFiles As String
                Dim filePath As String
                tpTaskTitle = txtTaskTitle.Text.Trim
                ' Forwarding an incoming task needs a target user and a note of at most 255
                ' trimmed characters.
                If (blnNewTask = False) And chkForwardTo.Checked = True Then

                    If cmbForwardUser.Text = "" Then
                        XtraMessageBox.Show(Message("A256"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbForwardUser.Focus()
                        Exit Sub
                    ElseIf txtForwardedNote.Text.Trim.Length > 255 Then
                        XtraMessageBox.Show(Message("A11"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtForwardedNote.Focus()
                        Exit Sub
                    End If
                End If
                ' The attachment list is built the same way as in the other branch, with the same
                ' 100-row limit.
                If layoutIcon.RowCount <> 0 Then

                    If layoutIcon.RowCount > 100 Then
                        XtraMessageBox.Show(Message("A150"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    Dim i As Int16
                    For i = 0 To layoutIcon.RowCount - 1
                        filePath = layoutIcon.GetRowCellValue(CInt(i), "FilePath").ToString

                        strFiles += filePath.Substring(filePath.LastIndexOf("\") + 1) & ","
                    Next
                    strFiles = strFiles.Remove(strFiles.Length - 1, 1)
                End If

                ht = New ArrayList
                ht2 = New ArrayList
                ht.Add("TASKID")
                ht.Add("FILEID")
                ht2.Add(strTaskId)
                ' If there are no attachment rows, the list stays Nothing and is sent as DBNull.
                If strFiles Is Nothing Then
                    ht2.Add(DBNull.Value)
                Else
                    ht2.Add(strFiles)
                End If
                objDB.storeProcedureNonQuery("ADDTASKDOCUMENT", ht, ht2)
                strFiles = ""
                ' The status is changed only when the focused grid row's STATUS differs from the
                ' done box. The row comes from gvActiveView while trvTask is visible, and from
                ' gvTasks otherwise.
                Dim CAT As New clsTaskManipulation(Nothing, Nothing)
                If objMain.trvTask.Visible = True Then
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "STATUS") = "C" And chkMarkDone.Checked = True Then
                        CAT.setstatus("D")
                    ElseIf objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "STATUS") = "D" And chkMarkDone.Checked = False Then
                        CAT.setstatus("C")
                    End If
                Else
                    If objMain.gvTasks.GetRowCellValue(objMain.gvTasks.FocusedRowHandle, "STATUS") = "C" And chkMarkDone.Checked = True Then
                        CAT.setstatus("D")
                    ElseIf objMain.gvTasks.GetRowCellValue(objMain.gvTasks.FocusedRowHandle, "STATUS") = "D" And chkMarkDone.Checked = False Then
                        CAT.setstatus("C")
                    End If
                End If

            End If
            Dim tpDocumentEventNotific As String = ""
            Dim taskOwner As String
            ' For incoming tasks, notifications go to the routing owner; for all others, they go
            ' to the routing user (the assignee).
            If strTaskType = "Task In" Then
                taskOwner = objDB.cmdExecuteScalar("select ownerid from taskrouting where taskid='" & strTaskId & "'", False)
            Else
                taskOwner = objDB.cmdExecuteScalar("select userid from taskrouting where taskid='" & strTaskId & "'", False)
            End If
            ' Each added document gets a task event and a notification, and an HTML line with a
            ' "<BR>" separator is added to the single email summary built up below.
            For i As Int16 = 0 To EventAddDocList.Count - 1

                AddSystemTaskEvent(SystemTaskEvent.DocumentAdded, strTaskId, "", "", "", EventAddDocList(i), "D", "", "", "")
                CreateNotification(strTaskId, taskOwner, tpTaskTitle, "Associated document '" & EventAddDocList(i) & "' attached by " & strUserName, SystemNoficationType.NewEvent)
                tpDocumentEventNotific = tpDocumentEventNotific & "<BR>" & "  -Associated document '" & EventAddDocList(i) & "' attached"

            Next i
            ' Removed documents are recorded the same way as added ones.
            For i As Int16 = 0 To EventRemoveDocList.Count - 1

                AddSystemTaskEvent(SystemTaskEvent.DocumentDeleted, strTaskId, "", "", "", EventRemoveDocList(i), "D", "", "", "")
                CreateNotification(strTaskId, taskOwner, tpTaskTitle, "Associated document '" & EventRemoveDocList(i) & "' removed by " & strUserName, SystemNoficationType.NewEvent)
                tpDocumentEventNotific = tpDocumentEventNotific & "<BR>" & "  -Associated document '" & EventRemoveDocList(i) & "' removed"
            Next i
            ' Change tracking applies only to existing tasks; a new task gets a single newTask
            ' email instead.
            If blnNewTask = False Then
                ' The current text is compared untrimmed with txtTaskTitle1, which holds the title
                ' as it was loaded.
                If txtTaskTitle.Text <> txtTaskTitle1.Text Then
                    AddSystemTaskEvent(SystemTaskEvent.TitleChanged, strTaskId, "", "", "", "", "D", "", "", "")
                    CreateNotification(strTaskId, taskOwner, tpTaskTitle, "Task title changed by " & strUserName, SystemNoficationType.NewEvent)
                    tpDocumentEventNotific = tpDocumentEventNotific & "<BR>" & "   -Task title changed by " & strUserName
                End If
                ' A MarkDone event is logged only when the stored status was C. Only the shared
                ' done box, not the personal one, also notifies the owner.
                If chkMarkDone.Checked = True Or chkMarkDonePersonal.Checked = True Then
                    If chStatus = "C" Then
                        AddSystemTaskEvent(SystemTaskEvent.MarkDone, strTaskId, "", "", "", "", "D", "", "", "")
                        If chkMarkDone.Checked = True Then
                            CreateNotification(strTaskId, taskOwner, tpTaskTitle, "Marked as completed by " & strUserName, SystemNoficationType.NewEvent)
                            tpDocumentEventNotific = tpDocumentEventNotific & "<BR>" & "  -Marked as completed"
                        End If
                    End If
                Else
                    ' A MarkUndone event is logged only when the stored status was D and neither
                    ' done box is checked.
                    If chStatus = "D" Then
                        AddSystemTaskEvent(SystemTaskEvent.MarkUndone, strTaskId, "", "", "", "", "D", "", "", "")
                        If chkMarkDone.Checked = False Then
                            CreateNotification(strTaskId, taskOwner, tpTaskTitle, "Marked as pending by " & strUserName, SystemNoficationType.NewEvent)
                            tpDocumentEventNotific = tpDocumentEventNotific & "<BR>" & "  -Marked as pending"
                        End If
                    End If
                End If
                ' Priority changes are tracked only for outgoing tasks, with rbtnPriority1 holding
                ' the priority text as loaded.
                If strTaskType = "Task Out" Then
                    If rbtnPriority1.Text = "High" And charPriority = "N" Then
                        AddSystemTaskEvent(SystemTaskEvent.ChangePriority, strTaskId, "", "", charPriority, "", "D", "", "", "")
                        CreateNotification(strTaskId, taskOwner, tpTaskTitle, "Priority changed from High to Normal by " & strUserName, SystemNoficationType.NewEvent)
                        tpDocumentEventNotific = tpDocumentEventNotific & "<BR>" & "  -Priority changed from High to Normal"
                    ElseIf rbtnPriority1.Text = "Normal" And charPriority = "H" Then
                        AddSystemTaskEvent(SystemTaskEvent.ChangePriority, strTaskId, "", "", charPriority, "", "D", "", "", "")
                        CreateNotification(strTaskId, taskOwner, tpTaskTitle, "Priority changed from Normal to High by " & strUserName, SystemNoficationType.NewEvent)
                        tpDocumentEventNotific = tpDocumentEventNotific & "<BR>" & "  -Priority changed from Normal to High"
                    End If
                End If
                ' All collected changes go out in one email. Without members, it goes to the
                ' current user and the routing user; with members, it goes to the members and the
                ' current user.
                If tpDocumentEventNotific <> "" Then
                    If strMembers.Trim = "" Then
                        SendTaskEmailAlert(strTaskId, strUserId & "," & objDB.cmdExecuteScalar("Select userid from taskrouting where taskid='" & strTaskId & "'", False), tpTaskTitle, IIf(blnNewTask, TaskType.newTask, TaskType.ChangeTask), tpDocumentEventNotific)
                    Else
                        SendTaskEmailAlert(strTaskId, strMembers.Trim & "," & strUserId, tpTaskTitle, IIf(blnNewTask, TaskType.newTask, TaskType.ChangeTask), tpDocumentEventNotific)
                    End If

                End If
            Else
                ' A new task's email goes to the creator and all members.
                SendTaskEmailAlert(Nothing, strUserId & "," & strMembers.Trim, tpTaskTitle, TaskType.newTask, "")
            End If
            ' For a forward, the event, notifications and emails are all sent before TaskRouting's
            ' userid is rewritten to the new assignee.
            If blnNewTask = False And chkForwardTo.Checked = True Then

                AddSystemTaskEvent(SystemTaskEvent.Forward, strTaskId, cmbForwardUser.Text, txtForwardedNote.Text.Trim, "", "", "D", "", "", "")
                ' Only for incoming tasks is the owner told who the task was forwarded to, with or
                ' without notes.
                If strTaskType = "Task In" Then
                    If txtForwardedNote.Text.Trim = "" Then
                        CreateNotification(strTaskId, taskOwner, tpTaskTitle, strUserName & " forwarded this task to " & cmbForwardUser.Text & " without notes.", SystemNoficationType.NewEvent)
                    Else
                        CreateNotification(strTaskId, taskOwner, tpTaskTitle, strUserName & " forwarded this task to " & cmbForwardUser.Text & " with following notes:" & vbNewLine & txtForwardedNote.Text.Trim, SystemNoficationType.NewEvent)
                    End If
                End If
                CreateNotification(strTaskId, CType(cmbForwardUser.SelectedItem, DataItem).GetData, tpTaskTitle, "", SystemNoficationType.NewTaskIn)
                SendTaskEmailAlert(strTaskId, taskOwner, tpTaskTitle, TaskType.TaskForwarded, "")
                SendTaskEmailAlert(strTaskId, CType(cmbForwardUser.SelectedItem, DataItem).GetData, tpTaskTitle, TaskType.NewForwardedTask, "")
                objDB.cmdExecuteNonQuery("Update TaskRouting set userid='" & CType(cmbForwardUser.SelectedItem, DataItem).GetData & "' where Taskid='" & strTaskId & "'", Nothing, Nothing, Nothing, Nothing)
            End If
            ' For outgoing tasks, the chosen user list is stored through editXml, where index 0
            ' means "All" and any other index means "Favorites".
            If strTaskType = "Task Out" Then
                If rbtnUsers.SelectedIndex = 0 Then
                    editXml("TaskUsers", "All", False)
                Else
                    editXml("TaskUsers", "Favorites", False)
                End If
            End If
            ' Reached only when every step above succeeded.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' The full exception text is always logged, but shown to the user only when show_error
            ' is true.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    
End Class
End Namespace
