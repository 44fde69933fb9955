' Handles the main form's task commands: new, edit, delete, toggling priority and toggling done,
' plus a tab-click handler and two recursive tree searches. Each command reads the focused row of
' gvActiveView and stores its TASKID in the shared strTaskId. It then hands the change to a new
' clsTaskManipulation object and finally calls setFocus to re-select the row whose TASKID equals
' strTaskId. The tree searches share the form-level blnFind and fNode and never set blnFind back
' to False, so a caller must clear it before each new search. Every handler logs exceptions with
' WriteLog and shows them in a message box only when show_error is True.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList.Nodes
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "New Task"
    ''' <summary>
    ''' Acts only when the selected tab's Tag is "&lt;New Tab&gt;"; if that Tag is Nothing, ToString
    ''' throws and the Catch below logs the error.
    ''' </summary>
    Private Sub tcMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcmain.Click
        Try
            If tcmain.SelectedTabPage.Tag.ToString = "<New Tab>" Then
                LCMenuEnableDisable("EX", "E", "S")
                ' Only the Task module turns off its task buttons here; the Search branch leaves
                ' every button as it is.
                If strModule = "Task" Then
                    tbtnNewTask.Enabled = False
                    tbtnEditTask.Enabled = False
                    tbtnDeleteTask.Enabled = False
                    tbtnMarkDone.Enabled = False
                    tbtnPriority.Enabled = False
                    tbtnFileTask.Enabled = False
                ElseIf strModule = "Search" Then

                End If
                ' Print and Select All are disabled on this tab whatever the module.
                mnuPrint.Enabled = False
                mnuSelectAll.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Wired to both the toolbar button and the menu item, so either one runs the same
    ''' add-and-refocus sequence.
    ''' </summary>
    Private Sub tbtnNewTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNewTask.ItemClick, miNewTask.ItemClick
        Dim dt As DataTable
        Dim objTaskManip As clsTaskManipulation
        Try
            ' On an empty view strTaskId keeps its earlier value, and setFocus later looks for
            ' that older ID.
            If gvActiveView.RowCount <> 0 Then
                strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            End If
            Dim cntrl As Control
            ' If the tab holds several GridControls, dt ends up with the last one's DataSource; a
            ' DataSource that is not a DataTable makes CType throw into the Catch.
            For Each cntrl In tcmain.SelectedTabPage.Controls
                If TypeOf cntrl Is GridControl Then
                    Dim grd As DevExpress.XtraGrid.GridControl = CType(cntrl, GridControl)
                    dt = CType(grd.DataSource, DataTable)
                End If
            Next
            objTaskManip = New clsTaskManipulation(Nothing, Nothing)
            objTaskManip.AddTask()
            ' Exactly one row after the add (for example, the first task in an empty list)
            ' re-enables every toolbar item tagged "Task", undoing what the delete handler
            ' disables when the view becomes empty.
            If gvActiveView.RowCount = 1 Then
                Dim barItemLink1 As BarItemLink
                For Each barItemLink1 In tbMain.ItemLinks
                    If barItemLink1.Item.Tag = "Task" Then
                        barItemLink1.Item.Enabled = True
                    End If
                Next
            End If
            ' setFocus searches for whatever strTaskId holds once AddTask has returned.
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objTaskManip = Nothing
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Scans row indexes 0 to RowCount-1 and focuses the first row whose TASKID equals strTaskId;
    ''' with no match, focus stays where it was. For example, with TASKIDs "TK1" and "TR7" and
    ''' strTaskId "TR7", row 1 gets focus.
    ''' </summary>
    Public Sub setFocus()
        Try
            Dim I As Integer
            ' gvActiveView is searched while trvTask is visible; otherwise gvTasks is searched.
            If trvTask.Visible Then
                For I = 0 To gvActiveView.RowCount - 1
                    If gvActiveView.GetRowCellValue(I, "TASKID") = strTaskId Then
                        gvActiveView.FocusedRowHandle = I
                        Exit For
                    End If
                Next
            Else
                For I = 0 To gvTasks.RowCount - 1
                    If gvTasks.GetRowCellValue(I, "TASKID") = strTaskId Then
                        gvTasks.FocusedRowHandle = I
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#Region "Edit Task"
    ''' <summary>
    ''' The TableName of the tab's grid data chooses the branch; any other table name only runs
    ''' setFocus.
    ''' </summary>
    Private Sub tbtnEditTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnEditTask.ItemClick, miEditTask.ItemClick
        Dim dt As DataTable
        Dim objTaskManip As clsTaskManipulation
        Dim status1 As String
        Try
            Dim cntrl As Control
            For Each cntrl In tcmain.SelectedTabPage.Controls
                If TypeOf cntrl Is GridControl Then
                    Dim grd As GridControl = CType(cntrl, GridControl)
                    dt = CType(grd.DataSource, DataTable)
                End If
            Next
            ' strTaskId is read before the branch so that the database lookups and setFocus all
            ' use the same ID.
            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            Select Case dt.TableName
                Case "Task In"
                    objTaskManip = New clsTaskManipulation(Nothing, Nothing)
                    ' An incoming task still flagged "Y" is marked read through the mark_read_task
                    ' procedure before editing. The data source, indicators, notify icon and tree
                    ' are then refreshed so they match.
                    If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "NEWTASKFLAG") = "Y" Then
                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Clear()
                        arrValue.Clear()
                        arrParam.Add("taskid")
                        arrValue.Add(strTaskId)
                        objDB.storeProcedureNonQuery("mark_read_task", arrParam, arrValue)
                        objTaskManip.RefreshDataSource()
                        GetTaskIndicators()
                        CheckNotifyIcon()
                        trvTask.Refresh()
                    End If
                    ' The stored status is read from taskrouting with single quotes doubled. A
                    ' result other than "-1" is written into the grid row first and passed to
                    ' EditTask; "-1" falls back to the STATUS already in the grid.
                    status1 = objDB.cmdExecuteScalar("select status from taskrouting where taskid='" & Replace(strTaskId, "'", "''") & "'", False)
                    If status1 <> "-1" Then
                        gvActiveView.SetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS", status1)
                        objTaskManip.EditTask(status1)
                    Else
                        objTaskManip.EditTask(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS"))
                    End If

                ' Outgoing tasks take the same status lookup but skip the mark-read step.
                Case "Task Out"
                    objTaskManip = New clsTaskManipulation(Nothing, Nothing)
                    status1 = objDB.cmdExecuteScalar("select status from taskrouting where taskid='" & Replace(strTaskId, "'", "''") & "'", False)
                    If status1 <> "-1" Then
                        gvActiveView.SetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS", status1)
                        objTaskManip.EditTask(status1)
                    Else
                        objTaskManip.EditTask(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS"))
                    End If

                ' Personal tasks take their status from the grid alone, with no database lookup.
                Case "Personal"
                    objTaskManip = New clsTaskManipulation(Nothing, Nothing)
                    objTaskManip.EditTask(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS"))
            End Select
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The shared parameter lists are released so that later callers start from new lists.
            arrParam = Nothing
            arrValue = Nothing
            If show_error = True Then
                objTaskManip = Nothing
            End If
        End Try
    End Sub
#End Region

#Region "Delete Task"
    ''' <summary>
    ''' DeleteTask(False) is used when any of three tests holds: RECURRENCE is DBNull, the second
    ''' root node of trvTask is selected, or STATUS is "D". Otherwise DeleteTask(True) is used; for
    ''' example, a pending recurring task under any other node. Because Or evaluates every test,
    ''' Nodes(1) is always read and throws if the tree has fewer than two root nodes.
    ''' </summary>
    Private Sub tbtnDeleteTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeleteTask.ItemClick, miDeleteTask.ItemClick
        Dim frm As frmYesNo
        Dim objTaskManip As clsTaskManipulation
        Try
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "RECURRENCE") Is DBNull.Value Or trvTask.Nodes(1).Selected = True Or gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS") = "D" Then
                ' Both branches show the same TopMost confirmation, and nothing is deleted unless
                ' the answer is Yes.
                frm = New frmYesNo("Task", Nothing, Nothing, False, "")
                frm.TopMost = True
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    objTaskManip = New clsTaskManipulation(Nothing, Nothing)
                    objTaskManip.DeleteTask(False)
                End If
            Else
                frm = New frmYesNo("Task", Nothing, Nothing, False, "")
                frm.TopMost = True
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    objTaskManip = New clsTaskManipulation(Nothing, Nothing)
                    objTaskManip.DeleteTask(True)
                End If
            End If
            ' Once the view is empty, every "Task"-tagged toolbar item is disabled except New
            ' Task, so a task can still be added.
            If gvActiveView.RowCount = 0 Then
                Dim barItemLink1 As BarItemLink
                For Each barItemLink1 In tbMain.ItemLinks
                    If barItemLink1.Item.Tag = "Task" And Not barItemLink1.Item.Name = "tbtnNewTask" Then
                        barItemLink1.Item.Enabled = False
                    End If
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objTaskManip = Nothing
        End Try
    End Sub
#End Region

#Region "Change Task Priority"
    ''' <summary>
    ''' Toggles priority: "H" becomes "N", and any other value, including an empty cell, becomes
    ''' "H".
    ''' </summary>
    Private Sub tbtnPriority_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPriority.ItemClick, miPriority.ItemClick
        Dim dt As DataTable
        Dim objTaskManip As clsTaskManipulation
        Try
            Dim cntrl As Control
            For Each cntrl In tcmain.SelectedTabPage.Controls
                If TypeOf cntrl Is GridControl Then
                    Dim grd As DevExpress.XtraGrid.GridControl = CType(cntrl, GridControl)
                    dt = CType(grd.DataSource, DataTable)
                End If
            Next
            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            objTaskManip = New clsTaskManipulation(Nothing, Nothing)
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "PRIORITY") = "H" Then
                objTaskManip.SetPriority("N"c)
                ' The event records the new priority value ("N" here, "H" in the other branch).
                AddSystemTaskEvent(SystemTaskEvent.ChangePriority, strTaskId, "", "", "N", "", "D", "", "", "")
                ' Notifications go out only for task IDs starting with "TR". The current user's
                ' role picks the recipient: an owner notifies the row's USERID, and anyone else
                ' notifies OWNERID.
                If gvActiveView.RowCount > 0 And strTaskId.StartsWith("TR") Then
                    If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                        CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, "Priority changed from High to Normal by " & strUserName, SystemNoficationType.NewEvent)
                    Else
                        CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, "Priority changed from High to Normal by " & strUserName, SystemNoficationType.NewEvent)
                    End If
                End If
            Else
                ' Non-high tasks are raised to "H", followed by the matching event and the
                ' Normal-to-High notification.
                objTaskManip.SetPriority("H"c)
                AddSystemTaskEvent(SystemTaskEvent.ChangePriority, strTaskId, "", "", "H", "", "D", "", "", "")
                If gvActiveView.RowCount > 0 And strTaskId.StartsWith("TR") Then
                    If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                        CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, "Priority changed from Normal to High by " & strUserName, SystemNoficationType.NewEvent)
                    Else
                        CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, "Priority changed from Normal to High by " & strUserName, SystemNoficationType.NewEvent)
                    End If

                End If
            End If
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objTaskManip = Nothing
        End Try
    End Sub
#End Region
#Region "Find Node Public Function set and get Value"
    ''' <summary>
    ''' Depth-first search for the node whose "Path" value equals strIDPath. The result is kept in
    ''' the shared fNode and blnFind, and the return value is always fNode. If blnFind is already
    ''' True, the earlier fNode comes back without any search. If nothing matches, whatever fNode
    ''' held before is returned.
    ''' </summary>
    Public Function FindNodeDV(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal strIDPath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            If blnFind = True Then
                FindNodeDV = fNode
                Exit Function
            Else
                If parNode.GetValue("Path") = strIDPath Then
                    blnFind = True
                    fNode = parNode
                    FindNodeDV = fNode
                    Exit Function
                Else
                    Dim CurrentNode As TreeListNode
                    For Each CurrentNode In parNode.Nodes
                        ' A leaf child is compared directly. A child with its own children is
                        ' searched by the recursive call, which tests that child's own Path first.
                        If CurrentNode.FirstNode Is Nothing Then
                            If CurrentNode.GetValue("Path") = strIDPath Then
                                fNode = CurrentNode
                                blnFind = True
                                Exit For
                            End If
                        Else
                            ' The recursive return value is ignored; a hit shows up through
                            ' blnFind and fNode, which stops the loop at every level above.
                            FindNodeDV(CurrentNode, strIDPath)
                            If blnFind = True Then
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            FindNodeDV = fNode
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same search as FindNodeDV, with the selected tab's Tag as the target Path; it depends on the
    ''' same shared blnFind and fNode state.
    ''' </summary>
    Public Function FindNodeLC(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            If blnFind = True Then
                FindNodeLC = fNode
                Exit Function
            Else
                ' Path and Tag are compared through late-bound equality, because Tag is an Object.
                If parNode.GetValue("Path") = tcmain.SelectedTabPage.Tag Then
                    blnFind = True
                    fNode = parNode
                    FindNodeLC = fNode
                    Exit Function
                Else
                    Dim CurrentNode As TreeListNode
                    For Each CurrentNode In parNode.Nodes
                        If CurrentNode.FirstNode Is Nothing Then
                            If CurrentNode.GetValue("Path") = tcmain.SelectedTabPage.Tag Then
                                fNode = CurrentNode
                                blnFind = True
                                Exit For
                            End If
                        Else
                            FindNodeLC(CurrentNode)
                            If blnFind = True Then
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            FindNodeLC = fNode
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
#End Region


#Region "Mark as Done"
    ''' <summary>
    ''' Toggles completion: STATUS "C" becomes "D", and any other status becomes "C". For example, a
    ''' row with STATUS "C" logs MarkDone, sends "Marked as completed", then calls SetStatus("D").
    ''' </summary>
    Private Sub tbtnMarkDone_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMarkDone.ItemClick, miMarkDone.ItemClick
        Dim dt As DataTable
        Dim objTaskManip As clsTaskManipulation
        Dim newflag As String
        Try
            Dim cntrl As Control
            For Each cntrl In tcmain.SelectedTabPage.Controls
                If TypeOf cntrl Is GridControl Then
                    Dim grd As DevExpress.XtraGrid.GridControl = CType(cntrl, GridControl)
                    dt = CType(grd.DataSource, DataTable)
                End If
            Next
            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            objTaskManip = New clsTaskManipulation(Nothing, Nothing)
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS") = "C" Then
                ' NEWTASKFLAG is read before the status changes, so the read-marking below uses
                ' the row's state as it was on entry.
                newflag = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "NEWTASKFLAG")
                ' IDs starting with "TK" only have their status changed; no event or notification
                ' is made for them.
                If Not strTaskId.StartsWith("TK") Then
                    AddSystemTaskEvent(SystemTaskEvent.MarkDone, strTaskId, "", "", "", "", "D", "", "", "")
                    If gvActiveView.RowCount > 0 Then
                        ' The notification goes to the other party: the row's USERID when the
                        ' current user is the owner, otherwise OWNERID.
                        If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                            CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, "Marked as completed by " & strUserName, SystemNoficationType.NewEvent)
                        Else
                            CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, "Marked as completed by " & strUserName, SystemNoficationType.NewEvent)
                            ' When a non-owner completes a task still flagged new, the
                            ' EVENTNOTIFICATION rows for that task and the row's USERID get
                            ' EVENTSTATUS 'R'.
                            If newflag = "Y" Then
                                objDB.cmdExecuteNonQuery("UPDATE EVENTNOTIFICATION SET EVENTSTATUS='R' WHERE REFID='" & Replace(strTaskId, "'", "''") & "' AND USERID='" & Replace(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            End If
                        End If

                    End If
                End If
                ' The status is written after the event and notifications, which read their values
                ' from the row as it was.
                objTaskManip.SetStatus("D"c)
            Else
                If Not strTaskId.StartsWith("TK") Then
                    ' Reopening follows the same rules with MarkUndone and a "Marked as pending"
                    ' message, but no notification rows are changed.
                    AddSystemTaskEvent(SystemTaskEvent.MarkUndone, strTaskId, "", "", "", "", "D", "", "", "")
                    If gvActiveView.RowCount > 0 Then
                        If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                            CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, "Marked as pending by " & strUserName, SystemNoficationType.NewEvent)
                        Else
                            CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, "Marked as pending by " & strUserName, SystemNoficationType.NewEvent)
                        End If

                    End If
                End If
                objTaskManip.SetStatus("C"c)
            End If
            ' The indicators are refreshed for the new status before setFocus returns focus to
            ' strTaskId's row.
            GetTaskIndicators()
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objTaskManip = Nothing
        End Try
    End Sub
#End Region

End Class
End Namespace
