' Shows a reminder for one task and, when it is closed, either snoozes the task or marks it done.
' The constructor fills the labels from the task data and keeps the ids in fields. Load then
' selects the snooze option, and the selection handler enables the snooze list in response. On
' close, snoozing writes a reminder copy of the task under a prefix-swapped id (TK to RD, TR to
' RS), or moves the reminder time of an existing copy. Marking done sets the original task's
' status and deletes its copy, and both paths refresh the personal task list and dispose the form.
Namespace DranoLia
Public Class frmReminder

    ''' <summary>
    ''' Its first two characters choose the branch in both close paths, and cmdMarkDone_Click
    ''' rewrites it to the original task's prefix.
    ''' </summary>
    Private strTaskId As String
    ''' <summary>
    ''' Kept so that a snooze copy carries the original due date.
    ''' </summary>
    Private dtDueDate As Date
    ''' <summary>
    ''' Passed as memberid when a snooze copy is written, and stays Nothing when the constructor
    ''' gets none.
    ''' </summary>
    Private strMemberId As String
    Private strMemberName As String


    Public Sub New(ByVal taskid As String, ByVal tasktitle As String, ByVal duedate As Date, Optional ByVal memberid As String = Nothing, Optional ByVal membername As String = Nothing)
        strTaskId = taskid
        dtDueDate = duedate
        strMemberId = memberid
        strMemberName = membername

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        txtTask.Text = tasktitle
        ' Date is a value type, so this compares against its default value, and a task without a
        ' due date hides both due date labels.
        If duedate = Nothing Then
            lblDueDatePrompt.Visible = False
            lblDueDate.Visible = False
        Else
            lblDueDate.Text = duedate
        End If
        ' Shows when the reminder appeared, as the current clock's short date followed by its
        ' short time.
        lblReminder.Text = FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.ShortTime)

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Dim arrColumns, arrValues As ArrayList
        Dim dtDateTime, dtNextDueDate As Date
        Dim strTime, strNewTaskId As String
        Try
            ' Index 1 is the snooze choice, and any other index takes the mark-done path.
            If rbtnMarkDone.SelectedIndex = 1 Then
                arrColumns = New ArrayList
                arrValues = New ArrayList
                ' Only text whose length is not 22 is parsed as a snooze interval. With exactly 22
                ' characters no new reminder time is set, and an existing RD or RS copy is deleted
                ' instead.
                If cmbSnooze.Text.Length <> 22 Then
                    ' The unit is the first letter after the first space, and the amount is Val of
                    ' the leading number, so "10 Minutes" adds 10 minutes and "2 Hours" adds two
                    ' hours. "W" always adds seven days, whatever the number is. A letter that
                    ' matches no case leaves dtDateTime at its default Date.
                    Select Case cmbSnooze.Text.Substring(cmbSnooze.Text.IndexOf(" ") + 1, 1)
                        Case "M"
                            dtDateTime = Now.AddMinutes(Val(cmbSnooze.Text))
                        Case "H"
                            dtDateTime = Now.AddHours(Val(cmbSnooze.Text))
                        Case "D"
                            dtDateTime = Now.AddDays(Val(cmbSnooze.Text))
                        Case "W"
                            dtDateTime = Now.AddDays(7)
                    End Select

                    ' Replace swaps every occurrence, so "TK15" becomes "RD15", and an id that
                    ' already starts with RD or RS passes through unchanged.
                    If strTaskId.Substring(0, 2) = "TR" Then
                        strNewTaskId = Replace(strTaskId, "TR", "RS")
                    Else
                        strNewTaskId = Replace(strTaskId, "TK", "RD")
                    End If

                    ' The date text converts back to a Date at midnight, so the reminder date and
                    ' the 24-hour time are stored separately. A snooze ending at 14:05 gives that
                    ' day's date and "14:05".
                    dtNextDueDate = FormatDateTime(dtDateTime, DateFormat.ShortDate)
                    strTime = Format(dtDateTime, "HH:mm")
                    ' Original tasks get a reminder copy written in full, while an id that is
                    ' already a copy only has its reminder date and time moved.
                    If strTaskId.Substring(0, 2) = "TK" Or strTaskId.Substring(0, 2) = "TR" Then
                        arrColumns.Add("command")
                        arrColumns.Add("tasktype")
                        arrColumns.Add("taskid")
                        arrColumns.Add("tasktitle")
                        arrColumns.Add("duedate")
                        arrColumns.Add("priority")
                        arrColumns.Add("reminderdate")
                        arrColumns.Add("remindertime")
                        arrColumns.Add("recurrence")
                        arrColumns.Add("ownerid")
                        arrColumns.Add("memberid")
                        arrColumns.Add("fileid")
                        arrColumns.Add("status")

                        ' A nonzero count converts to True, so an existing copy is updated instead
                        ' of being inserted a second time.
                        If objDB.cmdExecuteScalar("select count(taskid) from task where taskid='" & Replace(strNewTaskId, "'", "''") & "'", False) Then
                            arrValues.Add("UPDATE")
                        Else
                            arrValues.Add("INSERT")
                        End If

                        ' Values are matched to arrColumns by position, so every Add below must
                        ' keep the column order above.
                        If strTaskId.Substring(0, 2) = "TR" Then
                            arrValues.Add("Task Out")
                        Else
                            arrValues.Add("Personal")
                        End If
                        arrValues.Add(strNewTaskId)
                        arrValues.Add(txtTask.Text)
                        arrValues.Add(dtDueDate)
                        arrValues.Add("N")
                        arrValues.Add(dtNextDueDate)
                        arrValues.Add(strTime)
                        arrValues.Add(Nothing)
                        arrValues.Add(strUserId)
                        arrValues.Add(strMemberId)
                        arrValues.Add(Nothing)
                        arrValues.Add("C")
                        objDB.storeProcedureNonQuery("TASKMANIPULATION", arrColumns, arrValues)
                    Else
                        arrColumns.Add("taskid")
                        arrColumns.Add("reminderdate")
                        arrColumns.Add("remindertime")
                        arrValues.Add(strTaskId)
                        arrValues.Add(dtNextDueDate)
                        arrValues.Add(strTime)
                        objDB.storeProcedureNonQuery("UPDATESNOOZEREMINDER", arrColumns, arrValues)
                    End If
                Else
                    ' Ids with the original TK or TR prefix leave nothing to delete here.
                    If strTaskId.Substring(0, 2) = "RD" Or strTaskId.Substring(0, 2) = "RS" Then
                        arrColumns.Add("tasktype")
                        arrColumns.Add("taskid")
                        arrColumns.Add("recurrence")
                        If strTaskId.Substring(0, 2) = "RS" Then
                            arrValues.Add("Task Out")
                        Else
                            arrValues.Add("Personal")
                        End If
                        arrValues.Add(strTaskId)
                        arrValues.Add("F")
                        objDB.storeProcedureNonQuery("DELETETASK", arrColumns, arrValues)
                    End If
                End If
                ' Reached only when no exception was thrown, so a failed write leaves the form
                ' open with the error logged.
                refreshPersonalTasks()
                ' Dispose, not Close: Mono ignores Close while a modal window of the main window is the
                ' active one, and the reminder is answered over such a dialog too.
                Me.Dispose()
            Else
                cmdMarkDone_Click(sender, e)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            arrColumns = Nothing
            arrValues = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the task under strTaskId for editing, and the reminder form itself stays open.
    ''' </summary>
    Private Sub cmdEditTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditTask.Click
        Try
            Dim objEditTask As New clsTaskManipulation(True, strTaskId)
            objEditTask.EditTask("C"c)
            objEditTask = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause binds this to a control; cmdClose_Click calls it for the mark-done choice.
    ''' </summary>
    Private Sub cmdMarkDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim arrColumns, arrValues As ArrayList
        Try
            ' Maps a reminder copy's id back to its original, so the status change reaches the
            ' original task. The field keeps the rewritten id afterwards.
            strTaskId = Replace(strTaskId, "RS", "TR")
            strTaskId = Replace(strTaskId, "RD", "TK")

            arrColumns = New ArrayList
            arrValues = New ArrayList
            arrColumns.Add("tasktype")
            arrColumns.Add("taskid")
            arrColumns.Add("status")
            If strTaskId.Substring(0, 2) = "TR" Then
                arrValues.Add("Task Out")
            Else
                arrValues.Add("Personal")
            End If
            arrValues.Add(strTaskId)
            arrValues.Add("D")
            objDB.storeProcedureNonQuery("SETSTATUS", arrColumns, arrValues)

            ' The lists are reused for the second call. The copy id is derived from the original
            ' again, so the delete works whether the reminder came from the task or from its copy.
            arrColumns.Clear()
            arrValues.Clear()
            arrColumns.Add("tasktype")
            arrColumns.Add("taskid")
            arrColumns.Add("Recurrence")
            arrValues.Add(IIf(strTaskId.Substring(0, 2) = "TR", "Task Out", "Personal"))
            If strTaskId.Substring(0, 2) = "TR" Then
                arrValues.Add(Replace(strTaskId, "TR", "RS"))
            Else
                arrValues.Add(Replace(strTaskId, "TK", "RD"))
            End If
            arrValues.Add("F")
            objDB.storeProcedureNonQuery("DELETETASK", arrColumns, arrValues)

            refreshPersonalTasks()
            ' The visible grid is reloaded only when its tab shows the kind of task that changed.
            If objMain.tcMain.SelectedTabPage.Tag = "<Personal>" Then
                If strTaskId.Substring(0, 2) = "TK" Or strTaskId.Substring(0, 2) = "RD" Then
                    Dim objTask As New clsTaskManipulation()
                    objTask.RefreshDataSource()
                    objTask = Nothing
                End If
            End If
            If objMain.tcMain.SelectedTabPage.Tag = "<Task Out>" Then
                If strTaskId.Substring(0, 2) = "TR" Or strTaskId.Substring(0, 2) = "RS" Then
                    Dim objTask As New clsTaskManipulation()
                    objTask.RefreshDataSource()
                    objTask = Nothing
                End If
            End If
            Me.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            arrColumns = Nothing
            arrValues = Nothing
        End Try
    End Sub

    Private Sub frmReminder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & "- Task Reminder"
            If strMemberName IsNot Nothing Then
                lblMemberName.Text = strMemberName
            Else
                lblAssignedTo.Visible = False
            End If
            ' Setting index 1 raises SelectedIndexChanged, which enables cmbSnooze, so snoozing is
            ' the default answer.
            rbtnMarkDone.SelectedIndex = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub rbtnMarkDone_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnMarkDone.SelectedIndexChanged
        Try
            ' The snooze list can only be used while snooze is selected.
            If rbtnMarkDone.SelectedIndex = 1 Then
                cmbSnooze.Enabled = True
            Else
                cmbSnooze.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
