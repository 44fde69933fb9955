' Handles the main form's task grid, its right-hand side panels and its search-tree events. Task
' titles are drawn by hand with an owner and priority icon, and focusing a task row sets the
' priority and completion picture buttons to offer the opposite action. Three menu check items and
' a close label show or hide the profile, notes and task panels; each saves its choice through
' editXml before SetRightPanel re-docks the panels still visible. The handlers share form-level
' state such as blnClickOnGrid, blnRename, strTaskId, strModule and preNode, and each non-empty
' handler catches its own exceptions, logs them with WriteLog and shows them only when show_error
' is set.
Imports Microsoft.VisualBasic
Imports System
Imports System.Security.Permissions
Imports System.ServiceProcess
Imports System.IO
Imports System.Data.dataview
Imports System.Windows.Forms
Imports System.Drawing.SystemIcons
Imports System.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports Microsoft.Search.Interop
Imports System.Runtime.Interopservices
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports TaskScheduler
Imports GalbeRio.ModMain
Imports DVProIPC
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Draws only the title column by hand: a 16x16 icon goes at the cell's left edge and the title
    ''' text goes to its right. Every other column is left with Handled unset, so the grid paints
    ''' those cells itself.
    ''' </summary>
    Private Sub gvTasks_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvTasks.CustomDrawCell
        Try


            Dim r As RectangleF
            ' Negative row handles belong to rows that are not data rows, such as group rows, so
            ' they keep the grid's default drawing.
            If e.RowHandle < 0 Then
                Exit Sub
            End If


            ' The text starts 18 pixels in, past the 16-pixel icon plus a 2-pixel gap. For
            ' example, bounds X=100 and Width=200 give an icon over 100–116 and text over 118–300,
            ' which is a width of 182.
            Dim ZeroPos As Single = e.Bounds.X + 18
            Dim linePos As Single = e.Bounds.Y
            r = New RectangleF(ZeroPos, linePos, e.Bounds.Width - 18, e.Bounds.Height)


            ' The title stays on one line, and a long title is cut short with an ellipsis instead
            ' of wrapping into the row below.
            Dim strFormat As New StringFormat()
            strFormat.FormatFlags = StringFormatFlags.NoWrap
            strFormat.Trimming = StringTrimming.EllipsisCharacter

            Select Case e.Column.Name
                Case "colTASKTITLE"
                    ' fnt starts as the grid's own appearance font and is replaced only when a
                    ' bold copy is needed; the dispose check further down depends on this.
                    Dim fnt As Font = e.Appearance.Font
                    ' Any task whose STATUS is not "C" is drawn in gray. A "C" task is drawn in
                    ' white on the focused row, so it stays readable on the highlight, and in
                    ' black on other rows.
                    If gvTasks.GetRowCellValue(e.RowHandle, "STATUS") <> "C" Then
                        br.Color = Color.Gray
                    Else
                        If e.RowHandle = gvTasks.FocusedRowHandle Then
                            br.Color = Color.White
                        Else
                            br.Color = Color.Black
                        End If
                        ' A "C" task is drawn in bold only when another user owns it and its
                        ' NEWTASKFLAG is "Y".
                        If gvTasks.GetRowCellValue(e.RowHandle, "OWNERID") <> strUserId And gvTasks.GetRowCellValue(e.RowHandle, "NEWTASKFLAG") = "Y" Then
                            fnt = New System.Drawing.Font(e.Appearance.Font, System.Drawing.FontStyle.Bold)
                        End If


                    End If
                    ' The icon depends on the trimmed owner, the TASKID prefix and the priority.
                    ' The user's own "TR" tasks use image 10 or 7, their other tasks use 11 or 8,
                    ' and other owners' tasks use 9 or 6, where the first number is for "H"
                    ' priority. For example, owner = current user, TASKID "TR12" and PRIORITY "N"
                    ' give image 7.
                    Select Case CType(gvTasks.GetRowCellValue(e.RowHandle, "OWNERID"), String).Trim()
                        Case strUserId
                            If CType(gvTasks.GetRowCellValue(e.RowHandle, "TASKID"), String).StartsWith("TR") Then
                                If gvTasks.GetRowCellValue(e.RowHandle, "PRIORITY") = "H" Then
                                    e.Graphics.DrawImage(imglstTaskAttributes.Images(10), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                                Else
                                    e.Graphics.DrawImage(imglstTaskAttributes.Images(7), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                                End If
                            Else
                                If gvTasks.GetRowCellValue(e.RowHandle, "PRIORITY") = "H" Then
                                    e.Graphics.DrawImage(imglstTaskAttributes.Images(11), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                                Else
                                    e.Graphics.DrawImage(imglstTaskAttributes.Images(8), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                                End If
                            End If
                        Case Else
                            If gvTasks.GetRowCellValue(e.RowHandle, "PRIORITY") = "H" Then
                                e.Graphics.DrawImage(imglstTaskAttributes.Images(9), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                            Else
                                e.Graphics.DrawImage(imglstTaskAttributes.Images(6), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                            End If
                    End Select
                    e.CellValue = ""
                    e.Graphics.DrawString(e.DisplayText, fnt, br, r, strFormat)
                    ' Only the bold font made in this call is disposed; the appearance font
                    ' belongs to the grid and must stay alive.
                    If fnt IsNot e.Appearance.Font Then
                        fnt.Dispose()
                    End If
                    ' Marking the event handled stops the grid from painting its default text over
                    ' the custom icon and text.
                    e.Handled = True
            End Select
            strFormat.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the document toolbar first, then points the picture buttons at the action a click
    ''' would take. A "H" task shows image 13 with the tooltip "Normal Priority", and a "N" task
    ''' shows image 12 with "High Priority". A status other than "D" or "C" leaves both buttons as
    ''' they were.
    ''' </summary>
    Private Sub gvTasks_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvTasks.FocusedRowChanged
        Try
            SetDocumentTaskToolbar()
            Select Case gvTasks.GetRowCellValue(gvTasks.FocusedRowHandle, "STATUS")
                Case "D"
                    Select Case gvTasks.GetRowCellValue(gvTasks.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            picTaskPriority.Image = imglstTaskAttributes.Images(13)
                            picTaskPriority.ToolTip = "Normal Priority"
                        Case "N"
                            picTaskPriority.Image = imglstTaskAttributes.Images(12)
                            picTaskPriority.ToolTip = "High Priority"
                    End Select
                    ' For a "D" task the completion button offers "Mark Pending", and changing the
                    ' priority is turned off.
                    picMarkDone.Image = imglstTaskAttributes.Images(15)
                    picMarkDone.ToolTip = "Mark Pending"
                    picTaskPriority.Enabled = False
                Case "C"
                    Select Case gvTasks.GetRowCellValue(gvTasks.FocusedRowHandle, "PRIORITY")
                        Case "H"
                            picTaskPriority.Image = imglstTaskAttributes.Images(13)
                            picTaskPriority.ToolTip = "Normal Priority"
                        Case "N"
                            picTaskPriority.Image = imglstTaskAttributes.Images(12)
                            picTaskPriority.ToolTip = "High Priority"
                    End Select
                    picMarkDone.Image = imglstTaskAttributes.Images(14)
                    ' Toolbar item 4 gets the same hint as the picture button, so both controls
                    ' describe the same action.
                    tbMain.ItemLinks(4).Item.Hint = "Mark Completed"
                    picMarkDone.ToolTip = "Mark Completed"
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Selects every row except a ".." entry at row 0, then rebuilds the status caption and the
    ''' context menus. For example, with five rows and ".." at row 0, rows 1–4 are selected and the
    ''' caption reads "4 Objects Selected".
    ''' </summary>
    Private Sub mnuSelectAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectAll.ItemClick
        Try
            If gvActiveView.GetRowCellValue(0, gvActiveView.Columns("Name")) = ".." Then
                gvActiveView.SelectRange(1, gvActiveView.RowCount - 1)
            Else
                gvActiveView.SelectAll()
            End If
            ' Outside the search tab a ".." row 0 that stays selected is not counted.
            If Me.tcmain.SelectedTabPage.Tag = "<Search>" Then
                Me.BarStaticLeftPane.Caption = CStr(gvActiveView.SelectedRowsCount) + " Objects Selected"
            Else
                Me.BarStaticLeftPane.Caption = CStr(gvActiveView.SelectedRowsCount - If(gvActiveView.GetRowCellValue(0, gvActiveView.Columns("Name")) = ".." AndAlso gvActiveView.IsRowSelected(0), 1, 0)) + " Objects Selected"
            End If
            ' The flag and the focus tell the menu builders below that the selection came from the
            ' grid and not from the tree.
            blnClickOnGrid = True
            gvActiveView.Focus()
            ' The menus depend on the explorer root's tag or the search tab. "DV" roots and the
            ' search tab use GridSelectionMenu, "LC" roots use ClickOnLocalGrid, and any other
            ' root leaves the menus as they are.
            If trvExplorer.FocusedNode.RootNode.Tag = "DV" OrElse Trim(objMain.tcmain.SelectedTabPage.Tag) = "<Search>" Then
                GridSelectionMenu(False, "E", "N", False)
            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                ClickOnLocalGrid()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' If focus leaves the tree during a rename, editing is switched off again and the rename flag
    ''' is cleared, so nodes cannot be edited by accident later. Both conditions must be true for
    ''' this to happen.
    ''' </summary>
    Private Sub trvExplorer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvExplorer.Leave
        Try
            If blnRename = True And trvExplorer.OptionsBehavior.Editable = True Then
                blnRename = False
                trvExplorer.OptionsBehavior.Editable = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds a personal task to the item focused in the active grid. If the task grid has rows, the
    ''' focused task's id is saved in strTaskId first.
    ''' </summary>
    Private Sub picNewTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNewTask.Click
        Dim objTask As clsTaskManipulation = Nothing
        Try
            If gvTasks.RowCount <> 0 Then
                strTaskId = CType(gvTasks.GetFocusedRowCellValue("TASKID"), String)
            End If
            ' For a ".lnk" entry the task is attached to the LinkTo value instead of the entry's
            ' own ID.
            If gvActiveView.GetFocusedRowCellValue("Name").ToString().EndsWith(".lnk") Then
                objTask = New clsTaskManipulation("Personal", CStr(gvActiveView.GetFocusedRowCellValue("LinkTo")))
            Else
                objTask = New clsTaskManipulation("Personal", CStr(gvActiveView.GetFocusedRowCellValue("ID")))
            End If
            objTask.AddTask()
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objTask = Nothing
        End Try
    End Sub

    Private Sub miTaskOut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miTaskOut.ItemClick

    End Sub


    Private Sub miPersonal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miPersonal.ItemClick
    End Sub

    ''' <summary>
    ''' Shows or hides the profile panel to match the check item, saves the state as the text "True"
    ''' or "False" under "ShowProfile", and then lays the right side out again.
    ''' </summary>
    Private Sub mnuChkProfile_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuChkProfile.ItemClick
        Try
            If mnuChkProfile.Checked Then
                pnlProperty.Visible = True
                editXml("ShowProfile", "True", False)
            Else
                pnlProperty.Visible = False
                editXml("ShowProfile", "False", False)
            End If
            SetRightPanel()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the profile toggle, for the task panel and the "ShowTask"
    ''' setting.
    ''' </summary>
    Private Sub mnuChkTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuChkTask.ItemClick
        Try
            If mnuChkTask.Checked Then
                pnlTask.Visible = True
                editXml("ShowTask", "True", False)
            Else
                pnlTask.Visible = False
                editXml("ShowTask", "False", False)
            End If
            SetRightPanel()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the profile toggle, for the notes panel and the "ShowNote"
    ''' setting.
    ''' </summary>
    Private Sub mnuChkNote_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuChkNote.ItemClick
        Try
            If mnuChkNote.Checked Then
                pnlNotes.Visible = True
                editXml("ShowNote", "True", False)
            Else
                pnlNotes.Visible = False
                editXml("ShowNote", "False", False)
            End If
            SetRightPanel()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Docks the right-hand panels to match the three check items. The panel that should take the
    ''' remaining space gets Fill, profile docks to the top and tasks dock to the bottom, and a
    ''' splitter is shown only between two visible neighbours. Each of the seven non-empty
    ''' combinations has its own branch; when nothing is checked, only the container and its
    ''' splitter are hidden.
    ''' </summary>
    Sub SetRightPanel()
        Try
            ' When at least one panel is checked, the dock panel, pnlProfile and the outer
            ' splitter are all made visible again.
            If mnuChkNote.Checked = False AndAlso mnuChkProfile.Checked = False AndAlso mnuChkTask.Checked = False Then
                DockPanelProfile.Visible = False
                spiltright.Visible = False
            Else
                DockPanelProfile.Visible = True
                pnlProfile.Visible = True
                spiltright.Visible = True
            End If
            ' With all three panels shown, notes fill the middle between profile at the top and
            ' tasks at the bottom, and both splitters are visible.
            If mnuChkProfile.Checked = True And mnuChkTask.Checked = True And mnuChkNote.Checked = True Then
                pnlNotes.Dock = DockStyle.Fill
                pnlProperty.Dock = DockStyle.Top
                SpiltpropertyNotes.Dock = DockStyle.Top
                spiltNotesTasks.Dock = DockStyle.Bottom
                pnlTask.Dock = DockStyle.Bottom
                SpiltpropertyNotes.Visible = True
                spiltNotesTasks.Visible = True
            ElseIf mnuChkProfile.Checked = True And mnuChkTask.Checked = False And mnuChkNote.Checked = False Then
                SpiltpropertyNotes.Visible = False
                spiltNotesTasks.Visible = False
                pnlProperty.Dock = DockStyle.Fill
            ElseIf mnuChkProfile.Checked = True And mnuChkTask.Checked = False And mnuChkNote.Checked = True Then
                SpiltpropertyNotes.Visible = True
                spiltNotesTasks.Visible = False
                SpiltpropertyNotes.Dock = DockStyle.Top
                pnlProperty.Dock = DockStyle.Top
                pnlNotes.Dock = DockStyle.Fill
            ElseIf mnuChkProfile.Checked = True And mnuChkTask.Checked = True And mnuChkNote.Checked = False Then
                SpiltpropertyNotes.Visible = False
                spiltNotesTasks.Visible = True
                spiltNotesTasks.Dock = DockStyle.Bottom
                pnlTask.Dock = DockStyle.Bottom
                pnlProperty.Dock = DockStyle.Fill
            ElseIf mnuChkProfile.Checked = False And mnuChkTask.Checked = True And mnuChkNote.Checked = False Then
                SpiltpropertyNotes.Visible = False
                spiltNotesTasks.Visible = False
                pnlTask.Dock = DockStyle.Fill
            ElseIf mnuChkProfile.Checked = False And mnuChkTask.Checked = True And mnuChkNote.Checked = True Then
                SpiltpropertyNotes.Visible = False
                spiltNotesTasks.Visible = True
                spiltNotesTasks.Dock = DockStyle.Bottom
                pnlNotes.Dock = DockStyle.Fill
                pnlTask.Dock = DockStyle.Bottom
            ElseIf mnuChkNote.Checked = True And mnuChkTask.Checked = False And mnuChkProfile.Checked = False Then
                SpiltpropertyNotes.Visible = False
                spiltNotesTasks.Visible = False
                pnlNotes.Dock = DockStyle.Fill
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves focus to the node under the pointer when the click lands on a cell or a state image;
    ''' the hit type is compared by its name. A right-click also opens the search popup at the
    ''' cursor, but untagged nodes get no popup.
    ''' </summary>
    Private Sub trvSearch_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvSearch.MouseUp
        Dim hitInfo As TreeListHitInfo
        Try
            blnClickOnGrid = False

            hitInfo = trvSearch.CalcHitInfo(New Point(e.X, e.Y))
            If hitInfo.HitInfoType.ToString() = "Cell" Or hitInfo.HitInfoType.ToString() = "StateImage" Then
                trvSearch.SetFocusedNode(hitInfo.Node)
                If e.Button = Windows.Forms.MouseButtons.Right And trvSearch.FocusedNode.Tag IsNot Nothing Then
                    Me.PopupSearch.ShowPopup(Control.MousePosition)
                End If

            End If
            blnClickOnGrid = False
            ' The grid-click flag is cleared before the menu refresh, so the menus are rebuilt for
            ' the tree, which MenuOnKeyUp receives as "F".
            MenuOnKeyUp(Nothing, "F")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deleting a saved search is left entirely to DeleteEvent, and any exception it raises is
    ''' logged here.
    ''' </summary>
    Private Sub popupSaveSearchDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupSaveSearchDelete.ItemClick
        Try
            DeleteEvent()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A left click on the close label repeats the task menu handler's steps directly: it unchecks
    ''' the item, hides the panel, saves "False" and lays out the panel again.
    ''' </summary>
    Private Sub lblTaskClos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTaskClose.MouseUp
        Try
            If e.Button = MouseButtons.Left Then
                mnuChkTask.Checked = False
                pnlTask.Visible = False
                editXml("ShowTask", "False", False)
                SetRightPanel()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub popSearchTree_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSearchTree.ItemClick
        Try
            ' Runs only when the focused explorer node has a non-empty Tag. The file name taken
            ' from the node's second column must exist, or message "A44" is shown and nothing else
            ' changes.
            If trvExplorer.FocusedNode.Tag <> "" Then


                If IsFileFolderExist(System.IO.Path.GetFileName(trvExplorer.FocusedNode(1))) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' Switches the window into search mode: the search toolbar, only the search tree
                ' visible, the saved-search list filled, and strModule set to "Search".
                setToolBar("Search")
                trvTask.Visible = False
                trvExplorer.Visible = False
                trvSearch.Visible = True
                trvSearch.Visible = True
                trvTask.Visible = False
                FillSaveSearchTree()
                strModule = "Search"
                ' GetPath must return text with at least one ">", otherwise strarray(1) throws and
                ' the error is only logged. The two parts are swapped behind a fixed prefix; for
                ' example, "X>Y" becomes the prefix, then "Y>X".
                Dim strStartPath As String = GetPath(System.IO.Path.GetFileName(trvExplorer.FocusedNode(1)), "N")
                Dim strarray As String() = strStartPath.Split(">")
                objSearch = New frmSearch("Docsvault\" & strarray(1).ToString() & ">" & strarray(0).ToString(), False, False)
                objSearch.ShowDialog()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            'need to clear tree selection node as searching directly from browse grid
            trvExplorer.SetFocusedNode(preNode)
        End Try
    End Sub


End Class
End Namespace
