' Event handlers for the main form's task pane, its Select All command, the explorer tree's rename
' exit and three View menu toggles. The task handlers read the focused row of gvTasks, put its
' TASKID into the shared strTaskId field and then call a fresh clsTaskManipulation instance before
' calling setFocus. The row-focus and data-source handlers refresh the task toolbar icons and
' tooltips from the row's STATUS and PRIORITY. gvTasks_CustomDrawCell paints the title column
' itself, drawing an icon and styled text. Most handlers catch exceptions, write them to WriteLog
' and show them only when Show_Error is True.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Variables "

#End Region
#Region "Task Bar"
    ''' <summary>
    ''' Runs for both the edit button and a double-click on the task grid. A pending right-click
    ''' flag is cleared and swallowed here, so the next click proceeds. strTaskId is assigned from
    ''' the focused row before the task object is created and given only the row's STATUS.
    ''' </summary>
    Private Sub picEditTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picEditTask.Click, gvTasks.DoubleClick
        Dim oTask As clsTaskManipulation
        Try
            If Mouse_RightClick = True Then
                Mouse_RightClick = False
                Exit Sub
            End If
            If Me.gvTasks.RowCount = 0 Then
                Exit Sub
            End If
            strTaskId = Me.gvTasks.GetFocusedRowCellValue("TASKID")
            oTask = New clsTaskManipulation()
            oTask.EditTask(Me.gvTasks.GetRowCellValue(Me.gvTasks.FocusedRowHandle, "STATUS"))
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            oTask = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the edit handler, this one leaves Mouse_RightClick set when it exits early on a
    ''' right-click.
    ''' </summary>
    Private Sub picDeleteTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDeleteTask.Click
        Dim oTask As clsTaskManipulation
        Try
            If Mouse_RightClick = True Then Exit Sub
            If Me.gvTasks.RowCount = 0 Then Exit Sub
            ' Tasks with no RECURRENCE value, or with STATUS "D", get a plain Yes/No confirmation
            ' and are deleted only on Yes. Any other task opens frmDeleteRecurrenceTask instead.
            ' Because Or does not short-circuit, both cells are always read.
            If Me.gvTasks.GetFocusedRowCellValue("RECURRENCE") Is DBNull.Value Or Me.gvTasks.GetFocusedRowCellValue("STATUS") = "D" Then
                Dim frm As New frmYesNo("Task", Nothing, Nothing, False, "")
                frm.Width = 350
                frm.Height = 116
                frm.TopMost = True
                If frm.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    oTask = New clsTaskManipulation()
                    oTask.DeleteTask(False)
                End If
            Else
                Dim objrecdelete As New frmDeleteRecurrenceTask
                objrecdelete.ShowDialog()
                objrecdelete.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            oTask = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the focused task's priority: a PRIORITY of "H" becomes "N", and any other value
    ''' becomes "H". Both branches of the trvTask visibility test read the same focused row.
    ''' </summary>
    Private Sub picTaskPriority_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picTaskPriority.Click
        Dim oTask As clsTaskManipulation
        Try
            If Mouse_RightClick = True Then Exit Sub
            If Me.gvTasks.RowCount = 0 Then Exit Sub

            strTaskId = Me.gvTasks.GetFocusedRowCellValue("TASKID")
            oTask = New clsTaskManipulation()
            If Me.trvTask.Visible = True Then
                If Me.gvTasks.GetRowCellValue(Me.gvTasks.FocusedRowHandle, "PRIORITY") = "H" Then
                    oTask.SetPriority("N"c)
                Else
                    oTask.SetPriority("H"c)
                End If
            Else
                If Me.gvTasks.GetFocusedRowCellValue("PRIORITY") = "H" Then
                    oTask.SetPriority("N"c)
                Else
                    oTask.SetPriority("H"c)
                End If
            End If
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            oTask = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the focused task's STATUS between "C" and "D": "C" becomes "D", and any other value
    ''' becomes "C".
    ''' </summary>
    Private Sub picMarkDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMarkDone.Click
        Dim oTask As clsTaskManipulation
        Try
            If Mouse_RightClick = True Then Exit Sub
            If Me.gvTasks.RowCount = 0 Then Exit Sub
            strTaskId = Me.gvTasks.GetFocusedRowCellValue("TASKID")
            oTask = New clsTaskManipulation()
            If Me.trvTask.Visible = True Then
                If Me.gvTasks.GetRowCellValue(Me.gvTasks.FocusedRowHandle, "STATUS") = "C" Then
                    oTask.setstatus("D"c)
                Else
                    oTask.setstatus("C"c)
                End If
            Else
                If Me.gvTasks.GetFocusedRowCellValue("STATUS") = "C" Then
                    oTask.setstatus("D"c)
                Else
                    oTask.setstatus("C"c)
                End If
            End If
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            oTask = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws only the colTASKTITLE column. It draws a 16x16 icon at the cell's left edge and
    ''' the text in the remaining space, then sets e.Handled so the grid skips its default drawing
    ''' for that cell.
    ''' </summary>
    Private Sub gvTasks_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvTasks.CustomDrawCell
        Try
            ' Negative row handles belong to the grid's non-data rows, such as group rows, which
            ' keep their default drawing.
            If e.RowHandle < 0 Then Exit Sub
            Dim niText As System.Drawing.RectangleF
            ' The text rectangle starts 18 px right of the cell, leaving room for the 16 px icon
            ' plus a 2 px gap. Single-line text is trimmed with an ellipsis.
            niText = New System.Drawing.RectangleF(e.Bounds.X + 18, e.Bounds.Y, e.Bounds.Width - 18, e.Bounds.Height)
            Dim BrushText As System.Drawing.StringFormat = New System.Drawing.StringFormat
            BrushText.FormatFlags = StringFormatFlags.NoWrap
            BrushText.Trimming = StringTrimming.EllipsisCharacter

            Dim ftTaskTitle As System.Drawing.Font
            Select Case e.Column.Name
                Case "colTASKTITLE"
                    ftTaskTitle = e.Appearance.Font
                    ' Rows whose STATUS is not "C" draw in gray. "C" rows draw white when focused
                    ' and black otherwise. A "C" row turns bold when NEWTASKFLAG is "Y" and its
                    ' OWNERID differs from strUserId. br is a form-level brush whose color is
                    ' changed in place for each cell.
                    If Me.gvTasks.GetRowCellValue(e.RowHandle, "STATUS") <> "C" Then
                        br.Color = System.Drawing.Color.Gray
                    Else
                        If e.RowHandle = Me.gvTasks.FocusedRowHandle Then
                            br.Color = System.Drawing.Color.White
                        Else
                            br.Color = System.Drawing.Color.Black
                        End If
                        If Me.gvTasks.GetRowCellValue(e.RowHandle, "OWNERID") <> strUserId And Me.gvTasks.GetRowCellValue(e.RowHandle, "NEWTASKFLAG") = "Y" Then
                            ftTaskTitle = New System.Drawing.Font(e.Appearance.Font, FontStyle.Bold)
                        End If
                    End If
                    ' Picks the icon index. For rows owned by strUserId (after trimming OWNERID),
                    ' TASKID starting with "TR" uses 10 or 7, and other ids use 11 or 8. Rows with
                    ' other owners use 9 or 6. The first index of each pair applies when PRIORITY
                    ' is "H".
                    If CStr(Me.gvTasks.GetRowCellValue(e.RowHandle, "OWNERID")).Trim = strUserId Then
                        If CType(Me.gvTasks.GetRowCellValue(e.RowHandle, "TASKID"), String).StartsWith("TR") Then
                            If Me.gvTasks.GetRowCellValue(e.RowHandle, "PRIORITY") = "H" Then
                                e.Graphics.DrawImage(Me.imglstTaskAttributes.Images(10), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                            Else
                                e.Graphics.DrawImage(Me.imglstTaskAttributes.Images(7), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                            End If
                        Else
                            If Me.gvTasks.GetRowCellValue(e.RowHandle, "PRIORITY") = "H" Then
                                e.Graphics.DrawImage(Me.imglstTaskAttributes.Images(11), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                            Else
                                e.Graphics.DrawImage(Me.imglstTaskAttributes.Images(8), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                            End If
                        End If
                    Else
                        If Me.gvTasks.GetRowCellValue(e.RowHandle, "PRIORITY") = "H" Then
                            e.Graphics.DrawImage(Me.imglstTaskAttributes.Images(9), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                        Else
                            e.Graphics.DrawImage(Me.imglstTaskAttributes.Images(6), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                        End If
                    End If
                    ' CellValue is blanked, and DisplayText, the formatted cell text, is drawn
                    ' manually. Only a bold font created above is disposed, because the appearance
                    ' font belongs to the grid.
                    e.CellValue = ""
                    e.Graphics.DrawString(e.DisplayText, ftTaskTitle, br, niText, BrushText)
                    If ftTaskTitle IsNot e.Appearance.Font Then ftTaskTitle.Dispose()
                    e.Handled = True
            End Select
            BrushText.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' SetDocumentTaskToolbar runs first, and the code below overrides its result for status "D" or
    ''' "C". Other statuses keep whatever it set. The priority button's tooltip names the action it
    ''' will take: an "H" task shows "Normal Priority" and an "N" task shows "High Priority".
    ''' </summary>
    Private Sub gvTasks_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvTasks.FocusedRowChanged
        Try
            SetDocumentTaskToolbar()
            Dim objStatus As Object = Me.gvTasks.GetRowCellValue(Me.gvTasks.FocusedRowHandle, "STATUS")
            If objStatus = "D" Then
                Dim objpriority As Object = Me.gvTasks.GetRowCellValue(Me.gvTasks.FocusedRowHandle, "PRIORITY")
                If objpriority = "H" Then
                    Me.picTaskPriority.Image = Me.imglstTaskAttributes.Images(13)
                    Me.picTaskPriority.ToolTip = "Normal Priority"
                ElseIf objpriority = "N" Then
                    Me.picTaskPriority.Image = Me.imglstTaskAttributes.Images(12)
                    Me.picTaskPriority.ToolTip = "High Priority"
                End If
                ' For "D" tasks the done button offers "Mark Pending" and the priority button is
                ' disabled. The "C" branch does not re-enable it here.
                Me.picMarkDone.Image = Me.imglstTaskAttributes.Images(15)
                Me.picMarkDone.ToolTip = "Mark Pending"
                Me.picTaskPriority.Enabled = False
            ElseIf objStatus = "C" Then
                Dim objpriority As Object = Me.gvTasks.GetRowCellValue(Me.gvTasks.FocusedRowHandle, "PRIORITY")
                If objpriority = "H" Then
                    Me.picTaskPriority.Image = Me.imglstTaskAttributes.Images(13)
                    Me.picTaskPriority.ToolTip = "Normal Priority"
                ElseIf objpriority = "N" Then
                    Me.picTaskPriority.Image = Me.imglstTaskAttributes.Images(12)
                    Me.picTaskPriority.ToolTip = "High Priority"
                End If
                Me.picMarkDone.Image = Me.imglstTaskAttributes.Images(14)
                ' The hint is set on toolbar link 4 of tbMain as well as on the picture button's
                ' tooltip.
                Me.tbMain.ItemLinks(4).Item.Hint = "Mark Done"
                Me.picMarkDone.ToolTip = "Mark Done"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvTasks_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvTasks.DataSourceChanged
        ' An empty task list raises no FocusedRowChanged: its toolbar (New Task) is set here.
        If gdTasks.DataSource IsNot Nothing Then SetDocumentTaskToolbar()
    End Sub

    ''' <summary>
    ''' In thumbnail mode this selects only the rows of the current page. Otherwise it selects every
    ''' grid row except a leading ".." row. The status caption, menu state and thumbnail marks are
    ''' then updated to match the selection.
    ''' </summary>
    Private Sub mnuSelectAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectAll.ItemClick
        Dim StartNo, StartNoRow, iNodeCount As Integer
        Try
            If blnthumbnail Then
                ' The page number is parsed from the txtPage editor. Pages hold 50 rows, so page 3
                ' starts at row 100. With 20 thumbnails in pnlWindow, iNodeCount is 120 and rows
                ' 100 to 119 are selected, or 101 to 119 if row 100 is "..". A non-numeric page
                ' text throws and ends in the Catch below.
                StartNo = CInt(CType(objMain.tcMain.SelectedTabPage.Controls("pnlThControl").Controls(1).Controls("PnlRight").Controls("txtPage"), TextEdit).Text)
                StartNoRow = (StartNo - 1) * 50
                iNodeCount = StartNoRow + objMain.tcMain.SelectedTabPage.Controls("pnlThcontrol").Controls("pnlWindow").Controls.Count

                If Me.gvActiveView.GetRowCellValue(StartNoRow, gvActiveView.Columns("Name")) = ".." Then
                    Me.gvActiveView.SelectRange(StartNoRow + 1, iNodeCount - 1)
                Else
                    Me.gvActiveView.SelectRange(StartNoRow, iNodeCount - 1)
                End If
                If Me.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    Me.BarStaticLeftPane.Caption = gvActiveView.SelectedRowsCount & " " & "Objects Selected"
                Else
                    ' Outside search tabs a ".." row 0 that stays selected is not counted. Search
                    ' tabs show the full count.
                    Me.BarStaticLeftPane.Caption = gvActiveView.SelectedRowsCount - If(gvActiveView.GetRowCellValue(0, gvActiveView.Columns("Name")) = ".." AndAlso gvActiveView.IsRowSelected(0), 1, 0) & " " & "Objects Selected"
                End If
                ' blnClickOnGrid is set before focusing the grid so it is already set when the
                ' grid takes focus.
                blnClickOnGrid = True
                Me.gvActiveView.Focus()
                ' Trees whose root tag is "DV", and search tabs, get GridSelectionMenu. Trees
                ' whose root tag is "LC" go through ClickOnLocalGrid. Any other root leaves the
                ' menus unchanged.
                If Me.trvExplorer.FocusedNode.RootNode.Tag = "DV" OrElse Trim(objMain.tcMain.SelectedTabPage.Tag) = "<Search>" Then
                    GridSelectionMenu(False, "E", "N", False)
                ElseIf Me.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                    ClickOnLocalGrid()
                End If
                ' Every control in pnlWindow is cast to UCth, so a non-UCth child would throw
                ' here. Setting SelectTh to "S" marks each thumbnail as selected.
                For Each Ctrl As Control In objMain.tcMain.SelectedTabPage.Controls("pnlThcontrol").Controls("pnlWindow").Controls
                    CType(Ctrl, UCth).SelectTh = "S"
                Next
            Else
                ' When row 0 is "..", SelectRange(1, RowCount - 1) covers every row after it.
                ' Otherwise SelectAll covers all rows.
                If Me.gvActiveView.GetRowCellValue(0, gvActiveView.Columns("Name")) = ".." Then
                    Me.gvActiveView.SelectRange(1, Me.gvActiveView.RowCount - 1)
                Else
                    Me.gvActiveView.SelectAll()
                End If
                If Me.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    Me.BarStaticLeftPane.Caption = gvActiveView.SelectedRowsCount & " " & "Objects Selected"
                Else
                    ' For example, ten rows selected in a folder tab with a selected ".." at row 0
                    ' show "9 Objects Selected".
                    Me.BarStaticLeftPane.Caption = gvActiveView.SelectedRowsCount - If(gvActiveView.GetRowCellValue(0, gvActiveView.Columns("Name")) = ".." AndAlso gvActiveView.IsRowSelected(0), 1, 0) & " " & "Objects Selected"
                End If
                blnClickOnGrid = True
                Me.gvActiveView.Focus()
                If Me.trvExplorer.FocusedNode.RootNode.Tag = "DV" OrElse Trim(objMain.tcMain.SelectedTabPage.Tag) = "<Search>" Then
                    GridSelectionMenu(False, "E", "N", False)
                ElseIf Me.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                    ClickOnLocalGrid()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the tree while a rename is pending turns off node editing and clears blnRename, so
    ''' the next focus visit does not reopen the editor. Both conditions are evaluated because And
    ''' does not short-circuit.
    ''' </summary>
    Private Sub trvExplorer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvExplorer.Leave
        Try
            If blnRename And trvExplorer.OptionsBehavior.Editable Then
                blnRename = False
                trvExplorer.OptionsBehavior.Editable = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' An inner Try handles the task work and clears oTask in its Finally, even when the
    ''' missing-file check exits early. The outer Try catches anything raised around it.
    ''' </summary>
    Private Sub picNewTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNewTask.Click
        Try
            Dim oTask As clsTaskManipulation
            Try
                If Mouse_RightClick = True Then Exit Sub
                ' The focused task id is kept only when the task grid has rows. Otherwise
                ' strTaskId keeps its earlier value.
                If Me.gvTasks.RowCount <> 0 Then
                    strTaskId = Me.gvTasks.GetFocusedRowCellValue("TASKID")
                End If
                Dim choosedDoc As String
                ' For a ".lnk" row the path comes from the "Lnk" column, and for other rows from
                ' "ID". GetPath's result is split on ">": part 0 gives the file name and part 1
                ' gives only the extension. If it returned "A>b.pdf", the file checked would be
                ' strDocsPath\A.pdf.
                If Me.gvActiveView.GetFocusedRowCellValue("Name").ToString.EndsWith(".lnk") Then
                    Dim strRetunvalue As String() = Split(GetPath(Me.gvActiveView.GetFocusedRowCellValue("Lnk").ToString, "N"), ">")
                    choosedDoc = strDocsPath & "\" & strRetunvalue(0) & IO.Path.GetExtension(strRetunvalue(1))
                    ' When the document file is missing, message "A44" is shown and no task is
                    ' created.
                    If Not IO.File.Exists(choosedDoc) Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    ' Both branches build the task from the row's "ID" value with the "Personal"
                    ' argument, so a link row differs only in which column resolves the file path.
                    oTask = New clsTaskManipulation("Personal", Me.gvActiveView.GetFocusedRowCellValue("ID"))
                Else
                    Dim strRetunvalue As String() = Split(GetPath(Me.gvActiveView.GetFocusedRowCellValue("ID").ToString, "N"), ">")
                    choosedDoc = strDocsPath & "\" & strRetunvalue(0) & IO.Path.GetExtension(strRetunvalue(1))
                    If Not IO.File.Exists(choosedDoc) Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    oTask = New clsTaskManipulation("Personal", Me.gvActiveView.GetFocusedRowCellValue("ID"))
                End If
                oTask.AddTask()
                setFocus()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If Show_Error = True Then
                    MsgBox(ex.ToString)
                End If
            Finally
                oTask = Nothing
            End Try
            If Mouse_RightClick = True Then Exit Sub
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#Region "View Menu"
    ''' <summary>
    ''' The menu's checked state sets the picture panel's visibility and is saved with editXml under
    ''' "ShowImage".
    ''' </summary>
    Private Sub mnuImagePreview_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuImagePreview.ItemClick
        Try
            If mnuImagePreview.Checked = True Then
                Me.pnlPicture.Visible = True
                editXml("ShowImage", "True", False)
            Else
                Me.pnlPicture.Visible = False
                editXml("ShowImage", "False", False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the property panel, saves the choice under "ShowProfile", and then calls
    ''' SetRightPanel, which runs after the visibility change.
    ''' </summary>
    Private Sub mnuChkProfile_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuChkProfile.ItemClick
        Try
            If mnuChkProfile.Checked = True Then
                Me.pnlProperty.Visible = True
                editXml("ShowProfile", "True", False)
            Else
                Me.pnlProperty.Visible = False
                editXml("ShowProfile", "False", False)
            End If
            SetRightPanel()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the task panel, saves the choice under "ShowTask", and then calls
    ''' SetRightPanel in the same order as the profile toggle.
    ''' </summary>
    Private Sub mnuChkTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuChkTask.ItemClick
        Try
            If mnuChkTask.Checked = True Then
                Me.pnlTask.Visible = True
                editXml("ShowTask", "True", False)
            Else
                Me.pnlTask.Visible = False
                editXml("ShowTask", "False", False)
            End If
            SetRightPanel()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
