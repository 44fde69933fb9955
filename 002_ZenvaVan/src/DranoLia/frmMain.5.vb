' Switches the main window between its Explorer, Task and Search modules and keeps the tab strip,
' grids, status bar and toolbar in step with that choice. A toolbar or menu click sets the module
' context and calls FillTabPage. FillTabPage either reselects a tab already open for the focused
' tree node or rebuilds the current tab, then stores the tab's grid view and table in the shared
' gvActiveView and ActiveTable. Tab tags starting with "<" mark tabs that are not folder views,
' such as the trailing "<New Tab>" placeholder, the "<Search>" tab and task tabs. setToolBar reads
' the selected tab and trvTask to decide which toolbar items show and which are enabled.
#Region " Imports "
Imports System.Data.OleDb
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports TaskScheduler
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraExport
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.ViewInfo
Imports DevExpress.XtraEditors.ViewInfo
#End Region

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Sets each toolbar item's visibility and enabled state for moduleName. The first pass makes
    ''' every item visible and works out enablement for "Task" items. The second pass hides items
    ''' whose tag does not mention the module.
    ''' </summary>
    Public Sub setToolBar(ByVal moduleName As String)
        Dim blnCurrentTask As Boolean
        Dim blnNoTab As Boolean
        Try
            ' With no tab pages, SelectedTabPage is not read, so the "Current Tasks" check is
            ' skipped and blnCurrentTask stays False.
            If tcMain.TabPages.Count = 0 Then
                blnNoTab = True
            End If
            If Not blnNoTab Then
                ' A SimpleButton captioned "Current Tasks" on the selected tab marks the
                ' current-tasks view, which changes which task actions are allowed.
                For Each ctl As Control In tcMain.SelectedTabPage.Controls
                    If TypeOf ctl Is DevExpress.XtraEditors.SimpleButton AndAlso ctl.Text = "Current Tasks" Then
                        blnCurrentTask = True
                    End If
                Next
            End If
            ' Only items tagged exactly "Task" get enablement rules here; every other item is just
            ' made visible again, ready for the filtering pass below.
            For Each lnkItem As BarItemLink In tbMain.ItemLinks
                Select Case lnkItem.Item.Tag
                    Case "Task"
                        lnkItem.Item.Visibility = BarItemVisibility.Always
                        If Not blnCurrentTask Then
                            ' A focused task node text shorter than 7 characters, or no focused
                            ' node, is treated as not an "In" folder.
                            If trvTask.FocusedNode IsNot Nothing AndAlso trvTask.FocusedNode.Item(0).ToString.Length >= 7 AndAlso trvTask.FocusedNode.Item(0).ToString.Substring(5, 2) = "In" Then
                                ' In an "In" folder only these three actions stay enabled. For
                                ' example, node text "ABCDEIn box" has "In" at positions 5–6, so
                                ' New Task is disabled but Mark Done stays enabled.
                                If Not (lnkItem.Item.Name = "tbtnMarkDone" Or lnkItem.Item.Name = "tbtnReports" Or lnkItem.Item.Name = "tbtnEditTask") Then
                                    lnkItem.Item.Enabled = False
                                Else
                                    lnkItem.Item.Enabled = True
                                End If
                            Else
                                lnkItem.Item.Enabled = True
                            End If
                            ' The File Task glyph is image 8 outside the current-tasks view and
                            ' image 9 inside it.
                            If lnkItem.Item.Name = "tbtnFileTask" Then
                                lnkItem.Item.Glyph = imglstTaskActions.Images(8)
                            End If
                        Else
                            If lnkItem.Item.Name = "tbtnFileTask" Then
                                lnkItem.Item.Enabled = True
                                lnkItem.Item.Glyph = imglstTaskActions.Images(9)
                            Else
                                lnkItem.Item.Enabled = False
                            End If
                        End If
                        ' An empty grid overrides the choices above: every task action is disabled
                        ' except New Task. New Task is also disabled when the focused task node is
                        ' an "In" folder.
                        If Not gvActiveView Is Nothing Then
                            If gvActiveView.RowCount = 0 Then
                                If Not lnkItem.Item.Name = "tbtnNewTask" Or (trvTask.FocusedNode IsNot Nothing AndAlso trvTask.FocusedNode.Item(0).ToString.Length >= 7 AndAlso trvTask.FocusedNode.Item(0).ToString.Substring(5, 2) = "In") Then
                                    lnkItem.Item.Enabled = False
                                Else
                                    lnkItem.Item.Enabled = True
                                End If
                            End If
                        End If
                    ' Non-task items are reset to visible here so the next loop starts from a
                    ' known state each time the module changes.
                    Case Else
                        lnkItem.Item.Visibility = BarItemVisibility.Always
                End Select
            Next
            ' InStr with CompareMethod.Text matches case-insensitively. For moduleName "Task", a
            ' tag "Task" gives position 1 and the item stays visible, while a tag "Explorer" gives
            ' 0 and the item is hidden.
            For Each lnkTag As BarItemLink In tbMain.ItemLinks
                If InStr(CStr(lnkTag.Item.Tag), moduleName, CompareMethod.Text) <= 0 And lnkTag.Item.Tag <> Nothing Then
                    lnkTag.Item.Visibility = BarItemVisibility.Never
                End If
            Next
        Catch ex As Exception
            ' Errors are logged, and are shown in a message box only when SHOW_ERROR is set.
            WriteLog(ex.ToString())
            If SHOW_ERROR Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Rebuilds the saved-search tree under the root of the focused node: six fixed searches first,
    ''' then the saved searches from the database. trvSearch must have a focused node when this
    ''' runs.
    ''' </summary>
    Private Sub FillSaveSearchTree()
        Dim nodItem As TreeListNode
        Dim dtrDatareader As FbDataReader
        Try
            ' Clearing first keeps repeated calls from duplicating entries.
            trvSearch.FocusedNode.RootNode.Nodes.Clear()
            nodItem = trvSearch.AppendNode(New Object() {"Checked Out"}, trvSearch.FocusedNode.RootNode)
            nodItem.ImageIndex = 13
            nodItem.SelectImageIndex = 13
            ' The fixed searches carry the string tags "-1" to "-6", one per entry, in this order.
            nodItem.Tag = "-1"
            nodItem = trvSearch.AppendNode(New Object() {"Modified within 15 days"}, trvSearch.FocusedNode.RootNode)
            nodItem.ImageIndex = 13
            nodItem.SelectImageIndex = 13
            nodItem.Tag = "-2"
            nodItem = trvSearch.AppendNode(New Object() {"Created Today"}, trvSearch.FocusedNode.RootNode)
            nodItem.ImageIndex = 13
            nodItem.SelectImageIndex = 13
            nodItem.Tag = "-3"
            nodItem = trvSearch.AppendNode(New Object() {"Created Yesterday"}, trvSearch.FocusedNode.RootNode)
            nodItem.ImageIndex = 13
            nodItem.SelectImageIndex = 13
            nodItem.Tag = "-4"
            nodItem = trvSearch.AppendNode(New Object() {"Created within week"}, trvSearch.FocusedNode.RootNode)
            nodItem.ImageIndex = 13
            nodItem.SelectImageIndex = 13
            nodItem.Tag = "-5"
            nodItem = trvSearch.AppendNode(New Object() {"Modified within week"}, trvSearch.FocusedNode.RootNode)
            nodItem.ImageIndex = 13
            nodItem.SelectImageIndex = 13
            nodItem.Tag = "-6"

            ' Saved searches come sorted by SSNAME. Each node shows the name and keeps the SSNO
            ' value as its tag.
            dtrDatareader = objDB.cmdExecuteReader("Select SSNAME,SSNO from SAVESEARCH order by SSNAME")
            While dtrDatareader.Read
                nodItem = trvSearch.AppendNode(New Object() {dtrDatareader(0)}, trvSearch.FocusedNode.RootNode)
                nodItem.Tag = dtrDatareader(1)
                nodItem.ImageIndex = 13
                nodItem.SelectImageIndex = 13
            End While
            trvSearch.ExpandAll()
        Catch ex As Exception
        Finally
            ' The reader starts as Nothing, so this check also covers a failure before
            ' cmdExecuteReader returns. The empty Catch means any error just ends the filling,
            ' with no log or message.
            If Not dtrDatareader Is Nothing Then
                dtrDatareader.Close()
            End If
        End Try
    End Sub
