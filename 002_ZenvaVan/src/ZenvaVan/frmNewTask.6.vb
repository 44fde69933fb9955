' Task-form logic for attached documents, task notes and the done/forward options. Documents are
' picked in a modal vault dialog, resolved from shortcuts, checked for rights, and added unless
' their path is already in the layoutIcon card view; removal goes through RemoveAttachment, which
' queues file names for tasks that already exist. Notes are loaded from a stored procedure into
' gvNotes and tinted by author type, and adding a note opens frmTaskNotes, may send an email
' alert, then reloads the grid. The handlers share form-level state such as strTaskId,
' strTaskType, blnNewTask, fromTaskReminder and show_error, and most of them log exceptions and
' show them only when show_error is set.
#Region "Imports"
Option Explicit On 

Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports OpenVault
Imports TaskScheduler
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Card
Imports GalbeRio

#End Region

Namespace ZenvaVan

Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Variables"

#End Region

#Region "Controls"

#End Region

#Region "lnkAddDoc_OpenLink"

    ''' <summary>
    ''' Shows the vault dialog modally, then walks the parallel arrIDPath and arrNamePath lists it
    ''' leaves filled. Each picked item is added only if the vault's security passes a read check,
    ''' or a preview check for file types the GDPicture viewer can open, and its path is not already
    ''' on a card. Denied items and duplicates are not reported one by one: flags are collected and
    ''' at most one message of each kind appears after the loop.
    ''' </summary>
    Private Sub lnkAddDoc_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkAddDoc.OpenLink
        Dim docFound As Boolean
        Dim updateDup As Boolean = True
        Dim itemidpath As String
        Dim i As Int16
        Dim strOName As String
        Dim blnDocExist As Boolean
        Dim j As Int16
        Dim strPath As String
        Try
            ' TopMost keeps the picker above other windows when this form was opened from a task
            ' reminder; the same rule is applied to the notes dialog below.
            objOpenVault = New frmOpenvault(strUserId, "TASK", "", False, "*.msg", "DV", False, False)
            If fromTaskReminder = True Then
                objOpenVault.TopMost = True
            End If
            objOpenVault.blnfile = True
            objOpenVault.Text = strDVTitleClient & " - Route Document"
            objOpenVault.btnOk.Text = "Add"
            objOpenVault.ShowDialog()
            For i = 0 To objOpenVault.arrIDPath.Count - 1
                ' The item id is the text after the last backslash, e.g. "\Folder\123" gives
                ' "123"; with no backslash LastIndexOf returns -1 and the whole string is kept.
                itemidpath = objOpenVault.arrIDPath(i).ToString.Substring(objOpenVault.arrIDPath(i).ToString.LastIndexOf("\") + 1)
                ' A shortcut (.lnk) is replaced by its target: container.linkto gives the target
                ' file id, and GetPath with "N" returns "idpath>namepath", split at the first ">".
                ' Both arrays are rewritten so the duplicate check and AddDocs work on the target;
                ' if the string has no ">", Substring throws and the Catch ends the whole loop.
                If objOpenVault.arrNamePath(i).ToString.EndsWith(".lnk") Then
                    itemidpath = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(itemidpath, "'", "''") & "'", False)
                    strPath = GetPath(itemidpath, "N")
                    objOpenVault.arrNamePath(i) = strPath.Substring(strPath.IndexOf(">") + 1)
                    objOpenVault.arrIDPath(i) = "\" & strPath.Substring(0, strPath.IndexOf(">"))
                End If
                docFound = False
                If FileFolderRight(objOpenVault.SecurityID, objOpenVault.OwnerID, RIGHT.READ, Nothing, Nothing) OrElse (CanOpenbyGDPictureViewer(IO.Path.GetExtension(objOpenVault.arrNamePath(i))) AndAlso FileFolderRight(objOpenVault.SecurityID, objOpenVault.OwnerID, RIGHT.PREVIEW, Nothing, Nothing)) Then
                    For j = 0 To layoutIcon.RowCount - 1
                        strOName = layoutIcon.GetRowCellValue(j, "FilePath").ToString
                        ' Compared with and without the leading backslash, because arrIDPath
                        ' entries carry one (see the rewrite above) while a stored FilePath may
                        ' not.
                        If strOName = objOpenVault.arrIDPath(i) Or strOName = objOpenVault.arrIDPath(i).ToString.Substring(1) Then
                            docFound = True
                        End If
                    Next
                    If docFound = False Then
                        Call AddDocs(objOpenVault.arrNamePath(i), objOpenVault.arrIDPath(i), True)
                    Else
                        blnDocExist = True
                    End If
                Else
                    updateDup = False
                End If
            Next
            ' updateDup starts True and any denied item sets it False, so A135 is shown once
            ' however many items were refused.
            If updateDup = False Then
                XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnDocExist = True Then
                XtraMessageBox.Show(Message("A141"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "SetTaskAsRead"

    ''' <summary>
    ''' Marks the task's notes as read, but only when the matching unread flag is "Y": the user-note
    ''' flag for "Task In" tasks, the owner-note flag for every other type, which is sent as "Task
    ''' Out". After the stored procedure runs, the data source, task indicators, tray icon and the
    ''' main task tree are refreshed so the read state shows everywhere.
    ''' </summary>
    Private Sub SetTaskAsRead()
        Try
            Dim arrParam As New ArrayList
            Dim arrValue As New ArrayList

            If strTaskType = "Task In" Then
                If chUserNoteFlag = "Y" Then
                    arrParam.Add("tasktype")
                    arrParam.Add("taskid")
                    arrValue.Add("Task In")
                    arrValue.Add(strTaskId)
                    objDB.storeProcedureNonQuery("mark_read_task_note", arrParam, arrValue)
                    refreshDataSource()
                    GetTaskIndicators()
                    CheckNotifyIcon()
                    objMain.trvTask.Refresh()
                End If
            Else
                If chOwnerNoteFlag = "Y" Then
                    arrParam.Clear()
                    arrValue.Clear()
                    arrParam.Add("tasktype")
                    arrParam.Add("taskid")
                    arrValue.Add("Task Out")
                    arrValue.Add(strTaskId)
                    objDB.storeProcedureNonQuery("mark_read_task_note", arrParam, arrValue)
                    refreshDataSource()
                    GetTaskIndicators()
                    CheckNotifyIcon()
                    objMain.trvTask.Refresh()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "chkMarkDone_CheckedChanged"

    ''' <summary>
    ''' Mark Done and Forward To exclude each other: checking Mark Done unchecks Forward To, whose
    ''' own handler then disables the forward user and note fields.
    ''' </summary>
    Private Sub chkMarkDone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMarkDone.CheckedChanged
        If chkMarkDone.Checked = True Then
            chkForwardTo.Checked = False
        End If
    End Sub

#End Region

#Region "chkForwardTo_CheckedChanged"

    ''' <summary>
    ''' Checking Forward To unchecks Mark Done, and that handler then does nothing because Mark Done
    ''' is now unchecked; the forward fields are usable only while this box is checked.
    ''' </summary>
    Private Sub chkForwardTo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkForwardTo.CheckedChanged
        If chkForwardTo.Checked = True Then
            chkMarkDone.Checked = False
            cmbForwardUser.Enabled = True
            txtForwardedNote.Enabled = True
        Else
            cmbForwardUser.Enabled = False
            txtForwardedNote.Enabled = False
        End If
    End Sub

#End Region

#Region "FillNotesEvents"

    ''' <summary>
    ''' Fills gvNotes from GETTASKNOTES with the task id and All = 0, binding a new table each call.
    ''' PopulateColumns rebuilds the columns from that table, so the hiding, width and format
    ''' settings must be reapplied after it every time.
    ''' </summary>
    Private Sub FillNotesEvents()
        Try
            Dim notesTable As New DataTable
            ' Uses the form-level arrParam and arrValue, replacing whatever lists they held
            ' before.
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("taskid")
            arrValue.Add(strTaskId)
            arrParam.Add("All")
            arrValue.Add(0)
            objDB.storeProcedureDataTable("GETTASKNOTES", notesTable, arrParam, arrValue, Nothing)
            gdNotes.DataSource = notesTable
            gvNotes.PopulateColumns()
            ' The note text is shown as a preview line under each row instead of as a column.
            gvNotes.PreviewFieldName = "note"
            ' VisibleIndex -1 hides the column but keeps its value readable, which
            ' gvNotes_RowStyle needs for usertype and the preview needs for note.
            gvNotes.Columns("usertype").VisibleIndex = -1
            gvNotes.Columns("note").VisibleIndex = -1
            gvNotes.Columns("notetimestamp").Width = 130
            gvNotes.Columns("notetimestamp").OptionsColumn.FixedWidth = True
            ' "g" is the general date format with short time.
            gvNotes.Columns("notetimestamp").DisplayFormat.FormatString = "g"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "gvNotes_RowStyle"

    ''' <summary>
    ''' Tints each note row by its usertype: "M" gray, "O" blue, "S" yellow, anything else keeps the
    ''' default colour. "M" and "O" are the note types passed to frmTaskNotes in btnAddnotes_Click.
    ''' </summary>
    Private Sub gvNotes_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvNotes.RowStyle
        If gvNotes.GetRowCellValue(e.RowHandle, "usertype") = "M" Then
            e.Appearance.BackColor = Color.LightGray
        ElseIf gvNotes.GetRowCellValue(e.RowHandle, "usertype") = "O" Then
            e.Appearance.BackColor = Color.LightBlue
        ElseIf gvNotes.GetRowCellValue(e.RowHandle, "usertype") = "S" Then
            e.Appearance.BackColor = Color.LightYellow
        End If
    End Sub

