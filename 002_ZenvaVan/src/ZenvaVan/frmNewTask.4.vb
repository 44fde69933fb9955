' Builds and edits a task in a DevExpress form, locking controls by task status and loading either
' defaults (new task) or a stored task's details, documents, notes and read state. Data comes
' through objDB stored-procedure calls into the shared dsetTask tables "All Users" and "Member
' Users", which the member-picking handlers then read by the same names. Those handlers move names
' between lbUsers (candidates) and lbTaskMembers (chosen), keeping the TaskMember collection in
' step. rbtnUsers chooses whether candidates come from all users or from the member list, and
' lbUsers always omits names already in TaskMember. Fields such as chStatus, blnNewTask,
' strTaskType, strTaskId and strUserId must be set before the form loads.
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Any exception is logged and shown only when show_error is set; the form then stays open in
    ''' whatever partly filled state it reached.
    ''' </summary>
    Private Sub frmTask_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles MyBase.Load
        Dim arrwParam, arrwVal As ArrayList
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - Task"
            AdjustComponent()
            ' "D" locks the editing controls and forwarding but leaves chkMarkDone and Save
            ' usable, while "F" also locks chkMarkDone, disables Save and turns Cancel into Close.
            ' "C" only changes the title, and any other value keeps the plain " - Task" title with
            ' every control editable.
            Select Case chStatus
                Case "C"c
                    If blnNewTask = True Then
                        Me.Text = strDVTitleClient & " - New Task"
                    Else
                        Me.Text = strDVTitleClient & " - Edit Task"
                    End If
                Case "D"c
                    txtTaskTitle.Properties.ReadOnly = True
                    dtpDueDate.Properties.ReadOnly = True
                    rbtnPriority.Properties.ReadOnly = True
                    cbxReminder.Properties.ReadOnly = True
                    dtpReminderDate.Properties.ReadOnly = True
                    dtpReminderTime.Properties.ReadOnly = True
                    cbxRepeatTask.Properties.ReadOnly = True
                    rbtnTaskRecurrence.Properties.ReadOnly = True
                    gdIcon.Enabled = False
                    lnkAddDoc.Enabled = False
                    Me.Text = strDVTitleClient & " - Done Task"
                    chkForwardTo.Checked = False
                    chkForwardTo.Properties.ReadOnly = True ' forward disabled if task is marked Done
                    txtForwardedNote.Properties.ReadOnly = True
                Case "F"c
                    txtTaskTitle.Properties.ReadOnly = True
                    dtpDueDate.Properties.ReadOnly = True
                    rbtnPriority.Properties.ReadOnly = True
                    cbxReminder.Properties.ReadOnly = True
                    dtpReminderDate.Properties.ReadOnly = True
                    dtpReminderTime.Properties.ReadOnly = True
                    cbxRepeatTask.Properties.ReadOnly = True
                    rbtnTaskRecurrence.Properties.ReadOnly = True
                    chkMarkDone.Properties.ReadOnly = True
                    gdIcon.Enabled = False
                    lnkAddDoc.Enabled = False
                    cmdSave.Enabled = False
                    cmdCancel.Text = "Close"
                    Me.Text = strDVTitleClient & " - Filed Task"

            End Select

            ' A new task gets the current time as due date and priority index 1, the Normal entry
            ' in the mapping used when an existing task is read. Only a new "Task Out" loads user
            ' lists and relabels Save as Send.
            If blnNewTask = True Then

                dtpDueDate.EditValue = Now
                rbtnPriority.SelectedIndex = 1

                If strTaskType = "Task Out" Then

                    ' The two lists are positional: the n-th parameter name pairs with the n-th
                    ' value, so they are always cleared and refilled in the same order before each
                    ' stored-procedure call.
                    arrwParam = New ArrayList
                    arrwVal = New ArrayList


                    'load the all users and own member associate repeater

                    arrwParam.Add("ownerid")
                    arrwVal.Add(strUserId)

                    ' The result is stored in dsetTask as "All Users", and the other handlers look
                    ' the table up by that exact name.
                    objDB.storeProcedureDataset("GETALLUSERS",
                                                dsetTask, arrwParam, arrwVal,
                                                "All Users", Nothing)
                    arrwParam.Clear()
                    arrwVal.Clear()
                    arrwParam.Add("USERID")
                    arrwVal.Add(strUserId)

                    'load the member user under the associate member repeater
                    objDB.storeProcedureDataset("GETTASKMEMBER",
                                                 dsetTask, arrwParam, arrwVal,
                                                 "Member Users", Nothing)
                    'load the all users in the forwardTo drop down combo box
                    For i = 0 To dsetTask.Tables("All Users").Rows.Count - 1
                        ' userid and username are filled in the same row order, so position n in
                        ' each refers to the same user. Each combo item pairs the display name
                        ' with its id.
                        userid.Add(dsetTask.Tables("All Users").Rows(i).Item("userid"))
                        username.Add(dsetTask.Tables("All Users").Rows(i).Item("username"))
                        cmbForwardUser.Properties.Items.Add(New DataItem(CStr(dsetTask.Tables("All Users").Rows(i).Item("username")), CStr(dsetTask.Tables("All Users").Rows(i).Item("userid")), Nothing))
                    Next

                    For i = 0 To dsetTask.Tables("Member Users").Rows.Count - 1
                        MemberName.Add(dsetTask.Tables("Member Users").Rows(i).Item("membername"))
                    Next

                    ' With the saved "Favorites" setting, changing SelectedIndex raises
                    ' SelectedIndexChanged, which fills lbUsers. Otherwise the handler is called
                    ' directly, so the list is filled without relying on a selection change.
                    If getXml("TaskUsers") = "Favorites" Then
                        rbtnUsers.SelectedIndex = 1
                    Else
                        rbtnUsers_SelectedIndexChanged(Me, New System.EventArgs)
                    End If

                    cmdSave.Text = "&Send"
                End If



            Else

                arrwParam = New ArrayList
                arrwVal = New ArrayList

                arrwParam.Add("ownerid")
                arrwVal.Add(strUserId)

                objDB.storeProcedureDataset("GETALLUSERS",
                                            dsetTask, arrwParam, arrwVal, "All Users", Nothing)
                'load the all users in the forwardTo drop down combo box
                For i = 0 To dsetTask.Tables("All Users").Rows.Count - 1
                    ' Rows whose username equals strUserOROwnerName are skipped, so that person
                    ' never appears as a forward target.
                    If strUserOROwnerName <> dsetTask.Tables("All Users").Rows(i).Item("username") Then
                        cmbForwardUser.Properties.Items.Add(New DataItem(CStr(dsetTask.Tables("All Users").Rows(i).Item("username")), CStr(dsetTask.Tables("All Users").Rows(i).Item("userid")), Nothing))
                    End If

                Next
                arrwParam.Clear()
                arrwVal.Clear()

                'use task reader to populate task detailed information
                arrwParam = New ArrayList
                arrwVal = New ArrayList

                arrwParam.Add("taskid")
                arrwParam.Add("tasktype")

                arrwVal.Add(strTaskId.Trim)
                arrwVal.Add(strTaskType.Trim)

                ' The code reads Rows(0) without checking, so it expects at least one row. An
                ' empty result throws and lands in the Catch.
                dt = objDB.storeProcedureDataTable("TASKREADER", arrwParam, arrwVal, Nothing)
                txtTaskTitle.Text = CStr(dt.Rows(0).Item("tasktitle"))
                txtTaskTitle1.Text = CStr(dt.Rows(0).Item("tasktitle"))
                txtTaskTitle.DeselectAll()
                ' For a null due date the editor is cleared, and dtpDueDate1 keeps its previous
                ' text because it is set only when a date exists.
                If dt.Rows(0).Item("duedate") Is DBNull.Value = True Then
                    dtpDueDate.EditValue = Nothing
                Else
                    dtpDueDate.EditValue = dt.Rows(0).Item("duedate")
                    dtpDueDate1.Text = CStr(dt.Rows(0).Item("duedate"))
                End If

                ' Only "H" maps to High (index 0). Every other stored code is shown as Normal
                ' (index 1).
                If dt.Rows(0).Item("priority") = "H" Then
                    rbtnPriority.SelectedIndex = 0
                    rbtnPriority1.Text = "High"
                Else
                    rbtnPriority.SelectedIndex = 1
                    rbtnPriority1.Text = "Normal"
                End If


                Dim dtable As New DataTable
                arrwParam = New ArrayList
                arrwVal = New ArrayList
                arrwParam.Add("TASKID")
                arrwVal.Add(strTaskId)

                dtable = objDB.storeProcedureDataTable("GET_TASK_DOCUMENTS", arrwParam, arrwVal, Nothing)
                Dim fileName As String
                For k As Integer = 0 To dtable.Rows.Count - 1
                    ' Each document's path string is split on ">" below; the text before the first
                    ' ">" becomes the id and the text after the last ">" becomes the name.
                    fileName = GetPath(CStr(dtable.Rows(k).Item("FILEID")), "N")

                    ' When GetPath returns exactly "False>False", the row's own FILEID and
                    ' FILENAME are joined in the same "id>name" shape so the split still works.
                    If fileName = "False>False" Then
                        fileName = dtable.Rows(k).Item("FILEID") & ">" & dtable.Rows(k).Item("FILENAME")
                    End If
                    ' Example: "42>plan.docx" gives AddDocs("plan.docx", "42", False), and
                    ' "42>a>b" gives name "b" with id "42".
                    AddDocs(fileName.Substring(fileName.LastIndexOf(">") + 1), fileName.Substring(0, fileName.IndexOf(">")), False)
                Next

                'reminder and timing
                If strTaskType = "Personal" Then
                    ' Reminder time goes through CDate, so whenever reminderdate is present the
                    ' row must also carry a convertible remindertime.
                    If dt.Rows(0).Item("reminderdate") Is DBNull.Value Then
                        cbxReminder.Checked = False
                    Else
                        cbxReminder.Checked = True
                        dtpReminderDate.EditValue = dt.Rows(0).Item("reminderdate")
                        dtpReminderTime.EditValue = CDate(dt.Rows(0).Item("remindertime"))
                    End If

                    'recurrence
                    If dt.Rows(0).Item("recurrence") Is DBNull.Value Then
                        cbxRepeatTask.Checked = False
                    Else
                        cbxRepeatTask.Checked = True
                        ' Codes D, W, M and Y select indices 0 to 3. Any other non-null code
                        ' leaves cbxRepeatTask checked with the index unchanged.
                        Select Case dt.Rows(0).Item("recurrence")
                            Case "D"
                                rbtnTaskRecurrence.SelectedIndex = 0
                            Case "W"
                                rbtnTaskRecurrence.SelectedIndex = 1
                            Case "M"
                                rbtnTaskRecurrence.SelectedIndex = 2
                            Case "Y"
                                rbtnTaskRecurrence.SelectedIndex = 3
                        End Select
                    End If

                    ' Personal tasks also tick chkMarkDonePersonal here. The status test after
                    ' this block ticks chkMarkDone for every task type.
                    If dt.Rows(0).Item("status") = "D" Then
                        chkMarkDonePersonal.Checked = True
                    End If
                Else

                    ' The other party's name goes into TaskMember, so
                    ' rbtnUsers_SelectedIndexChanged leaves it out of lbUsers.
                    TaskMember.Add(strUserOROwnerName)
                    ' "Task In" keeps the user note flag and shows "Assigned by". Every other
                    ' shared type loads the reminder, shows "Assigned to" and keeps the owner note
                    ' flag.
                    If strTaskType = "Task In" Then
                        lblAssignby.Text = "Assigned by: " & strUserOROwnerName
                        If dt.Rows(0).Item("usernoteflag") IsNot DBNull.Value Then
                            chUserNoteFlag = CChar(dt.Rows(0).Item("usernoteflag"))
                        End If
                    Else
                        'reminder date and time
                        If dt.Rows(0).Item("reminderdate") Is DBNull.Value Then
                            cbxReminder.Checked = False
                        Else
                            cbxReminder.Checked = True
                            dtpReminderDate.EditValue = dt.Rows(0).Item("reminderdate")
                            dtpReminderTime.EditValue = CDate(dt.Rows(0).Item("remindertime"))
                        End If

                        lblAssignby.Text = "Assigned to: " & strUserOROwnerName
                        If dt.Rows(0).Item("ownernoteflag") IsNot DBNull.Value Then
                            chOwnerNoteFlag = CChar(dt.Rows(0).Item("ownernoteflag"))
                        End If
                    End If

                    ' CChar on newtaskflag expects a non-null value, and the flag is set before
                    ' FillNotesEvents and SetTaskAsRead run.
                    chNewTaskFlag = CChar(dt.Rows(0).Item("newtaskflag"))
                    FillNotesEvents()
                    SetTaskAsRead()

                End If

                If dt.Rows(0).Item("status") = "D" Then
                    chkMarkDone.Checked = True
                End If

                ' These lists still hold TASKID from the documents query, so they are cleared
                ' first. mark_read_task_note takes tasktype before taskid, the reverse of
                ' TASKREADER's order.
                arrwParam.Clear()
                arrwVal.Clear()
                arrwParam.Add("tasktype")
                arrwParam.Add("taskid")
                arrwVal.Add(strTaskType)
                arrwVal.Add(strTaskId)

                objDB.storeProcedureNonQuery("mark_read_task_note",
                                             arrwParam, arrwVal)
                ' The indicators and notify icon are refreshed only after the notes are marked
                ' read.
                GetTaskIndicators()
                CheckNotifyIcon()
                txtTaskTitle.Focus()
            End If

            ' The flag is cleared only when loading reaches this point without an exception.
            blnFormLoad = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The command is disposed whether loading succeeded or failed.
            objDB.sqlcmd.Dispose()
            arrwParam = Nothing
            arrwVal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The link does anything only while its text is "Edit", which rbtnUsers_SelectedIndexChanged
    ''' sets for the member view and clears for "All". After the member dialog closes, the member
    ''' table and MemberName are reloaded and lbUsers is rebuilt from them.
    ''' </summary>
    Private Sub lblEditMembers_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEditMembers.LinkClicked
        Try
            If lblEditMembers.Text = "Edit" Then
                Dim f As New frmTaskMember
                f.ShowDialog()
                f.Dispose()
                ' The table is emptied so the rebuilt list shows only the rows returned by the
                ' reload.
                dsetTask.Tables("Member Users").Clear()

                Dim arrwParam, arrwVal As ArrayList
                arrwParam = New ArrayList
                arrwVal = New ArrayList
                arrwParam.Add("userid")
                arrwVal.Add(strUserId)

                objDB.storeProcedureDataset("GETTASKMEMBER",
                                            dsetTask, arrwParam, arrwVal, "Member Users", Nothing)
                MemberName.Clear()
                For i = 0 To dsetTask.Tables("Member Users").Rows.Count - 1
                    MemberName.Add(dsetTask.Tables("Member Users").Rows(i).Item("membername"))
                Next
                rbtnUsers_SelectedIndexChanged(Me, New System.EventArgs)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' "All" fills lbUsers from usernames and clears the Edit link, and any other choice fills it
    ''' from member names and shows the link. Names already in TaskMember are skipped in both views,
    ''' so a chosen member never appears twice.
    ''' </summary>
    Private Sub rbtnUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnUsers.SelectedIndexChanged
        Try
            lbUsers.Items.Clear()
            If rbtnUsers.Properties.Items(rbtnUsers.SelectedIndex).Description = "All" Then
                lblEditMembers.Text = Nothing

                For i = 0 To dsetTask.Tables("All Users").Rows.Count - 1
                    If TaskMember.Contains(dsetTask.Tables("All Users").Rows(i).Item("username")) = False Then
                        lbUsers.Items.Add(dsetTask.Tables("All Users").Rows(i).Item("username"))
                    End If
                Next
            Else
                lblEditMembers.Text = "Edit"
                For i = 0 To dsetTask.Tables("Member Users").Rows.Count - 1
                    If TaskMember.Contains(dsetTask.Tables("Member Users").Rows(i).Item("membername")) = False Then
                        lbUsers.Items.Add(dsetTask.Tables("Member Users").Rows(i).Item("membername"))
                    End If
                Next

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' e.Index is used directly as a row number in whichever table matches the current view, so
    ''' clbUsers items must follow that table's row order. TaskMemberId entries are added with the
    ''' id string as key and later removed by that same key.
    ''' </summary>
    Private Sub clbUsers_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbUsers.ItemCheck
        Try
            If e.State = CheckState.Checked Then
                If rbtnUsers.Properties.Items(rbtnUsers.SelectedIndex).Description = "All" Then
                    lbTaskMembers.Items.Add(dsetTask.Tables("All Users").Rows(e.Index).Item("USERNAME"))
                    TaskMember.Add(clbUsers.Items(e.Index).ToString)
                    TaskMemberId.Add(dsetTask.Tables("All Users").Rows(e.Index).Item("USERID"), CStr(dsetTask.Tables("All Users").Rows(e.Index).Item("USERID")))
                Else
                    lbTaskMembers.Items.Add(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERNAME"))
                    TaskMember.Add(clbUsers.Items(e.Index).ToString)
                    TaskMemberId.Add(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERID"), CStr(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERID")))
                End If
            Else
                If rbtnUsers.Properties.Items(rbtnUsers.SelectedIndex).Description = "All" Then
                    lbTaskMembers.Items.Remove(dsetTask.Tables("All Users").Rows(e.Index).Item("USERNAME"))
                    TaskMember.Remove(clbUsers.Items(e.Index).ToString)
                    TaskMemberId.Remove(CStr(dsetTask.Tables("All Users").Rows(e.Index).Item("USERID")))
                Else
                    lbTaskMembers.Items.Remove(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERNAME"))
                    TaskMember.Remove(clbUsers.Items(e.Index).ToString)
                    TaskMemberId.Remove(CStr(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERID")))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAddMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddMember.Click
        Dim i As Int16
        Try
            ' Selected positions are copied first because removing items from lbUsers changes
            ' which indices are selected.
            Dim iArray(lbUsers.SelectedIndices.Count) As Short
            For i = 0 To lbUsers.SelectedIndices.Count - 1
                iArray(i) = lbUsers.SelectedIndices.Item(i)
            Next
            'used backward approach in setting task member, it actually would read from bottom
            For i = 0 To lbUsers.SelectedIndices.Count - 1
                ' Names are added to TaskMember and lbTaskMembers in selection order, keeping the
                ' two in step.
                TaskMember.Add(lbUsers.Items(iArray(i)))
                lbTaskMembers.Items.Add(lbUsers.Items(iArray(i)))
            Next
            ' Removal runs from the last copied index back to the first, so with ascending indices
            ' each removal leaves the positions still to be removed unshifted.
            For i = lbUsers.SelectedIndices.Count - 1 To 0 Step -1
                lbUsers.Items.Remove(lbUsers.Items(iArray(i)))
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemoveMember_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemoveMember.Click

        Dim i As Int16
        Try
            Dim iArray(lbTaskMembers.SelectedIndices.Count) As Short
            For i = 0 To lbTaskMembers.SelectedIndices.Count - 1
                iArray(i) = lbTaskMembers.SelectedIndices.Item(i)
            Next
            'used backward approach in reading task so that the they can be remove one by one
            For i = 0 To lbTaskMembers.SelectedIndices.Count - 1
                ' In the Favorites view a removed member returns to lbUsers only if it is in
                ' MemberName. In any other view every removed name returns.
                If rbtnUsers.Properties.Items(rbtnUsers.SelectedIndex).Description = "Favorites" Then
                    If MemberName.Contains(lbTaskMembers.Items(iArray(i))) = True Then
                        lbUsers.Items.Add(lbTaskMembers.Items(iArray(i)))
                    End If
                Else
                    lbUsers.Items.Add(lbTaskMembers.Items(iArray(i)))
                End If
            Next

            ' TaskMember and lbTaskMembers are trimmed together, again from the last index back,
            ' so earlier positions stay valid.
            For i = lbTaskMembers.SelectedIndices.Count - 1 To 0 Step -1
                TaskMember.Remove(lbTaskMembers.Items(iArray(i)))
                lbTaskMembers.Items.Remove(lbTaskMembers.Items(iArray(i)))
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemoveAllMembers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemoveAllMembers.Click

        Try
            Dim x As Object
            ' The same Favorites rule as single removal decides which names return to lbUsers
            ' before both member stores are emptied.
            For Each x In lbTaskMembers.Items
                If rbtnUsers.Properties.Items(rbtnUsers.SelectedIndex).Description = "Favorites" Then
                    If MemberName.Contains(x) = True Then
                        lbUsers.Items.Add(x)
                    End If
                Else
                    lbUsers.Items.Add(x)
                End If
            Next

            lbTaskMembers.Items.Clear()
            ' Clearing TaskMember also drops any name added during form load, so later list
            ' rebuilds will show that name again.
            TaskMember.Clear()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

End Class
End Namespace