#End Region
#Region "Menu Events"

    ''' <summary>
    ''' Handles both the toolbar button and the menu item for the Task module. It does nothing while
    ''' blnSearchThread is False.
    ''' </summary>
    Private Sub tbtnTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnTask.ItemClick, mnuTask.ItemClick
        Try
            If Not blnSearchThread Then Exit Sub
            setModuleContext("Task")


            ' The context is set before and again after GetTaskIndicators, so the module is "Task"
            ' when FillTabPage runs.
            GetTaskIndicators()
            setModuleContext("Task")
            FillTabPage()
            ' The status bar shows "0 Task" for an empty grid and otherwise "N Task(s)", e.g. "3
            ' Task(s)". The other two panes are cleared.
            If gvActiveView.RowCount = 0 Then
                BarStaticLeftPane.Caption = "0 Task"
            Else
                BarStaticLeftPane.Caption = CType(gvActiveView.RowCount, String) + " Task(s)"
            End If

            barStaticTotal.Caption = ""
            BarStaticblnk.Caption = ""
            BarStaticblnk.Hint = ""

        Catch ex As Exception
            WriteLog(ex.ToString())
            If SHOW_ERROR Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unlike Task and Search, this handler does not check blnSearchThread.
    ''' </summary>
    Private Sub tbtnExplorer_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnExplorer.ItemClick
        Try
            setModuleContext("Explorer")

            ' The blank "<New Tab>" placeholder is not refilled; it waits until a folder is chosen
            ' in the tree.
            If tcMain.SelectedTabPage.Tag <> "<New Tab>" Then
                FillTabPage()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If SHOW_ERROR Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
  
    ''' <summary>
    ''' Only the module context is set here; the search tab is not filled.
    ''' </summary>
    Private Sub tbtnSearch_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSearch.ItemClick, mnuSearch.ItemClick
        Try
            If Not blnSearchThread Then Exit Sub
            setModuleContext("Search")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If SHOW_ERROR Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Tab Functions"
    ''' <summary>
    ''' Fills or reselects the tab for the current strModule and sets gvActiveView and ActiveTable
    ''' from that tab's grid. Each module first tries to reuse an existing tab and exits early when
    ''' it can; otherwise the selected tab is cleared and rebuilt.
    ''' </summary>
    Public Sub FillTabPage()
        Dim ctlGrid As New Control
      
        ' blnFilltab blocks re-entry while a fill is running. It is reset in Finally, so early
        ' Exit Sub paths inside the Try also release it.
        If blnFilltab Then Exit Sub
        ' A tab's grid is its first control unless that control has a Tag, in which case the grid
        ' is the second control.
        If tcMain.SelectedTabPage.Controls.Count > 0 Then

            If tcMain.SelectedTabPage.Controls(0).Tag Is Nothing Then
                ctlGrid = CType(tcMain.SelectedTabPage.Controls(0), Control)
            Else
                ctlGrid = CType(tcMain.SelectedTabPage.Controls(1), Control)
            End If
        End If


        ' The flag is set only after the check above, so the guard applies to the whole Try block.
        blnFilltab = True

        Try
            Select Case strModule
                Case "Explorer" '1
                    mnuImagePreview.Enabled = True
                    mnuSubRightPanel.Enabled = True
                    mnuSubArrangeIcon.Enabled = True
                    Dim nod As TreeListNode
                    nod = Me.trvExplorer.FocusedNode
                    ' Nodes under an "LC" root get a fixed property/task/notes layout with the
                    ' profile panel hidden; other roots use SetRightPanel.
                    If (nod.RootNode.Tag = "LC") Then
                        mnuSubRightPanel.Enabled = False
                        pnlProperty.Dock = DockStyle.Top
                        pnlTask.Dock = DockStyle.Fill
                        pnlNotes.Dock = DockStyle.Bottom
                        pnlProfile.Dock = DockStyle.None
                        pnlProfile.Visible = False
                        SpcRight.Visible = False

                    Else
                        mnuSubRightPanel.Enabled = True
                        Call SetRightPanel()
                    End If
                    ' A tab whose tag equals the node's Path already shows that folder, so it is
                    ' reselected instead of rebuilt.
                    If Me.selectTabPage(trvExplorer.FocusedNode.Item("Path")) Then
                        If (trvExplorer.FocusedNode.RootNode.Tag = "DV") Then
                            ' For "DV" roots the rebuild flag is keyed by the file name of the tab
                            ' tag. A flag equal to True is reset, the picture is disposed, and
                            ' control jumps to skip to rebuild the tab.
                            If htTabCollection.ContainsKey(IO.Path.GetFileName(CType(tcMain.SelectedTabPage.Tag, String))) Then
                                If htTabCollection(IO.Path.GetFileName(CType(tcMain.SelectedTabPage.Tag, String))) = True Then
                                    htTabCollection(IO.Path.GetFileName(CType(tcMain.SelectedTabPage.Tag, String))) = "FALSE"
                                    DisposePicture()
                                    GoTo skip
                                End If
                            End If
                        ElseIf (trvExplorer.FocusedNode.RootNode.Tag = "LC") Then
                            ' For "LC" roots the same flag is keyed by the full tab tag.
                            If htTabCollection.ContainsKey((tcMain.SelectedTabPage.Tag)) Then
                                If htTabCollection((tcMain.SelectedTabPage.Tag)) = True Then
                                    htTabCollection((tcMain.SelectedTabPage.Tag)) = "FALSE"
                                    DisposePicture()
                                    GoTo skip
                                End If
                            End If
                        End If
                        ' Reuse path: the existing grid becomes the active view. The narrow,
                        ' fixed-width Icon column is set only when columns exist.
                        If tcMain.SelectedTabPage.Controls(0).Tag Is Nothing Then
                            ctlGrid = CType(tcMain.SelectedTabPage.Controls(0), Control)
                        Else
                            ctlGrid = CType(tcMain.SelectedTabPage.Controls(1), Control)
                        End If
                        If TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).MainView Is GridView Then
                            gvActiveView = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).MainView, GridView)
                            If gvActiveView.Columns.Count > 0 Then
                                gvActiveView.Columns("Icon").Width = 10
                                gvActiveView.Columns("Icon").OptionsColumn.AllowSize = False
                            End If
                        End If
                        ActiveTable = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                        preNode = Me.trvExplorer.FocusedNode
                        ' Returning here leaves the reselected tab as it is; Finally still runs.
                        Exit Sub
skip:
                    Else
                        ' No tab matched. A folder tab, whose tag has no "<" prefix, drops its
                        ' hash entry and picture, and is then cleared below and reused for the new
                        ' folder.
                        If Not tcMain.SelectedTabPage.Tag.ToString.StartsWith("<") Then
                            RemoveHashTable(IO.Path.GetFileName(CType(tcMain.SelectedTabPage.Tag, String)))
                            DisposePicture()
                        End If
                    End If
                  
                Case "Task"
                    ' The task tab tag is the node text before any "(", trimmed and wrapped in
                    ' angle brackets; for example "Inbox (3)" gives "<Inbox>".
                    If Not selectTabPage("<" & trvTask.FocusedNode.Item(0).ToString.Substring(0, IIf((trvTask.FocusedNode.Item(0).ToString.IndexOf("(") <> -1), CType(trvTask.FocusedNode.Item(0).ToString.IndexOf("("), Integer), CType(trvTask.FocusedNode.Item(0).ToString.Length, Integer))).Trim & ">") Then
                        ' When no task tab exists and the current tab is a folder tab or the
                        ' search tab, the last tab, the placeholder, is selected so that tab is
                        ' not overwritten.
                        If (Not tcMain.SelectedTabPage.Tag.ToString.StartsWith("<")) Or (tcMain.SelectedTabPage.Tag.ToString = "<Search>") Then
                            tcMain.SelectedTabPage = tcMain.TabPages(tcMain.TabPages.Count - 1)
                        End If
                    End If
                    Dim ctrl As Control
                    ' Controls are removed from the last index down so removing one does not shift
                    ' the indexes still to be visited.
                    For i As Short = CType(tcMain.SelectedTabPage.Controls.Count - 1, Short) To 0 Step -1
                        ctrl = CType(tcMain.SelectedTabPage.Controls.Item(i), Control)
                        tcMain.SelectedTabPage.Controls.Remove(ctrl)
                    Next
                    pnlProfile.Dock = DockStyle.None
                    pnlProfile.Visible = False
                    SpcRight.Visible = False
                    pnlPicture.Visible = False
                    mnuImagePreview.Enabled = False
                    mnuSubRightPanel.Enabled = False
                    mnuSubArrangeIcon.Enabled = False
                    mnuSelectAll.Enabled = False
                    mnuTask.Enabled = False
                Case "Search"
                    Call SetRightPanel()

                    ' An existing search tab with content is reused as is and nothing is rebuilt.
                    If selectTabPage("<Search>") Then
                        If tcMain.SelectedTabPage.Controls.Count > 0 Then
                            ' The grid is taken again from the search tab just selected.
                            If tcMain.SelectedTabPage.Controls(0).Tag Is Nothing Then
                                ctlGrid = CType(tcMain.SelectedTabPage.Controls(0), Control)
                            Else
                                ctlGrid = CType(tcMain.SelectedTabPage.Controls(1), Control)
                            End If
                            gvActiveView = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).MainView, GridView)
                            ActiveTable = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                            Exit Sub
                        End If
                    End If
            End Select

            ' Rebuild path: the selected tab is emptied before the module's content is created in
            ' it.
            tcMain.SelectedTabPage.Controls.Clear()
            Dim nodeItem As TreeListNode
            Select Case strModule
                Case "Explorer" '1
                    nodeItem = Me.trvExplorer.FocusedNode
                    ' FillGrid loads the focused folder's contents into the selected tab.
                    objGrid = New clsGrid
                    objGrid.FillGrid(trvExplorer.FocusedNode)
                    ' Non-"LC" folders also get a thumbnail view, built under a wait cursor. They
                    ' are registered in the hash table by the file name of the tab tag, while "LC"
                    ' folders use the full tag.
                    If Not nodeItem.RootNode.Tag = "LC" Then
                        WaitCursor()
                        Call objGrid.ThumbnailViewCreate()
                        objGrid = Nothing
                        DefaultCursorProf()
                        AddHashTable(IO.Path.GetFileName(CType(tcMain.SelectedTabPage.Tag, String)))
                    Else
                        blnthumbnail = False
                        AddHashTable((tcMain.SelectedTabPage.Tag))
                    End If
                    preNode = Me.trvExplorer.FocusedNode

                    If tcMain.SelectedTabPage.Controls(0).Tag Is Nothing Then
                        ctlGrid = CType(tcMain.SelectedTabPage.Controls(0), Control)
                    Else
                        ctlGrid = CType(tcMain.SelectedTabPage.Controls(1), Control)
                    End If

                Case "Task"
                    objTask = New clsTask
                Case "Search"
                    tcMain.SelectedTabPage.Text = "Search"
                    tcMain.SelectedTabPage.Tag = "<Search>"
            End Select
            If strModule = "Task" Then
                ' Task tabs are expected to hold their grid as the third control.
                gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(2), DevExpress.XtraGrid.GridControl).MainView, GridView)
            Else
                If tcMain.SelectedTabPage.Controls.Count > 0 Then
                    gvActiveView = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).MainView, GridView)
                    ' Row 0 is unselected so a new view opens with nothing selected. With
                    ' thumbnails, the first thumbnail is also marked "U".
                    If gvActiveView.RowCount > 0 Then
                        gvActiveView.UnselectRow(0)
                        If blnthumbnail Then
                            If objMain.tcMain.SelectedTabPage.Controls("pnlThControl").Controls("pnlwindow").Controls.Count > 0 Then
                                Dim ctlTh As Control = objMain.tcMain.SelectedTabPage.Controls("pnlThControl").Controls("pnlwindow").Controls(0)
                                CType(ctlTh, UCth).SelectTh = "U"
                            End If
                        End If
                    End If
                    ActiveTable = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                End If
                ' The Icon column shows no caption and cannot be resized.
                If gvActiveView.Columns.Count > 0 Then
                    gvActiveView.Columns("Icon").OptionsColumn.ShowCaption = False
                    gvActiveView.Columns("Icon").OptionsColumn.AllowSize = False
                End If
            End If
            ' Filling the last tab, the placeholder, turns it into a real tab, so a fresh
            ' placeholder is appended and the strip always ends with one.
            If Me.tcMain.SelectedTabPage Is Me.tcMain.TabPages(tcMain.TabPages.Count - 1) Then
                AddTabPage()
            End If
            SetTabPageHeaderWidth()
            If strModule = "Explorer" Then
                Dim cellValue As String
                If Not gvActiveView Is Nothing And gvActiveView.RowCount > 0 Then

                    cellValue = CType(gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0)), String)
                    Dim blnMinus As Int32
                    ' A selected ".." parent row is not counted. For example, 3 selected rows
                    ' including ".." show "2 Objects Selected".
                    blnMinus = gvActiveView.SelectedRowsCount
                    If cellValue = ".." And gvActiveView.IsRowSelected(0) = True Then
                        blnMinus = blnMinus - 1
                    End If
                    BarStaticLeftPane.Caption = CType(blnMinus, String) + " Objects Selected"

                    ' When the focused node's own tag is "DV" or "LC", every row counts. Otherwise
                    ' the ".." row is subtracted with a floor of zero, so 5 rows give "Total
                    ' Objects: 4".
                    If objMain.trvExplorer.FocusedNode.Tag = "DV" Or objMain.trvExplorer.FocusedNode.Tag = "LC" Then
                        barStaticTotal.Caption = "Total Objects: " + CType(objMain.gvActiveView.RowCount, String)
                    Else
                        barStaticTotal.Caption = "Total Objects: " & IIf(objMain.gvActiveView.RowCount - 1 < 0, 0, objMain.gvActiveView.RowCount - 1)

                    End If
                End If
                blnClickOnGrid = False
            End If
            If strModule = "Task" Then
                ' Task mode refreshes the task toolbar. For a non-empty grid it calls the
                ' row-changed handler with previous handle -999999 and new handle 0, so the first
                ' row's details load as if focus had just moved there.
                SetTaskToolbar()
                If Not gvActiveView.RowCount = 0 Then
                    objTask.gvTask_FocusedRowChanged(objTask, New DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs(-999999, 0))
                End If
            End If
            setTabPageImage()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on every exit from the Try, including the early returns, so blnFilltab never
            ' stays set.
            OptimizeMemory()
            blnFilltab = False
        End Try

    End Sub

    ''' <summary>
    ''' Appends the placeholder tab that FillTabPage fills when a folder is opened into it.
    ''' </summary>
    Public Sub AddTabPage()
        Dim lblTabPageBlank As Label = New Label
        Try
            Dim tbTabPage As DevExpress.XtraTab.XtraTabPage = New DevExpress.XtraTab.XtraTabPage
            tbTabPage.Text = "New Tab"
            ' The "<" prefix marks this as a non-folder tab for the StartsWith("<") checks in
            ' FillTabPage.
            tbTabPage.Tag = "<New Tab>"
            lblTabPageBlank.TextAlign = ContentAlignment.MiddleCenter
            lblTabPageBlank.Font = New Font(MyBase.Font.Name, 10, FontStyle.Regular, GraphicsUnit.Point)
            lblTabPageBlank.Dock = DockStyle.Fill
            lblTabPageBlank.Text = "Select a cabinet/folder in the folder-tree list on the left to view its contents in this tab. You can also start a new search or view tasks by clicking on the appropriate icons above"
            tbTabPage.Controls.Add(lblTabPageBlank)
            ' The page is added to the control collection and to TabPages in turn.
            tcMain.Controls.Add(tbTabPage)
            tcMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {tbTabPage})
        Catch ex As Exception
            WriteLog(ex.ToString())
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first tab whose tag string equals Tag and returns True; returns False when no
    ''' tab matches.
    ''' </summary>
    Public Function selectTabPage(ByVal Tag As String) As Boolean
        Dim newTabPage As DevExpress.XtraTab.XtraTabPage
        Try

            ' Each tab's Tag has ToString called on it. If a tab has no Tag, the exception is
            ' logged and the function returns its default, False.
            For Each newTabPage In tcMain.TabPages
                If newTabPage.Tag.ToString = Tag Then
                    tcMain.SelectedTabPage = newTabPage
                    selectTabPage = True
                    Exit Function
                End If
            Next
            ' Reached only when the loop found no match, so the current selection is left
            ' unchanged.
            selectTabPage = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If SHOW_ERROR Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
#End Region

End Class
End Namespace
