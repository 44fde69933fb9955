' Handles the main form's task toolbar and menu commands, tree-node lookup, custom drawing of the
' task tree, a reminder timer, and the scan and recycle-bin commands. Each task command reads the
' focused row of gvActiveView. Most of them store its TASKID in the shared strTaskId and then call
' a new clsTaskManipulation, which receives only a status or priority code. When deleting or
' filing leaves the grid empty, the Task-tagged toolbar items are disabled. The two Find functions
' search recursively through the shared blnFind and fNode fields. Every handler logs exceptions
' through WriteLog and shows them only when Show_Error is set.
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraBars
Imports TaskScheduler
Imports System.IO
Imports System.Drawing
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Menu

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Task"

#Region "Commmon Toolbar"

    ''' <summary>
    ''' Click on Edit Task link in Task Toolbar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tbtnEditTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnEditTask.ItemClick, miEditTask.ItemClick
        Dim objTaskManipulation As clsTaskManipulation
        Dim dtSource As DataTable
        Try
            ' Looks through the selected tab page's controls for a grid. If the page holds several
            ' grids, the last one found supplies dtSource.
            For Each ctl As Control In tcMain.SelectedTabPage.Controls
                If TypeOf (ctl) Is GridControl Then
                    dtSource = CType(ctl, GridControl).DataSource
                End If
            Next
            ' The id goes into the shared strTaskId before EditTask is called, because EditTask
            ' receives only the focused row's STATUS and no id.
            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            ' Only a grid bound to a DataTable named Personal opens the editor, and other tables
            ' fall through to setFocus. If the page has no grid, dtSource stays Nothing, so
            ' reading TableName throws and the Catch logs it.
            Select Case dtSource.TableName
                Case "Personal"
                    objTaskManipulation = New clsTaskManipulation()
                    objTaskManipulation.EditTask(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS"))
            End Select
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MessageBox.Show(ex.ToString())
        Finally
            ' The shared arrParam and arrValue fields are cleared on every exit, whether the edit
            ' succeeded or failed.
            arrParam = Nothing
            arrValue = Nothing
            If Show_Error Then objTaskManipulation = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Click on delete Task link in Task Toolbar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tbtnDeleteTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeleteTask.ItemClick, miDeleteTask.ItemClick


        Dim objTaskManipulation As clsTaskManipulation
        Try
            ' A task with no RECURRENCE value, or one whose STATUS is D, is deleted as a single
            ' item after a yes/no confirmation. Any other task goes to frmDeleteRecurrenceTask
            ' instead. Because Or does not short-circuit, both cells are read in every case.
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "RECURRENCE") Is DBNull.Value Or gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS") = "D" Then
                Dim fYesNo As frmYesNo
                fYesNo = New frmYesNo("Task")
                ' TopMost keeps the confirmation above any other window while it waits for an
                ' answer.
                fYesNo.TopMost = True
                If fYesNo.ShowDialog(Me) = DialogResult.Yes Then
                    objTaskManipulation = New clsTaskManipulation()
                    objTaskManipulation.DeleteTask(False)
                End If
            Else
                Dim frmDeleteRecurrenceTask As New frmDeleteRecurrenceTask
                frmDeleteRecurrenceTask.ShowDialog()
                frmDeleteRecurrenceTask.Dispose()
            End If

            ' When the grid has no rows left, the edit, priority, done and file commands have no
            ' focused row to read. So every toolbar item tagged Task is disabled, except
            ' tbtnNewTask.
            If gvActiveView.RowCount = 0 Then

                For Each btnItem As BarItemLink In tbMain.ItemLinks
                    ' Items whose Tag is not Task keep their current enabled state.
                    If btnItem.Item.Tag = "Task" And btnItem.Item.Name <> "tbtnNewTask" Then
                        btnItem.Item.Enabled = False
                    End If
                Next

            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MessageBox.Show(ex.ToString())
        Finally
            objTaskManipulation = Nothing
        End Try

    End Sub

    '' Priority
    ''' <summary>
    ''' Click on Priority link in Task Toolbar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tbtnPriority_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPriority.ItemClick, miPriority.ItemClick
        Dim objTaskManipulation As clsTaskManipulation
        Dim dtSource As DataTable
        Try

            For Each ctl As Control In tcMain.SelectedTabPage.Controls
                If TypeOf (ctl) Is GridControl Then
                    dtSource = CType(ctl, GridControl).DataSource
                End If
            Next
            ' The focused TASKID is stored first, because SetPriority is given only the new
            ' priority code.
            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            objTaskManipulation = New clsTaskManipulation()
            ' Priority toggles: H becomes N, and any other value, N included, becomes H.
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "PRIORITY") = "H" Then
                objTaskManipulation.SetPriority("N")
            Else
                objTaskManipulation.SetPriority("H")
            End If
            setFocus()

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MessageBox.Show(ex.ToString())
        Finally
            objTaskManipulation = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Click on MarkDone link in Task Toolbar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tbtnMarkDone_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMarkDone.ItemClick, miMarkDone.ItemClick
        Dim objTaskManipulation As clsTaskManipulation
        Dim dtSource As DataTable
        Try

            For Each ctl As Control In tcMain.SelectedTabPage.Controls
                If TypeOf (ctl) Is GridControl Then
                    dtSource = CType(ctl, GridControl).DataSource
                End If
            Next

            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            objTaskManipulation = New clsTaskManipulation()
            ' Status toggles: C becomes D, and any other value becomes C.
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS") = "C" Then
                objTaskManipulation.setstatus("D")
            Else
                objTaskManipulation.setstatus("C")
            End If
            setFocus()

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        Finally
            objTaskManipulation = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Click on FileTask link in Task Toolbar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tbtnFileTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFileTask.ItemClick, miFileTask.ItemClick
        Dim objTaskManipulation As clsTaskManipulation
        Dim dtSource As DataTable
        Try

            For Each ctl As Control In tcMain.SelectedTabPage.Controls
                If TypeOf (ctl) Is GridControl Then
                    dtSource = CType(ctl, GridControl).DataSource
                End If
            Next
            objTaskManipulation = New clsTaskManipulation()
            ' The new status depends on a SimpleButton on the tab page. If its caption is Filed
            ' Tasks, the task gets F; otherwise it gets C. setstatus runs once per SimpleButton
            ' found, so a page without one changes nothing.
            For Each ctl As Control In tcMain.SelectedTabPage.Controls
                If TypeOf (ctl) Is SimpleButton Then
                    If ctl.Text = "Filed Tasks" Then
                        objTaskManipulation.setstatus("F")
                    Else
                        objTaskManipulation.setstatus("C")
                    End If
                End If
            Next

            ' Filing can remove the last row from the view, and the same rule then disables the
            ' Task toolbar items.
            If gvActiveView.RowCount = 0 Then
                For Each btnItem As BarItemLink In tbMain.ItemLinks
                    If btnItem.Item.Tag = "Task" And btnItem.Item.Name <> "tbtnNewTask" Then
                        btnItem.Item.Enabled = False
                    End If
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        Finally
            objTaskManipulation = Nothing
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Depth-first search for the node whose Path column equals strIDPath. The result and the stop
    ''' flag live in the shared fNode and blnFind. Once blnFind is true, every call, recursive ones
    ''' included, returns fNode at once, so blnFind must be cleared before a new search. Leaf
    ''' children are compared directly. Children with their own children are searched by recursion,
    ''' which passes the child's column 1 value as the path to match. If nothing matches, the fNode
    ''' left from before is returned.
    ''' </summary>
    Public Function FindNodeDV(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal strIDPath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            If blnFind Then
                Return fNode
            End If
            If parNode.Item("Path") = strIDPath Then
                blnFind = True
                fNode = parNode
                Return fNode
            End If
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
            For Each tn In parNode.Nodes
                If tn.FirstNode Is Nothing Then
                    If tn.Item("Path") = strIDPath Then
                        fNode = tn
                        blnFind = True
                        Exit For
                    End If

                Else
                    FindNodeDV(tn, tn.Item(1))
                    If blnFind Then
                        Exit For
                    End If
                End If
            Next
            Return fNode
        Catch ex As Exception
            ' After an exception the function reaches its end without a Return, so it returns
            ' Nothing.
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Same search as FindNodeDV, but the target is the Tag of the selected tab page. It therefore
    ''' finds the tree node that matches the open tab. The shared blnFind must again be false before
    ''' the first call.
    ''' </summary>
    Public Function FindNodeLC(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            If blnFind Then
                Return fNode
            End If
            If parNode.Item("Path") = tcMain.SelectedTabPage.Tag Then
                blnFind = True
                fNode = parNode
                Return fNode
            End If
            Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
            For Each tn In parNode.Nodes
                If tn.FirstNode Is Nothing Then
                    If tn.Item("Path") = tcMain.SelectedTabPage.Tag Then
                        fNode = tn
                        blnFind = True
                        Exit For

                    End If
                Else
                    ' The recursion relies on blnFind to stop the sibling loop as soon as any
                    ' deeper call has found the node.
                    FindNodeLC(tn)
                    If blnFind Then
                        Exit For
                    End If
                End If

            Next
            Return fNode
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' The handler draws every task-tree cell itself and sets e.Handled for each node, so the
    ''' default drawing never runs. The focused node gets a focus rectangle and a royal-blue fill.
    ''' The first root node also gets image 12 of imglstTaskActions and the caption Personal. Other
    ''' nodes show only the focus fill.
    ''' </summary>
    Private Sub trvTask_CustomDrawNodeCell(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles trvTask.CustomDrawNodeCell

        Dim fntNode As New Font(e.Appearance.Font.FontFamily, 7, FontStyle.Regular, GraphicsUnit.Point)
        Try
            If e.Node Is trvTask.FocusedNode Then
                DevExpress.Utils.Paint.XPaint.Graphics.DrawFocusRectangle(e.Graphics, e.Bounds, SystemColors.WindowText, e.Appearance.BackColor)
                e.Graphics.FillRectangle(Brushes.RoyalBlue, e.Bounds)
            End If

            If e.Node Is trvTask.Nodes(0) Then

                ' The icon is 28 by 28, drawn 5 below the cell top. The caption starts at X plus
                ' 30 and Y plus 12, leaving a 2-pixel gap after the 28-wide icon.
                e.Graphics.DrawImage(imglstTaskActions.Images(12), New Rectangle(e.Bounds.X, e.Bounds.Y + 5, 28, 28))

                ' White text is drawn on the blue focus fill and black text otherwise, so the
                ' caption stays readable in both states.
                If e.Node Is trvTask.FocusedNode Then
                    e.Graphics.DrawString("Personal", e.Appearance.Font, Brushes.White, e.Bounds.X + 30, e.Bounds.Y + 12)
                Else
                    e.Graphics.DrawString("Personal", e.Appearance.Font, Brushes.Black, e.Bounds.X + 30, e.Bounds.Y + 12)
                End If

            End If
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try


    End Sub

    ''' <summary>
    ''' Each tick records its time and refreshes ShowHiddenFolder from Explorer's Hidden setting in
    ''' the registry. It then opens a non-modal frmReminder for each personal task whose reminder
    ''' falls in the current minute.
    ''' </summary>
    Private Sub tmrReminder_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrReminder.Tick
        ' FormatDateTime with ShortTime keeps only hours and minutes, so the recorded tick time
        ' has no seconds.
        timeLastTimerReminderTick = FormatDateTime(Now(), DateFormat.ShortTime)
        Dim i As Integer
        Dim dtd As New DataTable
        Try
            Using keyAdvanced As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced")
                ShowHiddenFolder = CShort(keyAdvanced.GetValue("Hidden"))
            End Using
            ' The loop walks a copy, so changes to dtPersonalTask while reminder forms are opening
            ' do not affect it.
            dtd = dtPersonalTask.Copy
            With dtd
                For i = 0 To .Rows.Count - 1
                    If Not .Rows(i).Item("reminderdate") Is System.DBNull.Value Then
                        ' Matching is to the minute. A task with reminderdate today and
                        ' remindertime 09:30 matches on any tick whose clock reads 09:30. Spaces
                        ' around the stored time are trimmed first, and rows with no reminder date
                        ' were skipped above.
                        If .Rows(i).Item("reminderdate") = Today And Trim(.Rows(i).Item("remindertime")) = Format(Now, "HH:mm") Then
                            ' A task without a due date is passed to frmReminder with
                            ' Date.MinValue in place of the date.
                            If .Rows(i).Item("duedate") Is System.DBNull.Value Then
                                ' Ids starting with TR or RS use the frmReminder overload that
                                ' also takes memberid and membername. Substring(0, 2) needs the id
                                ' to have at least two characters, and a shorter id throws into
                                ' the Catch.
                                If ((.Rows(i).Item("taskid").ToString).Substring(0, 2) = "TR") Or ((.Rows(i).Item("taskid").ToString).Substring(0, 2) = "RS") Then
                                    Dim reminder As New frmReminder(.Rows(i).Item("taskid"), .Rows(i).Item("tasktitle"), Date.MinValue, .Rows(i).Item("memberid"), .Rows(i).Item("membername"))
                                    reminder.Show()
                                Else
                                    Dim reminder As New frmReminder(.Rows(i).Item("taskid"), .Rows(i).Item("tasktitle"), Date.MinValue)
                                    reminder.Show()
                                End If

                            Else
                                If ((.Rows(i).Item("taskid").ToString).Substring(0, 2) = "TR") Or ((.Rows(i).Item("taskid").ToString).Substring(0, 2) = "RS") Then
                                    Dim reminder As New frmReminder(.Rows(i).Item("taskid"), .Rows(i).Item("tasktitle"), .Rows(i).Item("duedate"), .Rows(i).Item("memberid"), .Rows(i).Item("membername"))
                                    reminder.Show()
                                Else
                                    Dim reminder As New frmReminder(.Rows(i).Item("taskid"), .Rows(i).Item("tasktitle"), .Rows(i).Item("duedate"))
                                    reminder.Show()
                                End If
                            End If

                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try
    End Sub

#End Region

    Private Sub tbtnScan_ItemClick(ByVal snder As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuScanDocs.ItemClick, tbtnScan.ItemClick, popScanDocsGridBlank.ItemClick
        Dim frmScan As frmScanner

        Try
            ' The last segment of the focused node's Path is checked with IsFileFolderExist. For
            ' C:\Docs\Invoices, the value checked is Invoices. If the check fails, warning A103 is
            ' shown.
            Dim strPath As String = trvExplorer.FocusedNode(trvExplorer.Columns("Path")).ToString
            Dim tnNode As TreeListNode = trvExplorer.FocusedNode

            If IsFileFolderExist(strPath.Substring(strPath.LastIndexOf("\") + 1)) Then
                ' The first two characters of the node Tag choose the source. DR passes the node's
                ' Path and Folder directly. FD resolves them through GetPath. Any other prefix
                ' leaves frmScan unset, so ShowDialog throws and the Catch logs it.
                Dim strPart As String = Mid(tnNode.Tag, 1, 2)
                Dim strParts() As String

                If strPart = "DR" Then
                    frmScan = New frmScanner(tnNode.Item("Path"), tnNode.Item("Folder"), False)
                ElseIf strPart = "FD" Then
                    Dim strPath1 As String = GetPath(tnNode.Tag, "N")
                    ' GetPath returns text split at the greater-than sign into path and folder.
                    ' For example, D:\Scans>Scans gives D:\Scans and Scans. If the first part is
                    ' False, the command ends without opening the scanner.
                    strParts = strPath1.Split(">")
                    If strParts(0) = "False" Then
                        Exit Sub
                    End If
                    frmScan = New frmScanner(strParts(0), strParts(1), False)
                End If

                frmScan.ShowDialog()
                frmScan.Dispose()

            Else
                XtraMessageBox.Show(Message("A103"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' After the recycle-bin dialog closes, the focused explorer branch is reloaded so that
    ''' restored or removed items show up. Roots tagged LC go through RefreshLocalComputer, and
    ''' other roots through RefreshTree.
    ''' </summary>
    Private Sub tbtnRecycleBin_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuRecyclebin.ItemClick, tbtnRecycleBin.ItemClick
        Dim frmRecyclebin As New frmRecyclebin
        Try
            frmRecyclebin.ShowDialog()
            'Refresh user Explorer
            If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                RefreshLocalComputer(trvExplorer.FocusedNode)
            Else
                RefreshTree(trvExplorer.FocusedNode)
            End If

            ' Outside the Task module the tab pages are refilled as well, so their contents match
            ' the refreshed tree.
            If strModule <> "Task" Then
                FillTabPage()
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString())
        End Try

    End Sub


End Class
End Namespace
