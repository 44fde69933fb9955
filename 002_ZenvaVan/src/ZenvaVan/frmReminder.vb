' Shows a reminder for one task and lets the user either snooze it or mark it done. The task id's
' two-letter prefix decides everything: TK and TR ids are base tasks, and RD and RS ids are their
' reminder entries, made by swapping the prefix. Snoozing builds two parallel lists, column names
' and values, and passes them to a stored procedure through objDB. Marking done goes through
' cmdMarkDone_Click. It sets the base task's status, deletes its reminder entry, refreshes the
' visible task lists, logs an event and may notify the assigned member.
Namespace ZenvaVan
Public Class frmReminder
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Holds the id as passed in; cmdMarkDone_Click rewrites it in place to the base TK/TR form.
    ''' </summary>
    Dim strTaskId As String
    Dim dtDueDate As Date
    Dim strMemberId As String
    Dim strMemberName As String
    ''' <summary>
    ''' Fields are set before InitializeComponent, but controls are filled only after it, because
    ''' they do not exist until then.
    ''' </summary>
    Sub New(ByVal taskid As String, ByVal tasktitle As String, ByVal duedate As Date, Optional ByVal memberid As String = Nothing, Optional ByVal membername As String = Nothing)
        strTaskId = taskid
        dtDueDate = duedate
        strMemberId = memberid
        strMemberName = membername
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        txtTask.Text = tasktitle
        ' An unset Date equals Nothing in VB, so passing no due date hides both due-date labels.
        If duedate = Nothing Then
            lblDueDatePrompt.Visible = False
            lblDueDate.Visible = False
        Else
            lblDueDate.Text = duedate
        End If
        ' The label shows when the reminder fired, as the current short date plus short time.
        lblReminder.Text = FormatDateTime(Now(), DateFormat.ShortDate) & " " & FormatDateTime(Now(), DateFormat.ShortTime)

    End Sub

    ''' <summary>
    ''' Close acts as the confirm button: the selected radio option decides between snoozing and
    ''' marking done.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim arrColSnooze, arrColSnoozeValue As ArrayList
        Try

            ' Index 1 is the snooze option; any other index is treated as mark done.
            If rbtnMarkDone.SelectedIndex = 1 Then
                arrColSnooze = New ArrayList
                arrColSnoozeValue = New ArrayList
                ' A snooze text whose length is not 22 is parsed as a delay; at exactly 22
                ' characters, an RD/RS reminder entry is deleted instead.
                If cmbSnooze.Text.Length <> 22 Then
                    Dim type As String
                    Dim date1 As Date
                    ' The unit is the first letter after the first space. For "15 Minutes",
                    ' IndexOf(" ") is 2, giving "M", and Val reads 15, so the reminder moves to
                    ' now plus 15 minutes.
                    type = cmbSnooze.Text.Substring(cmbSnooze.Text.IndexOf(" ") + 1, 1)

                    If type = "M" Then
                        date1 = Now.AddMinutes(Val(cmbSnooze.Text))
                    ElseIf type = "H" Then
                        date1 = Now.AddHours(Val(cmbSnooze.Text))
                    ElseIf type = "D" Then
                        date1 = Now.AddDays(Val(cmbSnooze.Text))
                    ElseIf type = "W" Then
                        ' The week unit ignores the number and always adds seven days.
                        date1 = Now.AddDays(7)
                    End If
                    Dim strRemindTaskId As String

                    ' Reminder entries get their own id by prefix swap, so "TK00012" becomes
                    ' "RD00012" and TR becomes RS.
                    If strTaskId.Substring(0, 2) = "TR" Then
                        strRemindTaskId = Replace(strTaskId, "TR", "RS")
                    Else
                        strRemindTaskId = Replace(strTaskId, "TK", "RD")
                    End If
                    ' Date and time are stored separately; time uses 24-hour "HH:mm", so 3:05 PM
                    ' becomes "15:05".
                    Dim strDate As Date = FormatDateTime(date1, DateFormat.ShortDate)
                    Dim strTime As String = Format(date1, "HH:mm")
                    If strTaskId.Substring(0, 2) = "TK" Or strTaskId.Substring(0, 2) = "TR" Then

                        ' Names and values are matched by position, so any column added here needs
                        ' its value added at the same index below.
                        arrColSnooze.Add("command")
                        arrColSnooze.Add("tasktype")
                        arrColSnooze.Add("taskid")
                        arrColSnooze.Add("tasktitle")
                        arrColSnooze.Add("duedate")
                        arrColSnooze.Add("priority")
                        arrColSnooze.Add("reminderdate")
                        arrColSnooze.Add("remindertime")
                        arrColSnooze.Add("RECURRENCE")
                        arrColSnooze.Add("ownerid")
                        arrColSnooze.Add("memberid")
                        arrColSnooze.Add("fileid")
                        arrColSnooze.Add("status")
                        If strTaskId.Substring(0, 2) = "TR" Then
                            ' A nonzero count converts to True, so an existing reminder row is
                            ' updated; otherwise a new one is inserted. Routed tasks are looked up
                            ' in taskrouting, personal ones in task.
                            If objDB.cmdExecuteScalar("select count(taskid) from taskrouting where taskid='" & Replace(strRemindTaskId, "'", "''") & "'", False) Then
                                arrColSnoozeValue.Add("UPDATE")
                            Else
                                arrColSnoozeValue.Add("INSERT")
                            End If
                        Else
                            If objDB.cmdExecuteScalar("select count(taskid) from task where taskid='" & Replace(strRemindTaskId, "'", "''") & "'", False) Then
                                arrColSnoozeValue.Add("UPDATE")
                            Else
                                arrColSnoozeValue.Add("INSERT")
                            End If
                        End If

                        If strTaskId.Substring(0, 2) = "TR" Then
                            arrColSnoozeValue.Add("Task Out")
                        Else
                            arrColSnoozeValue.Add("Personal")
                        End If
                        arrColSnoozeValue.Add(strRemindTaskId)
                        arrColSnoozeValue.Add(txtTask.Text)
                        arrColSnoozeValue.Add(dtDueDate)
                        arrColSnoozeValue.Add("N")
                        arrColSnoozeValue.Add(strDate)
                        arrColSnoozeValue.Add(strTime)

                        ' Recurrence is null, so the snoozed reminder fires only once.
                        arrColSnoozeValue.Add(DBNull.Value)
                        arrColSnoozeValue.Add(strUserId)
                        If strMemberId Is Nothing Then
                            arrColSnoozeValue.Add(DBNull.Value)
                        Else
                            arrColSnoozeValue.Add(strMemberId)
                        End If
                        arrColSnoozeValue.Add(DBNull.Value) 'fileid
                        arrColSnoozeValue.Add("C")
                        objDB.storeProcedureNonQuery("TASKMANIPULATION", arrColSnooze, arrColSnoozeValue)
                    Else
                        arrColSnooze.Add("taskid")
                        arrColSnooze.Add("reminderdate")
                        arrColSnooze.Add("remindertime")
                        arrColSnoozeValue.Add(strTaskId)
                        arrColSnoozeValue.Add(strDate)
                        arrColSnoozeValue.Add(strTime)
                        objDB.storeProcedureNonQuery("UPDATESNOOZEREMINDER", arrColSnooze, arrColSnoozeValue)
                    End If

                ElseIf strTaskId.Substring(0, 2) = "RD" Or strTaskId.Substring(0, 2) = "RS" Then
                    ' Recurrence "F" is passed along with the reminder id to remove the reminder
                    ' entry.
                    arrColSnooze.Add("tasktype")
                    arrColSnooze.Add("taskid")
                    arrColSnooze.Add("recurrence")
                    If strTaskId.Substring(0, 2) = "RS" Then
                        arrColSnoozeValue.Add("Task Out")
                    Else
                        arrColSnoozeValue.Add("Personal")
                    End If
                    arrColSnoozeValue.Add(strTaskId)
                    arrColSnoozeValue.Add("F")
                    objDB.storeProcedureNonQuery("DELETETASK", arrColSnooze, arrColSnoozeValue)
                End If
                ' The personal task list is refreshed before closing, so the snoozed or removed
                ' reminder shows up at once.
                refreshPersonalTasks()
                Me.Close()
            Else
                ' The sender and event args are passed through so mark done runs exactly as if it
                ' had been clicked.
                cmdMarkDone_Click(sender, e)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            arrColSnooze = Nothing
            arrColSnoozeValue = Nothing

        End Try
    End Sub
    ''' <summary>
    ''' Not bound to a control event; it runs only when called from cmdClose_Click.
    ''' </summary>
    Private Sub cmdMarkDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim arrColMarkDone, arrColMarkDoneValue As ArrayList
        Try
            ' Turning RS/RD back into TR/TK makes status changes and later checks target the base
            ' task, whichever id the reminder came from.
            strTaskId = Replace(strTaskId, "RS", "TR")
            strTaskId = Replace(strTaskId, "RD", "TK")

            arrColMarkDone = New ArrayList
            arrColMarkDoneValue = New ArrayList
            arrColMarkDone.Add("tasktype")
            arrColMarkDone.Add("taskid")
            arrColMarkDone.Add("status")
            If strTaskId.Substring(0, 2) = "TR" Then
                arrColMarkDoneValue.Add("Task Out")
            Else
                arrColMarkDoneValue.Add("Personal")
            End If
            arrColMarkDoneValue.Add(strTaskId)
            arrColMarkDoneValue.Add("D")
            ' The status is set to "D" first, then the lists are cleared and reused to delete the
            ' matching reminder entry.
            objDB.storeProcedureNonQuery("SETSTATUS", arrColMarkDone, arrColMarkDoneValue)
            arrColMarkDone.Clear()
            arrColMarkDoneValue.Clear()
            arrColMarkDone.Add("tasktype")
            arrColMarkDone.Add("taskid")
            arrColMarkDone.Add("Recurrence")
            ' Here the reminder id is rebuilt from the base id, the reverse of the swap above.
            arrColMarkDoneValue.Add(IIf(strTaskId.Substring(0, 2) = "TR", "Task Out", "Personal"))
            If strTaskId.Substring(0, 2) = "TR" Then
                arrColMarkDoneValue.Add(Replace(strTaskId, "TR", "RS"))
            Else
                arrColMarkDoneValue.Add(Replace(strTaskId, "TK", "RD"))
            End If
            arrColMarkDoneValue.Add("F")
            objDB.storeProcedureNonQuery("DELETETASK", arrColMarkDone, arrColMarkDoneValue)

            refreshPersonalTasks()
            ' The task grid is reloaded only when the open tab shows the same kind of task,
            ' personal or task out.
            If objMain.tcmain.SelectedTabPage.Tag = "<Personal>" AndAlso (strTaskId.Substring(0, 2) = "TK" Or strTaskId.Substring(0, 2) = "RD") Then
                Dim ObjTskMnp As New clsTaskManipulation(Nothing, Nothing)
                ObjTskMnp.RefreshDataSource()
                ObjTskMnp = Nothing
            End If
            If objMain.tcmain.SelectedTabPage.Tag = "<Task Out>" AndAlso (strTaskId.Substring(0, 2) = "TR" Or strTaskId.Substring(0, 2) = "RS") Then
                Dim ObjTskMnp As New clsTaskManipulation(Nothing, Nothing)
                ObjTskMnp.RefreshDataSource()
                ObjTskMnp = Nothing
            End If
            ' The event is logged against the base task id, with status "D".
            AddSystemTaskEvent(MainModule.SystemTaskEvent.MarkDone, strTaskId, "", "", "", "", "D", "", "", "")

            ' Only routed tasks that have an assigned member send a notification; the title is
            ' read back from taskrouting.
            If strTaskId.Substring(0, 2) = "TR" AndAlso strMemberId IsNot Nothing Then
                Dim strTitle As String
                strTitle = objDB.cmdExecuteScalar("select TASKTITLE from taskrouting where taskid='" & Replace(strTaskId, "'", "''") & "'", False)
                CreateNotification(strTaskId, strMemberId, strTitle, "Marked as completed by " & strUserName, SystemNoficationType.NewEvent)
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            arrColMarkDone = Nothing
            arrColMarkDoneValue = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' The window title is prefixed with the client title, and the assigned-to label is hidden when
    ''' no member name was supplied.
    ''' </summary>
    Private Sub frmReminder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & "- Task Reminder"
            If strMemberName IsNot Nothing Then
                lblMemberName.Text = strMemberName
            Else
                lblAssignedTo.Visible = False
            End If
            ' Snooze is selected by default, which also enables the snooze list through the change
            ' handler.
            rbtnMarkDone.SelectedIndex = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub rbtnMarkDone_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnMarkDone.SelectedIndexChanged
        Try
            ' The snooze list can be used only while snooze is selected.
            If rbtnMarkDone.SelectedIndex = 1 Then cmbSnooze.Enabled = True Else cmbSnooze.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A member name is passed to the editor only when one was supplied to this form.
    ''' </summary>
    Private Sub cmdEditTask_Click(sender As Object, e As EventArgs) Handles cmdEditTask.Click
        Try
            Dim ObjTskMnp As clsTaskManipulation
            If strMemberName Is Nothing Then
                ObjTskMnp = New clsTaskManipulation(True, strTaskId, Nothing)
            Else
                ObjTskMnp = New clsTaskManipulation(True, strTaskId, strMemberName)
            End If
            ' The reminder closes before the editor opens, so the two windows are not open
            ' together.
            Me.Close()
            ObjTskMnp.EditTask("C"c)
            ObjTskMnp = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
