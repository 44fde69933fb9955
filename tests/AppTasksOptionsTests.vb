Imports Xunit
Imports Microsoft.Win32
Imports DranoLia
Imports DranoLia.MainModule

' 002 App: tasks and reminders, options: groups and users, the licence screens,
' through the client's own forms and classes on DVPro.FDB, behind the licence check.
' Every test names its rows uniquely and removes them at the end.
<Collection("DVPro client")>
Public Class AppTasksOptionsTests

    ' Runs action while a timer answers the modal forms the code opens: a form of type T is handed
    ' once to drive (which may itself open message boxes), any other modal form (message box) is
    ' recorded and closed. Returns the texts of the closed message boxes.
    Private Shared Function Driving(Of T As Form)(action As Action, drive As Action(Of T)) As List(Of String)
        Dim seen As New List(Of String)
        Dim driven As New HashSet(Of Form)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If drive IsNot Nothing AndAlso TypeOf f Is T Then
                                        ' Driven outside the tick, so the timer still answers the message boxes it opens.
                                        Dim target As T = CType(f, T)
                                        If driven.Add(f) Then f.BeginInvoke(New MethodInvoker(Sub() drive(target)))
                                    ElseIf f.Modal AndAlso Not f.IsDisposed Then
                                        Dim fld As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                        seen.Add(If(fld Is Nothing, f.Text, CStr(fld.GetValue(f))))
                                        f.DialogResult = DialogResult.OK
                                        f.Close()
                                    End If
                                Next
                            End Sub
        tm.Start()
        Try
            action()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Function Task(Optional taskType As String = Nothing) As clsTaskManipulation
        Return New clsTaskManipulation(taskType)
    End Function

    ' A task row as the client's task forms write it (TASKMANIPULATION INSERT): type, id, title, due date,
    ' priority, reminder date and time, recurrence, owner, member, file, status.
    Private Shared Sub InsertTask(ParamArray values() As Object)
        Dim args As New ArrayList From {"INSERT"}
        args.AddRange(values)
        objDB.storeProcedureNonQuery("TASKMANIPULATION",
            New ArrayList From {"command", "tasktype", "taskid", "tasktitle", "duedate", "priority", "reminderdate", "remindertime", "recurrence", "ownerid", "memberid", "fileid", "status"}, args)
    End Sub

    Private Shared Sub FocusTask(taskId As String)
        ShowTasks()
        For i As Integer = 0 To objMain.gvTasks.RowCount - 1
            If CStr(objMain.gvTasks.GetRowCellValue(i, "TASKID")).Trim = taskId Then
                objMain.gvTasks.FocusedRowHandle = i
                Return
            End If
        Next
        Assert.Fail("task " & taskId & " is not in the task list")
    End Sub

    ' Two personal tasks made with New Task (frmTask, Save; once with an empty title, which
    ' it refuses), then priority, mark done, edit and delete on the focused task of the list.
    <Fact>
    Public Sub TasksAreMadeChangedAndDeletedThroughTheTaskForm()
        AppDocumentsTests.Start()
        Dim stamp As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim titles() As String = {"Task A " & stamp, "Task B " & stamp}
        Dim ids As New List(Of String)
        Try
            For Each title As String In titles
                Dim seen As List(Of String) = Driving(Of frmTask)(Sub() Task("Personal").AddTask(),
                    Sub(f)
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                        f.txtTaskTitle.Text = title
                        f.rbtnPriority.SelectedIndex = 1
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                    End Sub)
                Assert.Equal({Message("A151")}, seen.ToArray())
                ids.Add(CStr(AppDocumentsTests.Scalar("select TASKID from TASK where TASKTITLE = @p0 and OWNERID = @p1 and TASKTYPE = 'Personal' and STATUS = 'C' and PRIORITY = 'N'", title, strUserId)))
                Assert.Matches("^TK\d{8}$", ids.Last())
            Next

            FocusTask(ids(0))
            Task().SetPriority("H"c)
            Assert.Equal("H", AppDocumentsTests.Scalar("select PRIORITY from TASK where TASKID = @p0", ids(0)))
            FocusTask(ids(0))
            Task().setstatus("D"c)
            Assert.Equal("D", AppDocumentsTests.Scalar("select STATUS from TASK where TASKID = @p0", ids(0)))

            FocusTask(ids(1))
            Dim loaded As String = Nothing
            Driving(Of frmTask)(Sub() Task().EditTask("C"c),
                Sub(f)
                    loaded = f.txtTaskTitle.Text
                    f.txtTaskTitle.Text = titles(1) & " edited"
                    AppDocumentsTests.Handler(f, "cmdSave_Click")
                End Sub)
            Assert.Equal(titles(1), loaded)
            Assert.Equal(titles(1) & " edited", AppDocumentsTests.Scalar("select TASKTITLE from TASK where TASKID = @p0", ids(1)))

            FocusTask(ids(1))
            Task().DeleteTask(False)
            Assert.Equal(0, CInt(AppDocumentsTests.Scalar("select count(*) from TASK where TASKID = @p0", ids(1))))
        Finally
            For Each id As String In ids
                AppDocumentsTests.Exec("delete from TASK where TASKID = @p0", id)
            Next
        End Try
    End Sub

    ' A recurring task (frmDeleteRecurrenceTask, DELETETASK): "Delete this occurrence only"
    ' removes the focused occurrence and keeps the other one of its number; "entire task" removes both.
    <Fact>
    Public Sub RecurringTaskDeletesOneOccurrenceOrAll()
        AppDocumentsTests.Start()
        Dim title As String = "Recurring " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim taskId As String = GetMaxNo("", "", "TK", 10)
        Try
            For Each choice As Integer In {0, 1}
                For Each id As String In {taskId, taskId.Replace("TK", "RD")}
                    If CInt(AppDocumentsTests.Scalar("select count(*) from TASK where TASKID = @p0", id)) = 0 Then
                        InsertTask("Personal", id, title, Today, "N", DBNull.Value, DBNull.Value, "D", strUserId, DBNull.Value, DBNull.Value, "C")
                    End If
                Next
                FocusTask(taskId)
                Dim f As New frmDeleteRecurrenceTask
                f.Show()
                f.rbtnDeleteOptions.SelectedIndex = choice
                AppDocumentsTests.Handler(f, "cmdDelete_Click")
                f.Dispose()
                Assert.Equal(If(choice = 0, 1, 0), CInt(AppDocumentsTests.Scalar("select count(*) from TASK where TASKTITLE = @p0", title)))
            Next
        Finally
            AppDocumentsTests.Exec("delete from TASK where TASKTITLE = @p0", title)
        End Try
    End Sub

    ' The Document Tasks panel offers New Task also while the user has no task (an empty
    ' list raises no focused-row change).
    <Fact>
    Public Sub EmptyDocumentTaskListOffersNewTask()
        AppDocumentsTests.Start()
        Dim user As String = strUserId
        Try
            ' The panel as the start leaves it (LoadMain): no list, its buttons off.
            objMain.gdTasks.DataSource = Nothing
            objMain.DisableTaskMenu()
            strUserId = "UR9998"
            ShowTasks()
            Assert.Equal(0, objMain.gvTasks.RowCount)
            Assert.True(objMain.picNewTask.Enabled)
            Assert.False(objMain.picEditTask.Enabled)
        Finally
            strUserId = user
            ShowTasks()
        End Try
    End Sub

    ' Notes on a routed task (frmTaskNotes, Send): each note is stored (ADDTASKNOTE) and shown
    ' as a header row with its date above its text.
    <Fact>
    Public Sub TaskNotesAreStoredAndShownWithTheirDate()
        AppDocumentsTests.Start()
        Dim taskId As String = GetMaxNo("", "", "TR", 10)
        Try
            InsertTask("Task Out", taskId, "Notes " & taskId, Today, "N", DBNull.Value, DBNull.Value, DBNull.Value, strUserId, "UR9999", DBNull.Value, "C")
            Dim f As New frmTaskNotes(taskId, "O"c, "Member", "C"c)
            f.Show()
            For Each note As String In {"first note", "second note"}
                f.txtNote.Text = note
                AppDocumentsTests.Handler(f, "cmdSend_Click")
            Next
            Assert.Equal({"first note", "second note"}, {CStr(f.gvNotes.GetRowCellValue(1, "NOTE")), CStr(f.gvNotes.GetRowCellValue(3, "NOTE"))})
            Assert.IsType(Of Date)(f.gvNotes.GetRowCellValue(2, "NOTEDATE"))
            f.Dispose()
            Assert.Equal(2, CInt(AppDocumentsTests.Scalar("select count(*) from TASKNOTES where TASKID = @p0", taskId)))
        Finally
            AppDocumentsTests.Exec("delete from TASKNOTES where TASKID = @p0", taskId)
            AppDocumentsTests.Exec("delete from TASK where TASKID = @p0", taskId)
        End Try
    End Sub

    ' Notes opened from an incoming task whose owner wrote a note (USERNOTEFLAG Y) mark that
    ' note read.
    <Fact>
    Public Sub NotesOfAnIncomingTaskMarkItsNoteRead()
        AppDocumentsTests.Start()
        Dim taskId As String = GetMaxNo("", "", "TR", 10)
        Try
            InsertTask("Task Out", taskId, "Incoming " & taskId, Today, "N", DBNull.Value, DBNull.Value, DBNull.Value, "UR9999", strUserId, DBNull.Value, "C")
            AppDocumentsTests.Exec("update TASK set USERNOTEFLAG = 'Y' where TASKID = @p0", taskId)
            Dim f As New frmTask("Task In", False, taskId, "Owner", "C"c)
            f.Show()
            Driving(Of frmTaskNotes)(Sub() AppDocumentsTests.Handler(f, "cmdNotes_Click"), Sub(n) n.Close())
            f.Dispose()
            Assert.Equal("N", AppDocumentsTests.Scalar("select USERNOTEFLAG from TASK where TASKID = @p0", taskId))
        Finally
            AppDocumentsTests.Exec("delete from TASK where TASKID = @p0", taskId)
        End Try
    End Sub

    ' The Document Tasks panel (gdTasks) shows its one title column, and draws each task's
    ' title itself (gvTasks_CustomDrawCell with the form's brush): the title cell holds text beside
    ' its icon.
    <Fact>
    Public Sub DocumentTasksPanelDrawsTheTaskTitle()
        AppDocumentsTests.Start()
        Dim taskId As String = GetMaxNo("", "", "TK", 10)
        Try
            InsertTask("Personal", taskId, "WWWWWWWWWWWW", Today, "N", DBNull.Value, DBNull.Value, DBNull.Value, strUserId, DBNull.Value, DBNull.Value, "C")
            FocusTask(taskId)
            Application.DoEvents()
            Dim dgv As DataGridView = objMain.gdTasks.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of DataGridView)()).First()
            Assert.Equal({"colTASKTITLE"}, dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).Select(Function(c) c.Name).ToArray())
            Dim cell As Rectangle = dgv.GetCellDisplayRectangle(dgv.Columns("colTASKTITLE").Index, objMain.gvTasks.FocusedRowHandle, False)
            ' The handler logs what it cannot draw: nothing of it in the log written meanwhile.
            Dim log As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex", "DVPro_Log.log")
            Dim logged As Long = If(IO.File.Exists(log), New IO.FileInfo(log).Length, 0)
            Using bmp As New Bitmap(dgv.Width, dgv.Height)
                dgv.DrawToBitmap(bmp, New Rectangle(Point.Empty, dgv.Size))
                Dim written As String = If(IO.File.Exists(log), IO.File.ReadAllText(log).Substring(CInt(Math.Min(logged, New IO.FileInfo(log).Length))), "")
                Assert.DoesNotContain("gvTasks_CustomDrawCell", written)
                Dim back As Integer = bmp.GetPixel(cell.Right - 2, cell.Bottom - 2).ToArgb()
                ' Right of the 16-pixel icon: the title's pixels.
                Assert.Contains(Enumerable.Range(cell.X + 20, cell.Width - 22).SelectMany(Function(x) Enumerable.Range(cell.Y + 2, cell.Height - 4).Select(Function(y) bmp.GetPixel(x, y).ToArgb())), Function(c) c <> back)
            End Using
        Finally
            AppDocumentsTests.Exec("delete from TASK where TASKID = @p0", taskId)
            ShowTasks()
        End Try
    End Sub

    ' A reminder as tmrReminder_Tick shows it (frmReminder): snoozing makes the snooze entry
    ' (RD id) once and then moves it (UPDATESNOOZEREMINDER); Mark Done sets the task done and
    ' removes its snooze entry.
    <Fact>
    Public Sub ReminderSnoozesThenMarksTheTaskDone()
        AppDocumentsTests.Start()
        Dim title As String = "Reminder " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim taskId As String = GetMaxNo("", "", "TK", 10)
        Dim snoozeId As String = taskId.Replace("TK", "RD")
        Try
            InsertTask("Personal", taskId, title, Today, "N", Today, Format(Now, "HH:mm"), DBNull.Value, strUserId, DBNull.Value, DBNull.Value, "C")
            For Each snooze As String In {"5 Mins", "2 Hrs"}
                Dim f As New frmReminder(If(snooze = "5 Mins", taskId, snoozeId), title, Today)
                f.Show()
                f.rbtnMarkDone.SelectedIndex = 1
                f.cmbSnooze.Text = snooze
                Dim expected As Date = If(snooze = "5 Mins", Now.AddMinutes(5), Now.AddHours(2))
                AppDocumentsTests.Handler(f, "cmdClose_Click")
                f.Dispose()
                Assert.Equal(Format(expected, "HH:mm"), CStr(AppDocumentsTests.Scalar("select REMINDERTIME from TASK where TASKID = @p0", snoozeId)))
            Next
            Assert.Equal(2, CInt(AppDocumentsTests.Scalar("select count(*) from TASK where TASKTITLE = @p0", title)))

            ' Edit Task on the reminder leaves the logged-in user as it is.
            Dim user As String = strUserId
            strUserId = "UR9999"
            Try
                Dim ed As New frmReminder(taskId, title, Today)
                ed.Show()
                AppDocumentsTests.Driving("frmTask", Sub(t) t.Close(), Sub() AppDocumentsTests.Handler(ed, "cmdEditTask_Click"))
                ed.Dispose()
                Assert.Equal("UR9999", strUserId)
            Finally
                strUserId = user
            End Try

            Dim done As New frmReminder(snoozeId, title, Today)
            done.Show()
            done.rbtnMarkDone.SelectedIndex = 0
            AppDocumentsTests.Handler(done, "cmdClose_Click")
            done.Dispose()
            Assert.Equal("D", AppDocumentsTests.Scalar("select STATUS from TASK where TASKID = @p0", taskId))
            Assert.Equal(0, CInt(AppDocumentsTests.Scalar("select count(*) from TASK where TASKID = @p0", snoozeId)))
        Finally
            AppDocumentsTests.Exec("delete from TASK where TASKTITLE = @p0", title)
        End Try
    End Sub

    ' A reminder that pops up while a dialog of the main window is open (New Task) and is
    ' answered with a snooze while that dialog is the active window: the snooze entry is made and
    ' the reminder closes.
    <Fact>
    Public Sub ReminderAnsweredOverADialogCloses()
        AppDocumentsTests.Start()
        Dim title As String = "Reminder " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim taskId As String = GetMaxNo("", "", "TK", 10)
        Dim reminder As frmReminder = Nothing
        Dim active As Form = Nothing
        Dim failure As Exception = Nothing
        Try
            InsertTask("Personal", taskId, title, Today, "N", Today, Format(Now, "HH:mm"), DBNull.Value, strUserId, DBNull.Value, DBNull.Value, "C")
            Driving(Of frmTask)(Sub() Task("Personal").AddTask(),
                Sub(f)
                    Try
                        reminder = New frmReminder(taskId, title, Today)
                        reminder.Show()
                        ' The window manager keeps the input focus on the open modal window (Xvfb has none).
                        Dim x11 As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
                        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic
                        Dim display As Object = x11.GetField("DisplayHandle", flags).GetValue(Nothing)
                        Dim before As Object() = {display, IntPtr.Zero, IntPtr.Zero}
                        x11.GetMethod("XGetInputFocus", flags).Invoke(Nothing, before)
                        Dim focus = Sub(w As IntPtr, revert As Integer) x11.GetMethod("XSetInputFocus", flags).Invoke(Nothing, {display, w, [Enum].ToObject(x11.Assembly.GetType("System.Windows.Forms.RevertTo"), revert), IntPtr.Zero})
                        focus(f.Handle, 0)
                        active = Form.ActiveForm
                        reminder.rbtnMarkDone.SelectedIndex = 1
                        reminder.cmbSnooze.Text = "5 Mins"
                        reminder.cmdClose.PerformClick()
                        Application.DoEvents()
                        focus(CType(before(1), IntPtr), CType(before(2), IntPtr).ToInt32())
                    Catch ex As Exception
                        failure = ex
                    Finally
                        f.cmdCancel.PerformClick()
                    End Try
                End Sub)
            Assert.Null(failure)
            Assert.IsType(Of frmTask)(active)
            Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select count(*) from TASK where TASKID = @p0", taskId.Replace("TK", "RD"))))
            Assert.False(Application.OpenForms.Cast(Of Form).Contains(reminder))
        Finally
            If reminder IsNot Nothing Then reminder.Dispose()
            AppDocumentsTests.Exec("delete from TASK where TASKTITLE = @p0", title)
        End Try
    End Sub

    ' A task another user routes to this one raises the new-task alert on the next tick of
    ' the task timer (CHECK_NEW_TASK_AND_NOTES): the TaskNotify tray icon shows and the counter
    ' counts it.
    <Fact>
    Public Sub RoutedTaskRaisesTheNewTaskAlert()
        AppDocumentsTests.Start()
        Dim title As String = "Routed " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim taskId As String = GetMaxNo("", "", "TR", 10)
        Dim counted As Integer = CInt(AppDocumentsTests.Scalar("select count(*) from TASK where TASKTYPE = 'Task Out' and MEMBERID = @p0 and NEWTASKFLAG = 'Y'", strUserId))
        Try
            objMain.TaskNotify.Visible = False
            InsertTask("Task Out", taskId, title, Today, "N", DBNull.Value, DBNull.Value, DBNull.Value, "UR9999", strUserId, DBNull.Value, "C")
            objMain.tmrCheckForNewTasks_Tick(objMain, EventArgs.Empty)
            Assert.True(objMain.TaskNotify.Visible)
            Assert.Equal(counted + 1, CInt(NewTasksIn))
        Finally
            AppDocumentsTests.Exec("delete from TASK where TASKID = @p0", taskId)
            objMain.TaskNotify.Visible = False
        End Try
    End Sub

    ' Two groups made with frmGroup (UPDATEGROUP), after an empty and a taken name; the
    ' rights string holds one Y/N a file right; a group edited to another group's name is refused.
    <Fact>
    Public Sub GroupsAreMadeWithTheirRightsAndNamesStayUnique()
        AppDocumentsTests.Start()
        Dim stamp As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim names() As String = {"Group A " & stamp, "Group B " & stamp}
        Dim ids As New List(Of String)
        Try
            For Each name As String In names
                Dim f As New frmGroup(1, "")
                f.Show()
                Dim seen As List(Of String) = Driving(Of Form)(
                    Sub()
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                        f.txtName.Text = "users"
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                        f.txtName.Text = name
                        f.clbxFileRight.Items(0).CheckState = CheckState.Checked
                        f.clbxFileRight.Items(2).CheckState = CheckState.Checked
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                    End Sub, Nothing)
                Assert.Equal({Message("A50"), Message("A51")}, seen.ToArray())
                ids.Add(f.grId)
                f.Dispose()
                Assert.Equal("YNYNNNNNN", AppDocumentsTests.Scalar("select GROUPRIGHT from GROUPMASTER where GROUPID = @p0 and GROUPNAME = @p1", ids.Last(), name))
            Next
            Assert.NotEqual(ids(0), ids(1))

            Dim edit As New frmGroup(2, ids(1))
            edit.Show()
            Assert.Equal(names(1), edit.txtName.Text)
            edit.txtName.Text = names(0).ToUpper()
            Dim refused As List(Of String) = Driving(Of Form)(Sub() AppDocumentsTests.Handler(edit, "cmdSave_Click"), Nothing)
            Assert.Equal({Message("A51")}, refused.ToArray())
            edit.Dispose()
            Assert.Equal(names(1), AppDocumentsTests.Scalar("select GROUPNAME from GROUPMASTER where GROUPID = @p0", ids(1)))
        Finally
            For Each id As String In ids
                objDB.storeProcedureNonQuery("DELGROUP", New ArrayList From {"gid"}, New ArrayList From {id})
            Next
        End Try
        For Each id As String In ids
            Assert.Equal(0, CInt(AppDocumentsTests.Scalar("select count(*) from GROUPMASTER where GROUPID = @p0", id)))
        Next
    End Sub

    ' Two users made with frmUser (UPDATEUSER) in the Users group, after an empty name, a
    ' password its confirmation does not match and a taken name; DELUSER removes them.
    <Fact>
    Public Sub UsersAreMadeInTheirGroupsAfterTheChecksAndDeleted()
        AppDocumentsTests.Start()
        Dim stamp As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim names() As String = {"ua" & stamp, "ub" & stamp}
        Dim ids As New List(Of String)
        Try
            For Each name As String In names
                Dim f As New frmUser(1, "")
                f.Show()
                Dim seen As List(Of String) = Driving(Of Form)(
                    Sub()
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                        f.txtUser.Text = "ADMIN"
                        f.txtPwd.Text = "secret"
                        f.txtConPwd.Text = "other"
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                        f.txtConPwd.Text = "secret"
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                        f.txtUser.Text = name
                        f.txtName.Text = "Name " & name
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                    End Sub, Nothing)
                Assert.Equal({Message("A52"), Message("A55"), Message("A53")}, seen.ToArray())
                ids.Add(f.urId)
                f.Dispose()
                Assert.Matches("^UR\d{4}$", ids.Last())
                Assert.Equal(name, AppDocumentsTests.Scalar("select USERNAME from USERMASTER where USERID = @p0 and DELFLAG = '1' and FULLNAME = @p1", ids.Last(), "Name " & name))
                Assert.Equal("GR02", AppDocumentsTests.Scalar("select list(GROUPID) from USERGROUP where USERID = @p0", ids.Last()))
            Next
            For Each id As String In ids
                objDB.storeProcedureNonQuery("DELUSER", New ArrayList From {"uid", "intid"}, New ArrayList From {id, "2"})
                Assert.Equal("0", AppDocumentsTests.Scalar("select DELFLAG from USERMASTER where USERID = @p0", id))
                Assert.Equal(0, CInt(AppDocumentsTests.Scalar("select count(*) from USERGROUP where USERID = @p0", id)))
            Next
        Finally
            For Each id As String In ids
                AppDocumentsTests.Exec("delete from USERGROUP where USERID = @p0", id)
                AppDocumentsTests.Exec("delete from USERMASTER where USERID = @p0", id)
            Next
        End Try
    End Sub

    ' A user whose designation is null opens in frmUser for editing with the rest of its row.
    <Fact>
    Public Sub UserWithNoDesignationOpensWithItsDetails()
        AppDocumentsTests.Start()
        Dim id As String = Nothing
        Try
            Dim f As New frmUser(1, "")
            f.Show()
            f.txtUser.Text = "un" & Guid.NewGuid().ToString("N").Substring(0, 8)
            f.txtPwd.Text = "secret"
            f.txtConPwd.Text = "secret"
            f.txtPhone.Text = "555"
            AppDocumentsTests.Handler(f, "cmdSave_Click")
            id = f.urId
            f.Dispose()
            AppDocumentsTests.Exec("update USERMASTER set DESIGNATION = null where USERID = @p0", id)
            Dim g As New frmUser(2, id)
            Driving(Of Form)(Sub() g.Show(), Nothing)
            Assert.Equal("555", g.txtPhone.Text)
            g.Dispose()
        Finally
            AppDocumentsTests.Exec("delete from USERGROUP where USERID = @p0", id)
            AppDocumentsTests.Exec("delete from USERMASTER where USERID = @p0", id)
        End Try
    End Sub

    ' A task's document checked out from the task form's menu (miCheckOut) while "do not show
    ' the check-out dialog" is set (ShowCheckoutForm True): it is checked out with the stored
    ' options, and no dialog opens.
    <Fact>
    Public Sub TaskFormChecksOutWithTheStoredOptions()
        AppDocumentsTests.Start()
        Dim cab() As String = Nothing
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "taskcheckout" & Guid.NewGuid().ToString("N"))
        Try
            cab = AppDocumentsTests.NewCabinet("Task checkout " & Guid.NewGuid().ToString("N").Substring(0, 8))
            AppDocumentsTests.ImportInto(AppDocumentsTests.TreePath(cab(1)), AppDocumentsTests.SourceFiles(dir))
            Dim one As String = AppDocumentsTests.FileId(cab(1), "one.txt")
            AppDocumentsTests.UseCheckoutFolder(dir & "out")
            Dim t As New frmTask("Personal", one)
            t.Show()
            t.lbDocuments.SelectedIndex = 0
            Assert.Empty(AppDocumentsTests.Answering(Sub() AppDocumentsTests.Handler(t, "miCheckOut_ItemClick")))
            t.Dispose()
            Assert.Equal("1" & strUserId, CStr(AppDocumentsTests.Scalar("select CHECKOUTFLG || coalesce(CHECKOUTBY, '') from CONTAINER where FILEID = @p0", one)))
        Finally
            If cab IsNot Nothing Then AppDocumentsTests.RemoveCabinet(cab(0))
            For Each d As String In {dir, dir & "out"}
                If IO.Directory.Exists(d) Then IO.Directory.Delete(d, True)
            Next
        End Try
    End Sub

    ' Options from the Tools menu: "start with Windows" writes the Run value with the S
    ' argument and clearing it empties the value.
    <Fact>
    Public Sub OptionsStartWithWindowsWritesTheRunValue()
        AppDocumentsTests.Start()
        ' Every Windows has this key; Mono's registry starts without it.
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
        Dim before As Object = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("DVPro")
        Try
            For Each start As Boolean In {True, False}
                Dim shown As Boolean
                Dim seen As List(Of String) = Driving(Of frmOptions)(Sub() AppDocumentsTests.Handler(objMain, "mnuOptions_ItemClick", New DevExpress.XtraBars.ItemClickEventArgs(Nothing, Nothing)),
                    Sub(f)
                        shown = f.cbxStartDocsvault.Checked
                        f.cbxStartDocsvault.Checked = start
                        AppDocumentsTests.Handler(f, "cmdOk_Click")
                    End Sub)
                Assert.Empty(seen)
                Assert.Equal(CStr(before) <> "", shown)
                Dim run As String = CStr(Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("DVPro"))
                Assert.Equal(If(start, Chr(34) & Application.StartupPath & "\DVPro.exe"" ""S""", ""), run)
                before = run
            Next
        Finally
            Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True).SetValue("DVPro", "")
        End Try
    End Sub

    ' Options, General: the row colours and the PDF viewer choice are written to the settings
    ' the login reads them from.
    <Fact>
    Public Sub OptionsGeneralStoresRowColoursAndPdfViewer()
        AppDocumentsTests.Start()
        ' Every Windows has this key (GeneralSettings writes the Run value first); Mono's registry starts without it.
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
        Dim before() As String = {getXml("alternateRow"), getXml("useDVPDFView")}
        Try
            Driving(Of frmOptions)(Sub() AppDocumentsTests.Handler(objMain, "mnuOptions_ItemClick", New DevExpress.XtraBars.ItemClickEventArgs(Nothing, Nothing)),
                Sub(f)
                    f.chkEvenRows.Checked = Not CBool(before(0))
                    f.chkPdfOpen.Checked = Not CBool(before(1))
                    AppDocumentsTests.Handler(f, "cmdOk_Click")
                End Sub)
            Assert.Equal({(Not CBool(before(0))).ToString(), (Not CBool(before(1))).ToString()}, {getXml("alternateRow"), getXml("useDVPDFView")})
        Finally
            editXml("alternateRow", before(0))
            editXml("useDVPDFView", before(1))
            alternateRow = CBool(before(0))
            useDVPDFView = CBool(before(1))
        End Try
    End Sub

    ' Options, Profiles: a double-click on a profile row or a property row opens it for editing.
    <Fact>
    Public Sub OptionsProfileAndPropertyOpenOnDoubleClick()
        AppDocumentsTests.Start()
        Dim f As New frmOptions
        f.Show()
        Dim opened As New List(Of String)
        Try
            f.trvOptions.FocusedNode = f.trvOptions.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).First(Function(n) n.GetDisplayText(0) = "Profiles")
            f.tcOptions.SelectedTabPageIndex = 3
            For Each g As DevExpress.XtraGrid.GridControl In {f.gdProfile, f.gdProperty}
                f.tcProfileProp.SelectedTabPageIndex = If(g Is f.gdProfile, 0, 1)
                Application.DoEvents()
                Dim v As DevExpress.XtraGrid.Views.Grid.GridView = CType(g.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                Dim y As Integer = Enumerable.Range(0, g.Height).First(Function(i) v.CalcHitInfo(New Point(g.Width \ 2, i)).HitTest.ToString() = "RowCell")
                Dim raise = Sub(name As String, e As EventArgs) GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g, New Object() {e})
                raise("OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, g.Width \ 2, y, 0))
                opened.AddRange(Driving(Of Form)(Sub() raise("OnDoubleClick", EventArgs.Empty), Nothing))
            Next
        Finally
            f.Dispose()
        End Try
        Assert.Equal({strDVTitle & " - Edit Profile", strDVTitle & " - Edit Properties"}, opened.ToArray())
    End Sub

    ' Two text properties made with frmAddProperties (NEWPROPERTY) after an empty and a taken
    ' name, then a profile holding both (frmAddProfile: ADDPROFILE, PROFILEPROPERTIES) after an
    ' empty name and an empty property list.
    <Fact>
    Public Sub ProfileIsMadeFromNewProperties()
        AppDocumentsTests.Start()
        Dim stamp As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim names() As String = {"Prop A " & stamp, "Prop B " & stamp}
        Dim profile As String = "Profile " & stamp
        Dim propIds As New List(Of String)
        Try
            For Each name As String In names
                Dim f As New frmAddProperties()
                f.Show()
                Dim seen As List(Of String) = Driving(Of Form)(
                    Sub()
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                        f.txtProperty.Text = names(0).ToLower()
                        If name = names(1) Then AppDocumentsTests.Handler(f, "cmdSave_Click")
                        f.txtProperty.Text = name
                        f.cmbData.Text = "Text"
                        AppDocumentsTests.Handler(f, "cmdSave_Click")
                    End Sub, Nothing)
                Assert.Equal(If(name = names(0), {Message("A8")}, {Message("A8"), Message("A10")}), seen.ToArray())
                f.Dispose()
                propIds.Add(CStr(AppDocumentsTests.Scalar("select PROPERTYID from PROPERTIES where PROPERTYNAME = @p0 and DATATYPE = 'Text'", name)))
                Assert.Matches("^PR\d{4}$", propIds.Last())
            Next

            Dim p As New frmAddProfile()
            p.Show()
            Dim refused As List(Of String) = Driving(Of Form)(
                Sub()
                    AppDocumentsTests.Handler(p, "cmdSave_Click")
                    p.txtProfile.Text = profile
                    AppDocumentsTests.Handler(p, "cmdSave_Click")
                    p.gvAvailProp.ClearSelection()
                    For i As Integer = 0 To p.gvAvailProp.RowCount - 1
                        If propIds.Contains(CStr(p.gvAvailProp.GetRowCellValue(i, "PROPERTYID"))) Then p.gvAvailProp.SelectRow(i)
                    Next
                    AppDocumentsTests.Handler(p, "cmdAdd_Click")
                    AppDocumentsTests.Handler(p, "cmdSave_Click")
                End Sub, Nothing)
            p.Dispose()
            Assert.Equal({Message("A12"), Message("A13")}, refused.ToArray())
            Dim profId As String = CStr(AppDocumentsTests.Scalar("select PROFILEID from PROFILE where PROFILENAME = @p0", profile))
            Assert.NotNull(profId)
            Assert.Equal(2, CInt(AppDocumentsTests.Scalar("select count(*) from PROFILEPROPERTIES where PROFILEID = @p0 and PROPERTYID in (@p1, @p2)", profId, propIds(0), propIds(1))))
        Finally
            AppDocumentsTests.Exec("delete from PROFILEPROPERTIES where PROFILEID in (select PROFILEID from PROFILE where PROFILENAME = @p0)", profile)
            AppDocumentsTests.Exec("delete from PROFILE where PROFILENAME = @p0", profile)
            For Each name As String In names
                AppDocumentsTests.Exec("delete from PROPERTIES where PROPERTYNAME = @p0", name)
            Next
        End Try
    End Sub

    ' A profile edit the database refuses (a name longer than PROFILE holds, after its properties
    ' were taken off) says so and keeps the dialog open; saved again with a shorter name, the
    ' profile gets its property back.
    <Fact>
    Public Sub ProfileEditThatFailsStaysOpenAndSavesOnTheNextTry()
        AppDocumentsTests.Start()
        Dim stamp As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim profId As String = "PF" & stamp.Substring(0, 4), propId As String = "PR" & stamp.Substring(4, 4)
        Try
            AppDocumentsTests.Exec("insert into PROPERTIES (PROPERTYID, PROPERTYNAME, PROPERTYDESC, DATATYPE) values (@p0, @p1, '', 'Text')", propId, "Prop " & stamp)
            AppDocumentsTests.Exec("insert into PROFILE (PROFILEID, PROFILENAME, PROFILEDESC) values (@p0, @p1, '')", profId, "Profile " & stamp)
            AppDocumentsTests.Exec("insert into PROFILEPROPERTIES (PROFILEID, PROPERTYID, REQUIREDFIELD, DEFAULTVALUE) values (@p0, @p1, '0', '')", profId, propId)
            Dim p As New frmAddProfile(1, profId)
            p.Show()
            Dim seen As List(Of String) = Driving(Of Form)(
                Sub()
                    p.txtProfile.Text = New String("L"c, 150)
                    AppDocumentsTests.Handler(p, "cmdSave_Click")
                End Sub, Nothing)
            Assert.NotEmpty(seen)
            Assert.False(p.IsDisposed)
            p.txtProfile.Text = "Profile " & stamp & " renamed"
            AppDocumentsTests.Handler(p, "cmdSave_Click")
            Assert.True(p.IsDisposed)
            Assert.Equal("Profile " & stamp & " renamed", AppDocumentsTests.Scalar("select PROFILENAME from PROFILE where PROFILEID = @p0", profId))
            Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select count(*) from PROFILEPROPERTIES where PROFILEID = @p0 and PROPERTYID = @p1", profId, propId)))
        Finally
            AppDocumentsTests.Exec("delete from PROFILEPROPERTIES where PROFILEID = @p0", profId)
            AppDocumentsTests.Exec("delete from PROFILE where PROFILEID = @p0", profId)
            AppDocumentsTests.Exec("delete from PROPERTIES where PROPERTYID = @p0", propId)
        End Try
    End Sub

    ' The change-password form refuses an empty or wrong old password and leaves the stored
    ' one as it was.
    <Fact>
    Public Sub ChangePasswordRefusesAWrongOldPassword()
        AppDocumentsTests.Start()
        Dim before As Object = AppDocumentsTests.Scalar("select PASSWARD from USERMASTER where USERID = @p0", strUserId)
        Dim f As New frmChangePassword(strUserId)
        f.Show()
        Dim seen As List(Of String) = Driving(Of Form)(
            Sub()
                AppDocumentsTests.Handler(f, "cmdOk_Click")
                f.txtPass.Text = "not the password " & Guid.NewGuid().ToString("N")
                f.txtNew.Text = "n1"
                f.txtCon.Text = "n1"
                AppDocumentsTests.Handler(f, "cmdOk_Click")
            End Sub, Nothing)
        f.Dispose()
        Assert.Equal({Message("A3"), Message("A5")}, seen.ToArray())
        Assert.Equal(before, AppDocumentsTests.Scalar("select PASSWARD from USERMASTER where USERID = @p0", strUserId))
    End Sub

    ' Purge (Options, Others: frmPurgeFiles) asks for the date before anything is purged.
    <Fact>
    Public Sub PurgeAsksForTheDateFirst()
        AppDocumentsTests.Start()
        Dim f As New frmPurgeFiles
        f.Show()
        Dim seen As List(Of String) = Driving(Of Form)(Sub() AppDocumentsTests.Handler(f, "btnPurge_Click"), Nothing)
        f.Dispose()
        Assert.Equal({"Please specify date."}, seen.ToArray())
    End Sub

    ' Activate Melranex OCR from the Help menu opens the OCR registration; a key of the wrong
    ' form or failing the checks is refused before any request, and no OCR key is written.
    <Fact>
    Public Sub OcrActivationRefusesKeysThatFailTheChecks()
        AppDocumentsTests.Start()
        Dim before As Object = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKEY")
        Dim keys() As String = {"", "ABCDE-12345", "AAAAA-BBBBB-CCCCC-DDDDD-EEEEE"}
        Dim seen As List(Of String) = Driving(Of frmOCRRegister)(Sub() AppDocumentsTests.Handler(objMain, "mnuActivateMelranexOCR_ItemClick", New DevExpress.XtraBars.ItemClickEventArgs(Nothing, Nothing)),
            Sub(f)
                For Each key As String In keys
                    f.txtOCR.Text = key
                    AppDocumentsTests.Handler(f, "btnActivate_Click")
                Next
                f.Close()
            End Sub)
        Assert.Equal({"Invalid License Key", "Invalid License Key", "Invalid License Key"}, seen.ToArray())
        Assert.Equal(before, Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKEY"))
    End Sub

    ' About from the Help menu names the installed version and, behind the licence check,
    ' shows the copy and its OCR as unregistered.
    <Fact>
    Public Sub AboutShowsTheVersionAndAnUnregisteredCopy()
        AppDocumentsTests.Start()
        Dim texts As New List(Of String)
        Dim seen As List(Of String) = Driving(Of frmAbout)(Sub() AppDocumentsTests.Handler(objMain, "mnuAbout_ItemClick", New DevExpress.XtraBars.ItemClickEventArgs(Nothing, Nothing)),
            Sub(f)
                texts.AddRange({f.lblAbout.Text, f.lblKey.Text, f.lbllicenseTo.Text, f.lblOCRkEy.Text})
                AppDocumentsTests.Handler(f, "cmdClose_Click")
            End Sub)
        Assert.Empty(seen)
        Assert.Contains("Edition – V " & CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version")), texts(0))
        Assert.Equal({"Unregistered", "Unregistered", "Unregistered"}, texts.Skip(1).ToArray())
    End Sub

    ' The Firebird password prompt (frmDBpwd) asks for the Firebird folder, refuses a folder
    ' without the server and stores no password.
    <Fact>
    Public Sub FirebirdPasswordPromptChecksTheFirebirdFolder()
        AppDocumentsTests.Start()
        Dim before As Object = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd")
        Dim f As New frmDBpwd()
        f.Show()
        Dim seen As List(Of String) = Driving(Of Form)(
            Sub()
                AppDocumentsTests.Handler(f, "cmdOK_Click")
                f.txtFirePath.Text = IO.Path.GetTempPath()
                f.txtpwd.Text = "masterkey"
                AppDocumentsTests.Handler(f, "cmdOK_Click")
            End Sub, Nothing)
        f.Dispose()
        Assert.Equal({"Please specify the Firebird folder path", "Please specify the correct Firebird folder path"}, seen.ToArray())
        Assert.Equal(before, Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd"))
    End Sub

    ' The password saved in frmDBpwd (Firebird folder with bin\fbserver.exe and a database that
    ' opens) is the one the login of the next start decrypts: it logs in without the prompt.
    <Fact>
    Public Sub FirebirdPasswordSavedInThePromptLogsInAtTheNextStart()
        AppDocumentsTests.Start()
        Dim key As String = "Software\Melranex\DVPro"
        Dim before() As Object = {Registry.CurrentUser.OpenSubKey(key).GetValue("DBpwd"), Registry.LocalMachine.OpenSubKey(key).GetValue("DBpwd")}
        Dim fbDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "fb" & Guid.NewGuid().ToString("N").Substring(0, 8))
        ' The server takes "<folder>\DVPro.fdb" as its file name.
        Dim fbDb As String = "Server=" & strServerName & ";User=SYSDBA;Password=masterkey;Database=" & fbDir & "\DVPro.fdb"
        Dim prompted As Boolean
        Try
            IO.Directory.CreateDirectory(IO.Path.Combine(fbDir, "bin"))
            IO.File.WriteAllText(IO.Path.Combine(fbDir, "bin", "fbserver.exe"), "")
            IO.File.WriteAllText(IO.Path.Combine(fbDir, "DVPro.fdb"), "")
            FirebirdSql.Data.FirebirdClient.FbConnection.CreateDatabase(fbDb)
            Dim f As New frmDBpwd(strDocsLocation & "Tab")
            f.Show()
            f.txtFirePath.Text = fbDir
            f.txtpwd.Text = "masterkey"
            AppDocumentsTests.Handler(f, "cmdOK_Click")
            Assert.Equal(DialogResult.OK, f.DialogResult)
            f.Dispose()
            ' A prompt here would mean the saved password does not decrypt: the right one is put back to end it.
            Driving(Of frmDBpwd)(Sub() Assert.True(ServerLogin(False, False)),
                Sub(p)
                    prompted = True
                    Registry.CurrentUser.OpenSubKey(key, True).SetValue("DBpwd", before(0))
                    p.DialogResult = DialogResult.OK
                End Sub)
            Assert.False(prompted)
            Assert.True(objDB.blnConOpen)
        Finally
            Registry.CurrentUser.OpenSubKey(key, True).SetValue("DBpwd", before(0))
            Registry.LocalMachine.OpenSubKey(key, True).SetValue("DBpwd", before(1))
            Try
                FirebirdSql.Data.FirebirdClient.FbConnection.DropDatabase(fbDb)
            Catch ex As Exception
            End Try
            IO.Directory.Delete(fbDir, True)
        End Try
    End Sub


    ' Options, Check In/Out: moving the checkout folder twice in one session moves only its
    ' ZenvaVan folder; the folder chosen first keeps its other files.
    <Fact>
    Public Sub CheckoutFolderMovedTwiceKeepsTheChosenFolder()
        AppDocumentsTests.Start()
        Dim before As String = getXml("CheckoutPath")
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), "co" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Dim a As String = root & "\A\"
        Dim b As String = root & "\B\"
        IO.Directory.CreateDirectory(a & "ZenvaVan")
        IO.Directory.CreateDirectory(b)
        IO.File.WriteAllText(a & "ZenvaVan\out.txt", "x")
        IO.File.WriteAllText(b & "keep.txt", "k")
        editXml("CheckoutPath", a & "ZenvaVan\")
        Dim f As New frmOptions
        f.Show()
        Try
            Dim save As Reflection.MethodInfo = GetType(frmOptions).GetMethod("UpdateCheckoutCheckin", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            For Each target As String In {b, a}
                f.txtChkFld.Text = target
                save.Invoke(f, Nothing)
            Next
            Assert.True(IO.File.Exists(b & "keep.txt"))
            Assert.True(IO.File.Exists(a & "ZenvaVan\out.txt"))
            Assert.Equal(a & "ZenvaVan\", getXml("CheckoutPath"))
        Finally
            f.Dispose()
            editXml("CheckoutPath", before)
            If IO.Directory.Exists(root) Then IO.Directory.Delete(root, True)
        End Try
    End Sub

    ' Options, Indexing: ticking "disable indexing" checks the rights to change Windows Search but
    ' leaves its crawl scopes as they were: a folder the user included stays in, no c:\temp rule.
    <Fact>
    Public Sub DisableIndexingTickKeepsTheSearchScopes()
        AppDocumentsTests.Start()
        Dim scopes As Microsoft.Search.Interop.CSearchCrawlScopeManager = New Microsoft.Search.Interop.CSearchManager().GetCatalog("SystemIndex").GetCrawlScopeManager()
        Dim mine As String = "file:///" & IO.Path.GetTempPath() & "scope" & Guid.NewGuid().ToString("N").Substring(0, 8) & "/"
        Dim f As New frmOptions
        f.Show()
        Try
            scopes.AddUserScopeRule(mine, 1, 1, 1)
            f.chkIndex_Disable.Checked = Not f.chkIndex_Disable.Checked
            Assert.Equal(1, scopes.IncludedInCrawlScope(mine))
            Assert.Equal(0, scopes.IncludedInCrawlScope("c:\temp"))
        Finally
            f.Dispose()
            scopes.RemoveScopeRule(mine)
        End Try
    End Sub
End Class