#End Region

#Region "layoutIcon_CustomDrawCardFieldValue"

    ''' <summary>
    ''' Outlines each field of a selected card in blue, one pixel outside its bounds: bounds (10,
    ''' 20, 50, 16) give the rectangle (9, 19, 52, 18).
    ''' </summary>
    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try
            Dim objPen As Pen
            If layoutIcon.IsRowSelected(e.RowHandle) Then
                objPen = New Pen(Color.Blue)
                e.Graphics.DrawRectangle(objPen, New Rectangle(e.Bounds.X - 1, e.Bounds.Y - 1, e.Bounds.Width + 2, e.Bounds.Height + 2))
                objPen.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "layoutIcon_DoubleClick"

    ''' <summary>
    ''' Opens the focused document with FileOpen(False) under a wait cursor, then restores the
    ''' cursor.
    ''' </summary>
    Private Sub layoutIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles layoutIcon.DoubleClick
        Try
            WaitCursor()
            Call FileOpen(False)
            DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "layoutIcon_MouseUp"

    ''' <summary>
    ''' On right-click over a card, focuses that card and sets up the document popup from the file's
    ''' checkout state. Exactly one of the three items is shown: Check Out when the file is not
    ''' checked out, Check In when it is checked out by the current user, Request Check In when
    ''' someone else holds it. Clicks that hit no card give a negative row handle and show no popup.
    ''' </summary>
    Private Sub layoutIcon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles layoutIcon.MouseUp
        Dim lInfo As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo
        Try
            If e.Button = MouseButtons.Right Then
                lInfo = layoutIcon.CalcHitInfo(New Point(e.X, e.Y))
                If lInfo.RowHandle >= 0 Then
                    Dim checkInByme, checkByother, checkOut As Boolean
                    layoutIcon.FocusedRowHandle = lInfo.RowHandle
                    Dim FN As String = layoutIcon.GetRowCellValue(lInfo.RowHandle, "FilePath")
                    ' The file id is the last segment of FilePath, the same form used by the vault
                    ' lists.
                    FN = FN.Substring(FN.LastIndexOf("\") + 1)
                    If IsCheckOut(FN) = True Then
                        If IsCheckoutByMe(FN) = True Then
                            checkInByme = True
                        Else
                            checkByother = True
                        End If
                    Else
                        checkOut = True
                    End If
                    If checkOut = True Then
                        miCheckOut.Visibility = BarItemVisibility.Always
                    Else
                        miCheckOut.Visibility = BarItemVisibility.Never
                    End If
                    If checkInByme = True Then
                        miCheckIn.Visibility = BarItemVisibility.Always
                    Else
                        miCheckIn.Visibility = BarItemVisibility.Never
                    End If
                    If checkByother = True Then
                        miRequestCheckIn.Visibility = BarItemVisibility.Always
                    Else
                        miRequestCheckIn.Visibility = BarItemVisibility.Never
                    End If
                    popupDocuments.ShowPopup(System.Windows.Forms.Cursor.Position)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

#Region "ToolTipController1_GetActiveObjectInfo"

    ''' <summary>
    ''' Supplies a tooltip only over the Icon field of a card in gdIcon, showing that card's
    ''' FileNamePath; other areas get no tooltip.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        Try
            If e.SelectedControl Is gdIcon Then
                Dim view As LayoutView = TryCast(gdIcon.GetViewAt(e.ControlMousePosition), LayoutView)
                If view IsNot Nothing Then
                    Dim hi As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo = New DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo
                    hi = view.CalcHitInfo(e.ControlMousePosition)
                    If hi.InField AndAlso hi.HitField.FieldName = "Icon" Then
                        e.Info = New DevExpress.Utils.ToolTipControlInfo(CType(hi.HitField, Object), Convert.ToString(view.GetRowCellValue(hi.RowHandle, "FileNamePath")))
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "layoutIcon_KeyDown"

    ''' <summary>
    ''' The Delete key and the Remove menu item share RemoveAttachment, so both ask for the same
    ''' confirmation.
    ''' </summary>
    Private Sub layoutIcon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles layoutIcon.KeyDown
        If e.KeyCode = Keys.Delete Then
            Try
                RemoveAttachment()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    System.Windows.Forms.MessageBox.Show(ex.ToString)
                End If
            End Try
        End If
    End Sub

#End Region

#Region "btnRemove_ItemClick"

    Private Sub btnRemove_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRemove.ItemClick
        Try
            RemoveAttachment()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "RemoveAttachment"

    ''' <summary>
    ''' Removes the selected cards after a Yes to message A139; nothing happens when no card is
    ''' selected.
    ''' </summary>
    Private Sub RemoveAttachment()
        Try
            Dim i As Int16
            If layoutIcon.SelectedRowsCount > 0 Then
                Dim dr As DialogResult = XtraMessageBox.Show(Me, Message("A139"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If dr <> System.Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
                ' Runs from the last row to the first so deleting a row does not shift rows still
                ' to be visited: with rows 0 to 3 and rows 1 and 2 selected, it visits 3, deletes
                ' 2, deletes 1, then visits 0. Going upward would move the old row 2 into slot 1
                ' after the first delete and skip it.
                For i = layoutIcon.RowCount - 1 To 0 Step -1
                    If layoutIcon.IsRowSelected(i) Then
                        ' For a task that already exists, the FileName is recorded in
                        ' EventRemoveDocList before the row is deleted, since it cannot be read
                        ' afterwards; a new task records nothing.
                        If blnNewTask = False Then
                            EventRemoveDocList.Add(layoutIcon.GetRowCellValue(i, "FileName"))
                        End If
                        layoutIcon.DeleteRow(i)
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

#End Region

#Region "btnAddnotes_Click"

    ''' <summary>
    ''' Opens the notes dialog as author type "M" for incoming tasks and "O" otherwise; the last
    ''' argument is True only for an incoming task whose new-task flag is "Y". If notes were added,
    ''' an AddNotes alert is sent, and the notes grid is reloaded in every case before the dialog is
    ''' disposed.
    ''' </summary>
    Private Sub btnAddnotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddnotes.Click, pictNotesExpand.Click
        Try
            Dim tn As frmTaskNotes
            If strTaskType = "Task In" Then
                If chNewTaskFlag = "Y" Then
                    tn = New frmTaskNotes(strTaskId, "M"c, strUserOROwnerName, chStatus, True)
                Else
                    tn = New frmTaskNotes(strTaskId, "M"c, strUserOROwnerName, chStatus, False)
                End If
            Else
                tn = New frmTaskNotes(strTaskId, "O"c, strUserOROwnerName, chStatus, False)
            End If
            If fromTaskReminder = True Then
                tn.TopMost = True
            End If
            tn.ShowDialog()
            If tn.blnNewNotes = True Then
                ' Recipients are the owner and user from taskrouting joined by a comma, e.g. owner
                ' "u1" and user "u2" give "u1,u2"; single quotes in the task id are doubled so it
                ' stays one SQL literal.
                SendTaskEmailAlert(strTaskId, objDB.cmdExecuteScalar("Select ownerid from taskrouting where taskid='" & Replace(strTaskId, "'", "''") & "'", False) & "," & objDB.cmdExecuteScalar("Select userid from taskrouting where taskid='" & Replace(strTaskId, "'", "''") & "'", False), txtTaskTitle.Text, TaskType.AddNotes, "")
            End If
            FillNotesEvents()
            tn.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "lbUsers_DoubleClick"

    ''' <summary>
    ''' Double-click reuses the add-member button handler, passing Nothing for sender and e, so that
    ''' handler must not depend on either.
    ''' </summary>
    Private Sub lbUsers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbUsers.DoubleClick
        Try
            cmdAddMember_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "lbTaskMembers_DoubleClick"

    ''' <summary>
    ''' Double-click reuses the remove-member button handler with Nothing arguments, under the same
    ''' rule as above.
    ''' </summary>
    Private Sub lbTaskMembers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTaskMembers.DoubleClick
        Try
            cmdRemoveMember_Click(Nothing, Nothing)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class

End Namespace
