#Region "Imports"
Imports DevExpress.XtraBars
Imports System.Resources
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports System.Net.Mail
Imports DevExpress.XtraPrinting
Imports System.IO.Path
Imports System.IO
Imports DranoLia
Imports Microsoft.VisualBasic.CallType
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Data.SqlClient
Imports Microsoft.Search.Interop
Imports System.Runtime.InteropServices
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.Utils
Imports veltevik.Docsvault.DocsvaultControls.XtraClasses
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports System.Drawing.Drawing2D
Imports DevExpress.Data
Imports DevExpress.XtraBars.Ribbon


#End Region

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Main Form And Tab Page Events"

    ''' <summary>
    ''' Selected Tab Page Change And Fire respective events
    ''' </summary>
    Private Sub tcMain_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcMain.SelectedPageChanged
        ' This stays Nothing unless the search or folder branch fills it, so task and new-tab
        ' pages skip the reselection loop.
        Dim ArrIndex() As Integer
        Try
            If Not blnLogOut Then

                If tcMain.TabPages.Count = 0 Then
                    Exit Sub
                End If

                ' Leaving a "<Search>" tab while blnSearchThread is False is undone: any other
                ' target puts the previous page back and stops. Moving to another search tab is
                ' allowed and sets blnSearchThread to True.
                If tcMain.TabPages.Count > 1 Then
                    If e.PrevPage.Tag = "<Search>" Then
                        If blnSearchThread = False Then
                            If tcMain.SelectedTabPage.Tag <> "<Search>" Then
                                tcMain.SelectedTabPage = e.PrevPage
                                tcMain.SelectedTabPage.Show()
                                Exit Sub
                            Else
                                blnSearchThread = True
                            End If
                        End If
                    End If
                End If

                Dim ctl As Control
                lbDocuments.Visible = False
                For Each ctl In e.Page.Controls
                    If TypeOf ctl Is GridControl Then
                        If TypeOf CType(ctl, GridControl).MainView Is GridView Then

                            gvActiveView = CType(CType(ctl, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)

                            ' Only folder tabs (tag without a leading "<") and search tabs get
                            ' grid and preview handling. Any other "<...>" tag hides the profile,
                            ' splitter and preview panels.
                            If e.Page.Tag.ToString.StartsWith("<") = False Or e.Page.Tag.ToString = "<Search>" Then
                                If (trvExplorer.FindNodeByFieldValue("Path", e.Page.Tag)) IsNot Nothing Then
                                    ' Under the "LC" root, print and image preview follow the
                                    ' thumbnail mode instead of calling SetRightPanel.
                                    If Not (trvExplorer.FindNodeByFieldValue("Path", e.Page.Tag).RootNode.Tag = "LC") Then
                                        SetRightPanel()
                                    Else
                                        If blnthumbnail Then
                                            objMain.mnuPrint.Enabled = False
                                        Else
                                            objMain.mnuPrint.Enabled = True
                                        End If
                                        If mnuImagePreview.Checked Then
                                            If blnthumbnail = False Then
                                                pnlPicture.Visible = True
                                            Else
                                                pnlPicture.Visible = False
                                            End If
                                        Else
                                            pnlPicture.Visible = False
                                        End If
                                    End If

                                End If

                                ' A page holds its grid at Controls(0) in detail mode and at
                                ' Controls(1) in thumbnail mode. blnthumbnail is taken from which
                                ' cast succeeds, so the order of controls on the page must not
                                ' change.
                                Try
                                    gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(0), GridControl).MainView, GridView)
                                    blnthumbnail = False
                                Catch ex As Exception
                                    blnthumbnail = True
                                    gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(1), GridControl).MainView, GridView)
                                End Try
                                ' The button offers the other view. Thumbnail mode shows "Details"
                                ' with image 4, and detail mode shows "Thumbnails" with image 3.
                                If blnthumbnail Then
                                    tbtnthumbnails.Glyph = imglstcardview.Images(4)
                                    tbtnthumbnails.Caption = "Details"
                                    tbtnthumbnails.Hint = "Detail View"
                                    mnuThumbnails.Caption = "Details"
                                Else
                                    tbtnthumbnails.Glyph = imglstcardview.Images(3)
                                    tbtnthumbnails.Caption = "Thumbnails"
                                    tbtnthumbnails.Hint = "Thumbnail View"
                                    mnuThumbnails.Caption = "Thumbnails"
                                End If
                                'This is for error handling
                                Try
                                    ' The DataTable uses the same Controls(0)/Controls(1) fallback
                                    ' as the view above.
                                    ActiveTable = CType(CType(e.Page.Controls(0), GridControl).DataSource, DataTable)
                                Catch ex As Exception
                                    ActiveTable = CType(CType(e.Page.Controls(1), GridControl).DataSource, DataTable)
                                End Try
                                ' With a selection, the grid takes focus and blnClickOnGrid is
                                ' set, which later picks the grid menu path. A DBNull thumbnail
                                ' shows the placeholder and hides the paging and open buttons.
                                If gvActiveView.SelectedRowsCount > 0 Then
                                    ctl.Focus()
                                    ctl.Select()
                                    blnClickOnGrid = True
                                    If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail"))) Then

                                        Me.PicPrev.Image = ShowThumbnails(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("Thumbnail")))

                                    Else
                                        Me.PicPrev.Image = SetNoPreviewImage()
                                        pnlPrevNext.Visible = False
                                        cmdPrevPg.Visible = False
                                        cmdNextPg.Visible = False
                                        cmdOpenFile.Visible = False
                                    End If
                                Else
                                    ' With no selection, focus goes back to the tree, and the
                                    ' menus are later rebuilt from the tree node.
                                    Me.trvExplorer.Focus()
                                    blnClickOnGrid = False
                                End If
                            Else
                                Me.pnlProfile.Dock = DockStyle.None
                                Me.pnlProfile.Visible = False
                                Me.SpcRight.Visible = False
                                Me.pnlPicture.Visible = False
                            End If
                        End If
                    End If
                Next

                Select Case e.Page.Tag.ToString
                    ' Task tabs exit early, so they never reach row reselection, the profile panel
                    ' or SetTabPageHeaderWidth.
                    Case "<Task In>", "<Task Out>", "<Personal>"
                        Select Case e.Page.Text.Trim()
                            Case "Personal"
                                ' Only a tab whose text is "Personal" moves the task tree to its
                                ' first node.
                                trvTask.FocusedNode = trvTask.Nodes(0)
                        End Select
                        mnuTask.Enabled = False

                        setModuleContext("Task")
                        FillTabPage()

                        ' With 3 rows this shows "3 Task(s)". An empty list shows "0 Task" and
                        ' clears the other status panes.
                        If gvActiveView.RowCount = 0 Then
                            BarStaticLeftPane.Caption = "0 Task"
                            barStaticTotal.Caption = ""
                            BarStaticblnk.Caption = ""
                            BarStaticblnk.Hint = ""
                        Else
                            BarStaticLeftPane.Caption = gvActiveView.RowCount & " " & "Task(s)"
                            barStaticTotal.Caption = ""
                            BarStaticblnk.Caption = ""
                            BarStaticblnk.Hint = ""
                        End If

                        LCMenuEnableDisable(2, "T", "S")
                        Exit Sub
                    Case "<Search>"
                        mnuTask.Enabled = True

                        setToolBar("Search")
                        strModule = "Search"


                        trvExplorer.Visible = False
                        trvTask.Visible = False
                        trvSearch.Visible = True


                        SetRightPanel()

                        If tcMain.SelectedTabPage.Controls.Count > 0 Then
                            Try
                                gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(0), GridControl).MainView, GridView)
                            Catch ex As Exception
                                gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(1), GridControl).MainView, GridView)
                            End Try
                        End If


                        ' A ".." row at index 0 is not counted when it is selected. For example, 4
                        ' selected rows including ".." show "3 Objects Selected".
                        If (Not gvActiveView Is Nothing) And gvActiveView.RowCount > 0 Then
                            Dim strPath As String = gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0))
                            Dim intIndex As Integer = 0
                            If strPath = ".." And gvActiveView.IsRowSelected(0) Then
                                intIndex = (gvActiveView.SelectedRowsCount) - 1
                            Else
                                intIndex = gvActiveView.SelectedRowsCount
                            End If

                            If tcMain.SelectedTabPage.Tag = "<Search>" Then
                                If tcMain.SelectedTabPage.Controls.Count = 0 Then
                                    barStaticTotal.Caption = "Total Objects: 0"
                                    BarStaticLeftPane.Caption = "0" & " " & "Objects Selected"
                                Else
                                    barStaticTotal.Caption = "Total Objects: " & gvActiveView.RowCount
                                    BarStaticLeftPane.Caption = intIndex & " " & "Objects Selected"
                                    If intIndex = 0 Then
                                        BarStaticblnk.Caption = ""
                                    End If
                                End If

                            Else
                                barStaticTotal.Caption = "Total Objects: " & gvActiveView.RowCount
                                BarStaticLeftPane.Caption = intIndex & " " & "Objects Selected"
                            End If

                            intIndex = 0
                        End If

                        ' With blnSearchThread False the search panel replaces the picture panel.
                        ' Otherwise the preview image group is shown.
                        If blnSearchThread = False Then
                            pnlPicture.Visible = False
                            pnlsearch.Visible = True
                        Else
                            Me.picSearch.Visible = False
                            Me.PicPrev.Visible = True
                            Me.grpSearch.Visible = False
                            Me.grpImage.Visible = True
                        End If
                        If gvActiveView.RowCount <> 0 And tcMain.SelectedTabPage.Controls.Count > 0 Then
                            If blnthumbnail Then
                                tbtnthumbnails.Glyph = imglstcardview.Images(4)
                                tbtnthumbnails.Caption = "Details"
                                tbtnthumbnails.Hint = "Detail View"
                                mnuThumbnails.Caption = "Details"
                            Else
                                tbtnthumbnails.Glyph = imglstcardview.Images(3)
                                tbtnthumbnails.Caption = "Thumbnails"
                                tbtnthumbnails.Hint = "Thumbnail View"
                                mnuThumbnails.Caption = "Thumbnails"
                            End If
                            If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail"))) Then
                                Me.PicPrev.Image = ShowThumbnails((gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail"))))
                            Else
                                Me.PicPrev.Image = SetNoPreviewImage()
                                pnlPrevNext.Visible = False
                                cmdPrevPg.Visible = False
                                cmdNextPg.Visible = False
                                cmdOpenFile.Visible = False
                            End If
                        Else
                            Me.PicPrev.Image = SetNoPreviewImage()
                            pnlPrevNext.Visible = False
                            cmdPrevPg.Visible = False
                            cmdNextPg.Visible = False
                            cmdOpenFile.Visible = False
                        End If

                        ' The grid menus are used only when rows are selected on a page that has
                        ' controls. In every other case MenuOnKeyUp sets the search menus.
                        ArrIndex = gvActiveView.GetSelectedRows
                        If tcMain.SelectedTabPage.Controls.Count > 0 Then
                            If ArrIndex.Length > 0 Then
                                GridSelectionMenu(False, "S", "N", False)
                            Else
                                MenuOnKeyUp(Nothing, "S")
                            End If
                        Else
                            MenuOnKeyUp(Nothing, "S")
                        End If
                    ' A new tab resets the view button to "Thumbnails" and the counts to zero,
                    ' then exits before any tree or selection handling.
                    Case "<New Tab>"
                        mnuTask.Enabled = True

                        tbtnthumbnails.Glyph = imglstcardview.Images(3)
                        tbtnthumbnails.Caption = "Thumbnails"
                        tbtnthumbnails.Hint = "Thumbnail View"
                        mnuThumbnails.Caption = "Thumbnails"

                        LCMenuEnableDisable(2, "E", "S")
                        BarStaticLeftPane.Caption = "0 Objects Selected"
                        barStaticTotal.Caption = "Total Objects: 0"
                        BarStaticblnk.Caption = ""
                        BarStaticblnk.Hint = ""


                        SetMainForm()
                        Exit Sub
                    Case Else
                        mnuTask.Enabled = True

                        If (Not gvActiveView Is Nothing) And gvActiveView.RowCount > 0 Then
                            Dim strPath As String = gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0))
                            Dim intIndex As Integer = 0
                            If strPath = ".." And gvActiveView.IsRowSelected(0) Then
                                intIndex = (gvActiveView.SelectedRowsCount) - 1
                            Else
                                intIndex = gvActiveView.SelectedRowsCount
                            End If
                            BarStaticLeftPane.Caption = intIndex & " " & "Objects Selected"

                            Call StatusbarDisplay()
                            intIndex = 0
                        End If

                        BarStaticblnk.Caption = ""
                        BarStaticblnk.Hint = ""

                        setModuleContext("Explorer")

                        trvExplorer.Visible = True
                        trvSearch.Visible = False

                        ' The tree node whose Path matches the tab tag is focused and kept in
                        ' preNode. When nothing matches, the tree focus is left as it was.
                        If (trvExplorer.FindNodeByFieldValue("Path", tcMain.SelectedTabPage.Tag)) IsNot Nothing Then
                            trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("Path", tcMain.SelectedTabPage.Tag))
                            preNode = trvExplorer.FocusedNode
                        End If

                        ' The selection is captured before FillTabPage so it can be reapplied
                        ' after the Select block.
                        ArrIndex = gvActiveView.GetSelectedRows

                        FillTabPage()

                        ' Tabs under the "LC" root never show the profile panel.
                        If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                            Me.pnlProfile.Dock = DockStyle.None
                            Me.pnlProfile.Visible = False
                            Me.SpcRight.Visible = False
                        End If

                End Select
            End If
            ' Reapplies the selection saved before the refill. Indices at or past the current
            ' RowCount are skipped, and the last valid index ends up focused.
            If Not ArrIndex Is Nothing Then
                For Each Index As Integer In ArrIndex
                    If Index < gvActiveView.RowCount Then
                        gvActiveView.SelectRow(Index)
                        gvActiveView.FocusedRowHandle = Index


                        If (gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Tag") = "c") Or (tcMain.SelectedTabPage.Text = "Search") Then
                            Dim sField As Object = ((gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path")).ToString.Substring(((gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path")).ToString.LastIndexOf("\") + 1)))
                        End If
                    End If
                Next
            End If

            ' Only folder tabs rebuild menus here. The tree-node menus are used when the grid had
            ' no selection, the local-grid handler when the root is "LC", and the grid menus
            ' otherwise.
            If Not e.Page.Tag.ToString.StartsWith("<") Then
                If Not blnClickOnGrid Then
                    Call MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                Else
                    If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        Call ClickOnLocalGrid()
                    Else
                        Call GridSelectionMenu(False, "E", "N", False)
                    End If
                End If
            End If

            ' With no focused tree node, both the profile panel and the header width update are
            ' skipped.
            If trvExplorer.FocusedNode Is Nothing Then Exit Sub

            ' The profile panel is shown only for search tabs and non-"LC" folder tabs, and only
            ' when the page has controls.
            If tcMain.SelectedTabPage.Tag <> "<New Tab>" Then
                If tcMain.SelectedTabPage.Tag = "<Search>" Then
                    If Not gvActiveView Is Nothing Then
                        If MainModule.objMain.tcMain.SelectedTabPage.Controls.Count > 0 Then
                            ShowRightPanelProfile()
                        End If
                    End If
                Else
                    If Not trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        If Not gvActiveView Is Nothing Then
                            If MainModule.objMain.tcMain.SelectedTabPage.Controls.Count > 0 Then
                                ShowRightPanelProfile()
                            End If
                        End If
                    End If
                End If
            End If
            Call SetTabPageHeaderWidth()


        Catch ex As Exception
            ' Every failure is logged. A message box appears only when Show_Error is set.
            Call WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Clicking the tab strip while "&lt;New Tab&gt;" is selected disables print, select-all and,
    ''' in the Task module, all task buttons.
    ''' </summary>
    Private Sub tcMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcMain.Click
        Try
            If tcMain.SelectedTabPage.Tag.ToString = "<New Tab>" Then
                LCMenuEnableDisable("EX", "E", "S")
                If (strModule = "Task") Then

                    tbtnNewTask.Enabled = False
                    tbtnEditTask.Enabled = False
                    tbtnDeleteTask.Enabled = False
                    tbtnMarkDone.Enabled = False
                    tbtnPriority.Enabled = False
                    tbtnFileTask.Enabled = False

                ElseIf (strModule = "Search") Then

                End If

                mnuPrint.Enabled = False
                mnuSelectAll.Enabled = False
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' A right click on a task's documents (the list clsTask puts on the Tasks tab) selects the
    ''' document under the pointer and shows Open with Check Out, Check In or Request Check In, as
    ''' the file is free, held by this user or held by another.
    ''' </summary>
    Private Sub lbDocuments_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDocuments.MouseUp
        Dim checkIn As Boolean
        Dim checkOut As Boolean
        Dim checkedOutByOther As Boolean
        Dim currentFileId As String
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                HitPoint.X = e.X
                HitPoint.Y = e.Y
                If lbDocuments.IndexFromPoint(HitPoint) >= 0 Then
                    lbDocuments.SetSelected(lbDocuments.IndexFromPoint(HitPoint), True)
                Else
                    Exit Sub
                End If
                currentFileId = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)
                If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                    ' A shortcut stands for the file it links to (-1, as cmdExecuteScalar gives, when none).
                    Dim fbCmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select coalesce(LINKTO, '-1') from CONTAINER where FILEID = @p0")
                    fbCmd.Parameters.Add("@p0", currentFileId)
                    Dim link As DataRowCollection = objDB.cmdDataset(fbCmd, New DataSet, Nothing, "L").Tables("L").Rows
                    currentFileId = If(link.Count = 0, "-1", CStr(link(0)(0)))
                End If
                If IsCheckOut(currentFileId) Then
                    If IsCheckoutByMe(currentFileId) Then
                        checkIn = True
                    Else
                        checkedOutByOther = True
                    End If
                Else
                    checkOut = True
                End If
                miCheckOut.Visibility = If(checkOut, BarItemVisibility.Always, BarItemVisibility.Never)
                miCheckIn.Visibility = If(checkIn, BarItemVisibility.Always, BarItemVisibility.Never)
                miRequestCheckIn.Visibility = If(checkedOutByOther, BarItemVisibility.Always, BarItemVisibility.Never)
                popDocuments.ShowPopup(MousePosition)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Create New Task..."

    ''' <summary>
    ''' This handles both the toolbar button and the menu item.
    ''' </summary>
    Private Sub tbtnNewTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNewTask.ItemClick, miNewTask.ItemClick
        'Creating New Task
        Dim g_dt As DataTable
        Dim objTM As clsTaskManipulation

        Try
            ' The focused row's TASKID is stored before AddTask. setFocus later searches for
            ' whatever strTaskId holds at that point. An empty view leaves strTaskId unchanged.
            If gvActiveView.RowCount <> 0 Then
                strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            End If

            Dim Ctrl2 As Control
            For Each Ctrl2 In tcMain.SelectedTabPage.Controls
                If TypeOf Ctrl2 Is GridControl Then
                    g_dt = CType(CType(Ctrl2, GridControl).DataSource, DataTable)
                End If
            Next

            objTM = New clsTaskManipulation()
            objTM.AddTask()

            Dim obi As BarItemLink

            ' A single row after the add means the list was just filled from empty, so the toolbar
            ' items tagged "Task" are enabled.
            If gvActiveView.RowCount = 1 Then
                For Each obi In tbMain.ItemLinks
                    If obi.Item.Tag = "Task" Then
                        obi.Item.Enabled = True
                    End If
                Next
            End If

            ' Focus moves only after AddTask returns. Any exception skips it and is logged
            ' instead.
            Call setFocus()

        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            objTM = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Searches gvActiveView when the task tree is visible and gvTasks otherwise. The first row
    ''' whose TASKID matches gets focus, and with no match the focus is unchanged.
    ''' </summary>
    Public Sub setFocus()
        Dim j As Integer

        Try
            If trvTask.Visible Then
                For j = 0 To gvActiveView.RowCount - 1
                    If gvActiveView.GetRowCellValue(j, "TASKID") = strTaskId Then
                        gvActiveView.FocusedRowHandle = j
                        Exit Sub
                    End If
                Next
            Else

                For j = 0 To gvTasks.RowCount - 1
                    If gvTasks.GetRowCellValue(j, "TASKID") = strTaskId Then
                        gvTasks.FocusedRowHandle = j
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
End Namespace
