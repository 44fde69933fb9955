' Extends the main form with grid and task handlers. GridSelectionMenu scans the selected rows of
' gvActiveView and folds each row's ID prefix and "Check Out" owner into a few codes. Those codes,
' the current tab and the focused tree node choose which MenuEnableDisable or
' MenuEnableDisableGrid call sets the menu state. The task handlers read the focused gvTasks row,
' store its TASKID in the shared strTaskId field, and call a new clsTaskManipulation to edit,
' delete, reprioritise or change status. Errors in most handlers are written with WriteLog and
' shown only when show_error is set.
Imports System.IO
Imports System.Net.Mail
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports System.ServiceProcess
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports GdPicture
Imports System.Runtime.InteropServices
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Nothing is returned; the result is the menu state. strMultipleSelect, strFolder, strTemp and
    ''' strVersion start as Nothing and are built up row by row. strVersion is a String, so the
    ''' numeric codes given to it are stored as text and compared later against "0" to "3".
    ''' </summary>
    Public Sub GridSelectionMenu(Optional ByVal blnRight As Boolean = False, Optional ByVal strMod As String = "E", Optional ByVal strVer As String = "N", Optional ByVal blnEMRow As Boolean = False)
        Try

            Dim strMultipleSelect As String
            Dim intRow As Integer
            Dim intcol As Integer
            Dim strTemp As String
            Dim strVersion As String
            Dim strFolder As String
            ' The Task module has its own handlers below, so no grid menu is computed for it.
            If strModule = "Task" Then
                Exit Sub
            End If
            ' "M" means more than one selected row. With zero or one selected row the value is
            ' "S", so the empty-selection checks below always see "S".
            If gvActiveView.SelectedRowsCount > 1 Then
                strMultipleSelect = "M"
            Else
                strMultipleSelect = "S"
            End If
            ' Only the "F" mode touches tbtnSaveSearch. The button is enabled only when no saved
            ' search is active, the current tab has controls, and blnSearchThread is True, which
            ' cmdStop_Click sets.
            If strMod = "F" Then
                If blnSaveSearch = False Then
                    If objMain.tcmain.SelectedTabPage.Controls.Count > 0 Then
                        If blnSearchThread = True Then
                            tbtnSaveSearch.Enabled = True
                        Else
                            tbtnSaveSearch.Enabled = False
                        End If
                    Else
                        tbtnSaveSearch.Enabled = False
                    End If
                End If

            End If
            ' The focused row is a placeholder without an ID and nothing is selected. Unless
            ' blnEMRow asks to go on, the menu gets the "DD" state and the method ends.
            If gvActiveView.SelectedRowsCount = 0 Then
                If gvActiveView.GetFocusedRowCellValue("ID") Is DBNull.Value Then
                    If strMultipleSelect = "S" Then
                        If blnEMRow = False Then
                            MenuEnableDisable("DD", "S", 0, 0, "G", "E", "N")
                            Exit Sub
                        End If
                    End If

                End If
            End If
            ' Workflow mode folds each selected row's Tag into strFolder: "b" rows give "O", "c"
            ' rows give "V", and the first mix of the two gives "M" and stops the scan. For
            ' example, tags b, b, c give O, O, then M. Rows with other tags leave strFolder
            ' unchanged.
            If strMod = "WF" Then
                If gvActiveView.SelectedRowsCount > 0 Then
                    For Each intRow In gvActiveView.GetSelectedRows
                        If gvActiveView.GetRowCellValue(intRow, "Tag") = "b" Then
                            If strFolder = Nothing Or strFolder = "O" Then
                                strFolder = "O"
                            ElseIf strFolder = "V" Then
                                strFolder = "M"
                                Exit For
                            End If
                        ElseIf gvActiveView.GetRowCellValue(intRow, "Tag") = "c" Then
                            If strFolder = Nothing Or strFolder = "V" Then
                                strFolder = "V"
                            ElseIf strFolder = "O" Then
                                strFolder = "M"
                                Exit For
                            End If
                        End If

                    Next
                    ' The fifth-from-last argument is "X" for a multi-row selection and "N" for a
                    ' single row. Both calls end the method, so workflow rows never reach the file
                    ' and folder scan.
                    If gvActiveView.GetSelectedRows.Count > 1 Then
                        MenuEnableDisableGrid("WF", "S", 0, 0, Nothing, "X", strFolder)
                        Exit Sub
                    Else
                        MenuEnableDisableGrid("WF", "S", 0, 0, Nothing, "N", strFolder)
                        Exit Sub
                    End If
                End If
            Else
                If gvActiveView.SelectedRowsCount > 0 Then
                    ' When the first selected row has no ID, this returns early like the
                    ' empty-selection check above.
                    If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID") Is DBNull.Value Then
                        If strMultipleSelect = "S" Then
                            If blnEMRow = False Then
                                MenuEnableDisable("DD", "S", 0, 0, "G", "E", "N")
                                Exit Sub
                            End If
                        End If

                    End If
                End If
            End If

            ' After this loop, intcol keeps the handle of the last selected row, and the calls
            ' below read LinkTo, ID and Name from that row only.
            If gvActiveView.GetSelectedRows IsNot Nothing Then
                For Each intcol In gvActiveView.GetSelectedRows
                    ' A row whose ID is Nothing ends the method with no menu update at all.
                    If gvActiveView.GetRowCellValue(intcol, "ID") Is Nothing Then
                        Exit Sub
                    End If

                    If gvActiveView.GetRowCellValue(intcol, "ID").ToString <> "" Then
                        ' The length check guards Substring(0, 2), which would throw on a
                        ' one-character ID.
                        If gvActiveView.GetRowCellValue(intcol, "ID").ToString.Length > 1 Then
                            ' An ID starting with "DR" sets the menu here, but there is no Exit,
                            ' so the scan goes on. If any FD or FL rows are also selected, the
                            ' calls after the loop can override this state.
                            If gvActiveView.GetRowCellValue(intcol, "ID").ToString.Substring(0, 2) = "DR" Then
                                If blnRight = False Then
                                    MenuEnableDisable("DV", strMultipleSelect, 5, "0", "G", "E", "N")
                                Else
                                    MenuEnableDisableGrid("DR", strMultipleSelect, 0, "0", Nothing, "N", "E")
                                End If

                            End If

                            If Not gvActiveView.GetRowCellValue(intcol, "ID") Is DBNull.Value Then
                                ' strTemp records the kind of item selected: "FD" if only FD rows
                                ' are seen, "FL" if only FL rows are seen, and "MF" once both have
                                ' appeared. "MF" then stays, since no branch changes it.
                                If gvActiveView.GetRowCellValue(intcol, "ID").ToString.Substring(0, 2) = "FD" Then
                                    'Creating File & Folder Permission
                                    If strTemp = Nothing Or strTemp = "FD" Then
                                        strTemp = "FD"
                                    ElseIf strTemp = "FL" Then
                                        strTemp = "MF"
                                    End If
                                    ' strVersion merges check-out states. "0" means none of the
                                    ' rows is checked out, "1" means all are checked out to
                                    ' strUserId, and "2" means all are checked out to someone
                                    ' else. "3" means a mix of free and own rows, and "4" means a
                                    ' mix that includes another user's rows. For example, free,
                                    ' own, other gives 0, 3, 4. "4" matches no branch, so it
                                    ' stays.
                                    If gvActiveView.GetRowCellValue(intcol, "Check Out").ToString = "" Then
                                        If strVersion = Nothing Or strVersion = "0" Then
                                            strVersion = 0
                                        ElseIf strVersion = "1" Then
                                            strVersion = 3
                                        ElseIf strVersion = "2" Then
                                            strVersion = 4
                                        ElseIf strVersion = "3" Then
                                            strVersion = 3
                                        End If
                                    ElseIf gvActiveView.GetRowCellValue(intcol, "Check Out").ToString = strUserId Then
                                        If strVersion = "0" Then
                                            strVersion = 3
                                        ElseIf strVersion = Nothing Or strVersion = "1" Then
                                            strVersion = 1
                                        ElseIf strVersion = "2" Then
                                            strVersion = 4
                                        ElseIf strVersion = "3" Then
                                            strVersion = 3
                                        End If
                                    Else
                                        If strVersion = "0" Then
                                            strVersion = 4
                                        ElseIf strVersion = "1" Then
                                            strVersion = 4
                                        ElseIf strVersion = Nothing Or strVersion = "2" Then
                                            strVersion = 2
                                        ElseIf strVersion = "3" Then
                                            strVersion = 4
                                        End If
                                    End If

                                ElseIf gvActiveView.GetRowCellValue(intcol, "ID").ToString.Substring(0, 2) = "FL" Then
                                    'Creating File & Folder Permission
                                    If strTemp = Nothing Or strTemp = "FL" Then
                                        strTemp = "FL"
                                    ElseIf strTemp = "FD" Then
                                        strTemp = "MF"
                                    End If
                                    If gvActiveView.GetRowCellValue(intcol, "Check Out").ToString = "" Then
                                        If strVersion = Nothing Or strVersion = "0" Then
                                            strVersion = 0
                                        ElseIf strVersion = "1" Then
                                            strVersion = 3
                                        ElseIf strVersion = "2" Then
                                            strVersion = 4
                                        ElseIf strVersion = "3" Then
                                            strVersion = 3
                                        End If
                                    ElseIf gvActiveView.GetRowCellValue(intcol, "Check Out").ToString = strUserId Then
                                        If strVersion = "0" Then
                                            strVersion = 3
                                        ElseIf strVersion = Nothing Or strVersion = "1" Then
                                            strVersion = 1
                                        ElseIf strVersion = "2" Then
                                            strVersion = 4
                                        ElseIf strVersion = "3" Then
                                            strVersion = 3
                                        End If
                                    Else
                                        If strVersion = "0" Then
                                            strVersion = 4
                                        ElseIf strVersion = "1" Then
                                            strVersion = 4
                                        ElseIf strVersion = Nothing Or strVersion = "2" Then
                                            strVersion = 2
                                        ElseIf strVersion = "3" Then
                                            strVersion = 4
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' strTemp stays Nothing unless at least one FD or FL row was found. If it is Nothing,
            ' only an earlier DR or placeholder call has set the menu.
            If strTemp IsNot Nothing Then
                ' With blnRight False, MenuEnableDisable is called. With blnRight True,
                ' MenuEnableDisableGrid is called and also gets the file extension of the last
                ' row's Name. The "<Search>" tab tag switches the sixth argument of
                ' MenuEnableDisable between "E" and "F", and the last argument of the grid call in
                ' the same way.
                If blnRight = False And tcmain.SelectedTabPage.Tag <> "<Search>" Then

                    ' When the focused explorer node is tagged "DV", it takes precedence over the
                    ' row scan, and the menu gets the fixed DV state.
                    If trvExplorer.FocusedNode.Tag = "DV" And tcmain.SelectedTabPage.Tag <> "<Search>" Then
                        MenuEnableDisable("DV", "S", 5, 0, "T", "E", "N")
                    Else
                        ' A single FL row with a non-empty LinkTo passes 1 as the fourth argument
                        ' instead of 0.
                        If strMultipleSelect = "S" And strTemp = "FL" And gvActiveView.GetRowCellValue(intcol, "LinkTo").ToString <> "" Then
                            MenuEnableDisable(strTemp, strMultipleSelect, strVersion, 1, "G", "E", "N")
                        Else
                            MenuEnableDisable(strTemp, strMultipleSelect, strVersion, 0, "G", "E", "N")
                        End If

                    End If
                ElseIf blnRight = False And tcmain.SelectedTabPage.Tag = "<Search>" Then
                    If strMultipleSelect = "S" And strTemp = "FL" And gvActiveView.GetRowCellValue(intcol, "LinkTo").ToString <> "" Then
                        MenuEnableDisable(strTemp, strMultipleSelect, strVersion, 1, "G", "F", "N")
                    Else
                        ' On the search tab, an ID longer than 10 characters selects the "V"
                        ' variant; shorter IDs get "N".
                        If gvActiveView.GetRowCellValue(intcol, "ID").ToString.Length > 10 Then
                            MenuEnableDisable(strTemp, strMultipleSelect, strVersion, 0, "G", "F", "V")
                        Else
                            MenuEnableDisable(strTemp, strMultipleSelect, strVersion, 0, "G", "F", "N")
                        End If

                    End If
                ElseIf tcmain.SelectedTabPage.Tag <> "<Search>" Then
                    If strMultipleSelect = "S" And strTemp = "FL" And gvActiveView.GetRowCellValue(intcol, "LinkTo").ToString <> "" Then
                        MenuEnableDisableGrid(strTemp, strMultipleSelect, strVersion, 1, System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intcol, "Name").ToString), "N", "E")
                    Else
                        ' The same ID-length test sets the "V" or "N" argument for the grid menu
                        ' outside the search tab.
                        If gvActiveView.GetRowCellValue(intcol, "ID").ToString.Length > 10 Then
                            MenuEnableDisableGrid(strTemp, strMultipleSelect, strVersion, 0, System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intcol, "Name").ToString), "V", "E")
                        Else
                            MenuEnableDisableGrid(strTemp, strMultipleSelect, strVersion, 0, System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intcol, "Name").ToString), "N", "E")
                        End If
                    End If
                ElseIf tcmain.SelectedTabPage.Tag = "<Search>" Then
                    If strMultipleSelect = "S" And strTemp = "FL" And gvActiveView.GetRowCellValue(intcol, "LinkTo").ToString <> "" Then
                        MenuEnableDisableGrid(strTemp, strMultipleSelect, strVersion, 1, System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intcol, "Name").ToString), "N", "F")
                    Else
                        If gvActiveView.GetRowCellValue(intcol, "ID").ToString.Length > 10 Then
                            MenuEnableDisableGrid(strTemp, strMultipleSelect, strVersion, 0, System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intcol, "Name").ToString), "V", "F")
                        Else
                            MenuEnableDisableGrid(strTemp, strMultipleSelect, strVersion, 0, System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intcol, "Name").ToString), "N", "F")
                        End If
                    End If
                End If
            End If
            Exit Sub
        Catch ex As Exception
            ' The full exception text is always logged, and it is shown to the user only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub pnlButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.Resize
        ' This keeps cmdStop horizontally centred. The Double result of "/" is rounded when stored
        ' in Left, so a 201-pixel panel with a 100-pixel button gives 50.5, which is stored as 50
        ' under banker's rounding.
        cmdStop.Left = (pnlButton.Width - cmdStop.Width) / 2
    End Sub
    Private Sub cmdStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        Try
            ' Setting blnSearchThread to True also lets GridSelectionMenu enable tbtnSaveSearch in
            ' "F" mode. The image group is shown again and both search bottom panels are hidden.
            ' Any exception here is ignored without logging.
            blnSearchThread = True
            grpImage.Visible = True
            pnlsearchBottom.Visible = False
            pnlSpiltSearchBottom.Visible = False
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This one handler serves both the edit picture and a double-click on gvTasks.
    ''' </summary>
    Private Sub picEditTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picEditTask.Click, gvTasks.DoubleClick
        Dim task As clsTaskManipulation
        Try
            ' A pending right-click flag absorbs one activation and is reset here. The other task
            ' handlers exit on the flag without clearing it.
            If Mouse_RightClick = True Then
                Mouse_RightClick = False
                Exit Sub
            End If
            If gvTasks.RowCount = 0 Then Exit Sub
            ' The task methods below get no id argument; the focused TASKID is placed in the
            ' shared strTaskId field first.
            strTaskId = gvTasks.GetFocusedRowCellValue("TASKID")
            task = New clsTaskManipulation(Nothing, Nothing)
            Dim status As String
            'if task already updated and not refreshed
            status = objDB.cmdExecuteScalar("select status from taskrouting where taskid='" & Replace(strTaskId, "'", "''") & "'", False)

            ' The status is read fresh from taskrouting, with single quotes in the id doubled for
            ' the SQL literal. Any result other than "-1" is written back into the grid row and
            ' passed to EditTask; "-1" falls back to the status already shown in the grid.
            If status <> "-1" Then
                gvTasks.SetRowCellValue(gvTasks.FocusedRowHandle, "STATUS", status)
                task.EditTask(status)
            Else
                task.EditTask(gvTasks.GetRowCellValue(gvTasks.FocusedRowHandle, "STATUS"))
            End If
            ' setFocus runs after every successful edit, priority change and status change.
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            task = Nothing

        End Try
    End Sub

    Private Sub picDeleteTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDeleteTask.Click
        Dim task As clsTaskManipulation
        Try
            If Mouse_RightClick = True Then
                Exit Sub
            End If
            If gvTasks.RowCount = 0 Then Exit Sub
            ' Both outcomes of this test show the same 350 by 116 topmost confirmation dialog and
            ' call DeleteTask(False) only on Yes. Because Or does not short-circuit, both the
            ' RECURRENCE and STATUS cells are always read.
            If gvTasks.GetFocusedRowCellValue("RECURRENCE") Is DBNull.Value Or gvTasks.GetFocusedRowCellValue("STATUS") = "D" Then
                Dim objYesNo As New frmYesNo("Task", Nothing, Nothing, False, "")
                objYesNo.Width = 350
                objYesNo.Height = 116
                objYesNo.TopMost = True
                If objYesNo.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    task = New clsTaskManipulation(Nothing, Nothing)
                    task.DeleteTask(False)
                End If
            Else
                Dim objYesNo As New frmYesNo("Task", Nothing, Nothing, False, "")
                objYesNo.Width = 350
                objYesNo.Height = 116
                objYesNo.TopMost = True
                If objYesNo.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    task = New clsTaskManipulation(Nothing, Nothing)
                    task.DeleteTask(False)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            task = Nothing
        End Try
    End Sub

    Private Sub picTaskPriority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picTaskPriority.Click
        Dim task As clsTaskManipulation
        Try
            If Mouse_RightClick = True Then
                Exit Sub
            End If
            If gvTasks.RowCount = 0 Then Exit Sub
            strTaskId = gvTasks.GetFocusedRowCellValue("TASKID")
            task = New clsTaskManipulation(Nothing, Nothing)
            ' Either branch reads PRIORITY from the focused row. "H" becomes "N", and any other
            ' value, including an empty one, becomes "H".
            If trvTask.Visible Then
                Dim i As Integer = gvTasks.FocusedRowHandle
                If gvTasks.GetRowCellValue(i, "PRIORITY") = "H" Then
                    task.SetPriority("N")
                Else
                    task.SetPriority("H")
                End If
            Else
                If gvTasks.GetFocusedRowCellValue("PRIORITY") = "H" Then
                    task.SetPriority("N")
                Else
                    task.SetPriority("H")
                End If
            End If
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            task = Nothing
        End Try
    End Sub
    Private Sub picMarkDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMarkDone.Click
        Dim task As clsTaskManipulation
        Try
            If Mouse_RightClick = True Then
                Exit Sub
            End If
            If gvTasks.RowCount = 0 Then Exit Sub
            strTaskId = gvTasks.GetFocusedRowCellValue("TASKID")
            task = New clsTaskManipulation(Nothing, Nothing)
            ' The status toggles the same way: "C" becomes "D", and any other status becomes "C".
            If trvTask.Visible Then
                Dim i As Integer = gvTasks.FocusedRowHandle
                If gvTasks.GetRowCellValue(i, "STATUS") = "C" Then
                    task.setstatus("D")
                Else
                    task.setstatus("C")
                End If
            Else
                If gvTasks.GetFocusedRowCellValue("STATUS") = "C" Then
                    task.setstatus("D")
                Else
                    task.setstatus("C")
                End If
            End If
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            task = Nothing
        End Try
    End Sub

End Class
End Namespace
