' Drives the main form's tab-strip popup menu and the task and search tree events. A right-click
' on a page header sets the popup items from the selected page's position and Tag, then shows the
' popup, whose items hand off to the close, close-all and refresh handlers. Tags wrapped in angle
' brackets mark search or task pages, and other Tags are treated as file paths. Task tree clicks
' hit-test the point saved in trvTask_MouseDown, and focus changes go through the same click
' handler. Each handler logs exceptions with WriteLog and shows them only when show_error is True.
Imports System.IO
Imports System.Data.SqlClient
Imports ZenvaVan.ClsMelraNexView
Imports GalbeRio.modCollabration
Imports DevExpress.XtraTab
Imports GalbeRio.ModMain


Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Reference of Search Form


    Private Sub popTabNewTab_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popTabNewTab.ItemClick
        Try
            ' Selects the last page, the same page tcMain_MouseUp treats specially. With no pages
            ' the index is -1, and the exception is logged.
            Me.tcmain.SelectedTabPage = Me.tcmain.TabPages(Me.tcmain.TabPages.Count - 1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tcMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tcmain.MouseUp
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim hit As DevExpress.XtraTab.ViewInfo.XtraTabHitInfo = Me.tcmain.CalcHitInfo(New Point(e.X, e.Y))
                ' Only right-clicks that land on a page header open the popup, checked by the
                ' hit-test name as a string.
                If hit.HitTest.ToString = "PageHeader" Then
                    ' The popup is shown only while blnSearchThread is True.
                    If blnSearchThread = True Then
                        ' When the last page is selected, all three items are disabled.
                        If Me.tcmain.SelectedTabPage Is Me.tcmain.TabPages(Me.tcmain.TabPages.Count - 1) Then
                            Me.popTabNewTab.Enabled = False
                            Me.popTabRefresh.Enabled = False
                            Me.popTabClose.Enabled = False
                        Else
                            Dim sTabPageType As String
                            ' A page with a null Tag throws here, so the exception is logged and
                            ' no popup appears.
                            sTabPageType = Me.tcmain.SelectedTabPage.Tag.ToString
                            ' Search and task pages can be opened or closed but not refreshed.
                            If sTabPageType = "<Search>" OrElse sTabPageType = "<Task>" Then
                                Me.popTabNewTab.Enabled = True
                                Me.popTabRefresh.Enabled = False
                                Me.popTabClose.Enabled = True
                            Else
                                Me.popTabNewTab.Enabled = True
                                Me.popTabRefresh.Enabled = True
                                Me.popTabClose.Enabled = True
                            End If
                        End If

                        ' Opens at the screen cursor position, not the tab-control coordinates in
                        ' e.
                        Me.popTabPage.ShowPopup(Control.MousePosition)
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

    Private Sub popTabClose_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popTabClose.ItemClick
        Try
            ' Reuses the close-button handler, passing the bar item as sender and a new empty
            ' EventArgs.
            Call tcMain_CloseButtonClick(sender, New System.EventArgs)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub popTabCloseAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popTabCloseAll.ItemClick
        Dim shtCtr As Short
        Try
            ' Runs backwards from Count-2 so the last page is kept and RemoveAt never shifts a
            ' page not yet visited. For example, with 4 pages it removes indexes 2, 1 and 0,
            ' leaving page 3.
            For shtCtr = CShort(Me.tcmain.TabPages.Count - 2) To 0 Step -1
                ' A Tag with no "<" is a file path, and its file name is passed to RemoveHashTable
                ' before the page goes.
                If Me.tcmain.TabPages(shtCtr).Tag.ToString.IndexOf("<") < 0 Then
                    RemoveHashTable(System.IO.Path.GetFileName(Me.tcmain.TabPages(shtCtr).Tag.ToString))
                End If
                Me.tcmain.TabPages.RemoveAt(shtCtr)
            Next

            ' Root tag "DV" moves focus to node 1 and "LC" to node 0. Other tags keep focus, and a
            ' null focused node throws.
            Select Case Me.trvExplorer.FocusedNode.RootNode.Tag
                Case "DV"
                    Me.trvExplorer.SetFocusedNode(Me.trvExplorer.Nodes(1))
                Case "LC"
                    Me.trvExplorer.SetFocusedNode(Me.trvExplorer.Nodes(0))
            End Select
            setModuleContext("Explorer")

            ' Rebuilds the tab pages after the explorer context is reset.
            FillTabPage()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub popTabRefresh_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popTabRefresh.ItemClick
        Try
            ' Forwards the same ItemClickEventArgs to the main refresh handler.
            Call mnuRefresh_ItemClick(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub trvSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvSearch.Click
        Try
            ' objSearch is disposed on every click, before the focused node is checked.
            If Not objSearch Is Nothing Then
                objSearch.Dispose()
            End If
            If Me.trvSearch.FocusedNode Is Nothing OrElse Me.trvSearch.FocusedNode.Tag = Nothing Then Exit Sub
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub trvTask_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvTask.FocusedNodeChanged
        Try
            ' Keyboard focus changes reuse pt from the last MouseDown, so the hit test may use an
            ' old point.
            Call trvTask_Click(sender, New System.EventArgs)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub trvTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvTask.MouseDown
        Try
            ' Saves the mouse position because Click gives no coordinates, and trvTask_Click
            ' hit-tests this point.
            pt.X = e.X
            pt.Y = e.Y
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub trvTask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvTask.Click
        Try
            WaitCursor()
            ' Acts only on Cell or RowIndent hits. Or evaluates both CalcHitInfo calls.
            If trvTask.CalcHitInfo(pt).HitInfoType.ToString = "Cell" Or trvTask.CalcHitInfo(pt).HitInfoType.ToString = "RowIndent" Then
                Me.lbDocuments.Visible = False
                ' A pending new-task flag forces one refill when its matching node is focused,
                ' then it is cleared.
                If blnNewTaskInFlag = True Then
                    If trvTask.FocusedNode(0) = "Task In" Then
                        FillTabPage()
                        blnNewTaskInFlag = False

                        OptimizeMemory()
                    End If
                End If

                If blnNewTaskOutFlag = True Then
                    If trvTask.FocusedNode(0) = "Task Out" Then
                        FillTabPage()
                        blnNewTaskOutFlag = False

                        OptimizeMemory()
                    End If
                End If

                ' The page Tag is built from the node text, so "Task In" becomes "<Task In>". When
                ' no page has that Tag, FillTabPage builds one, even after a refill above.
                If Not selectTabPage("<" & trvTask.FocusedNode(0).ToString & ">") Then
                    FillTabPage()
                    OptimizeMemory()
                End If
                ' Zero rows shows "0 Task", and three rows show "3 Task(s)".
                If gvActiveView.RowCount = 0 Then
                    Me.BarStaticLeftPane.Caption = "0 Task"
                Else
                    Me.BarStaticLeftPane.Caption = gvActiveView.RowCount & " Task(s)"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub trvSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvSearch.KeyUp
        Try
            ' Every key release calls MenuOnKeyUp with Nothing and "F", whichever key was pressed.
            Call MenuOnKeyUp(Nothing, "F")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
