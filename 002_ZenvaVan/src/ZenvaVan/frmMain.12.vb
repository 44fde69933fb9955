' Reacts to the user switching tabs in the main tab control by pointing the form's shared state at
' the grid on the newly shown page and redrawing the toolbar, status bar, side panels and preview
' to match. The grid is found either directly on the page or on the selected page of the nested
' tcChild tab control. From it come gvActiveView, blnthumbnail (true for a LayoutView, false for a
' GridView), ActiveTable and blnClickOnGrid. The page's Tag then selects one of four branches:
' task pages, the search page, the "<New Tab>" page, or a folder page whose Tag is a tree Path.
' Folder and search pages then reselect the saved rows, rebuild the menus and refresh the
' right-hand profile panel, and every exception is logged instead of being raised.
Imports System.Data
Imports System.IO
Imports System.Data.SqlClient

Imports MelraNexApp
Imports MelraNexApp.Explorer
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.Data
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports System.ServiceProcess

Imports System.Management
Imports AxVSPDFEDITORXLib
Imports VSPDFEDITORXLib
Imports System.DirectoryServices
Imports System.Security.Principal
Imports Microsoft.Win32.TaskScheduler
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.Search.Interop
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs on every change of tcmain's selected page, including changes made in code, so other
    ''' code that switches pages sets DonotCallSelectChange to stop this handler from running.
    ''' </summary>
    Private Sub tcMain_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcmain.SelectedPageChanged
        ' Row handles that were selected in the active grid, restored after the Select Case below;
        ' they stay Nothing for the task and new-tab branches, which exit early, and when
        ' blnLogOut is True.
        Dim selRows() As Integer = Nothing
        ' Checked before the Try, so a suppressed change leaves every panel, menu and shared field
        ' exactly as it was.
        If DonotCallSelectChange = True Then Exit Sub
        Try
            ' While logging out the page setup is skipped, but the menu, profile and header-width
            ' steps after this block still run for e.Page.
            If blnLogOut = False Then

                ' With no pages left there is no page whose controls or Tag can be read, so
                ' nothing below can run.
                If tcmain.TabPages.Count = 0 Then Return

                If tcmain.TabPages.Count > 1 Then
                    ' Leaving the search page is refused while blnSearchThread is False: the
                    ' previous search page is reselected and shown, and the handler stops before
                    ' touching anything else.
                    If e.PrevPage.Tag = "<Search>" Then
                        If blnSearchThread = False Then
                            If tcmain.SelectedTabPage.Tag <> "<Search>" Then
                                tcmain.SelectedTabPage = e.PrevPage
                                tcmain.SelectedTabPage.Show()
                                Exit Sub
                            End If
                            ' Reached only when the new page is also a search page, in which case
                            ' the flag is raised so that later switches away are allowed.
                            blnSearchThread = True
                        End If
                        ' Once a switch away from search is allowed, the objSearch form is
                        ' released, but only if it exists and has not been disposed already.
                        If tcmain.SelectedTabPage.Tag <> "<Search>" Then
                            If objSearch IsNot Nothing Then
                                If Not objSearch.IsDisposed Then
                                    objSearch.Dispose()
                                End If
                            End If
                        End If
                    End If


                End If
                ' The documents list is hidden on every switch; nothing in this handler shows it
                ' again.
                lbDocuments.Visible = False

                Dim ctl As Control
                Dim ctl2 As Control
                ' A page can hold its grid directly or inside a nested XtraTabControl; the nested
                ' case reads the controls of tcChild's selected page rather than ctl's own pages.
                For Each ctl In e.Page.Controls
                    If TypeOf ctl Is DevExpress.XtraGrid.GridControl Then
                        ' Only GridView and LayoutView main views are accepted; any other view
                        ' leaves gvActiveView and blnthumbnail at their previous values.
                        If TypeOf (CType(ctl, DevExpress.XtraGrid.GridControl)).MainView Is DevExpress.XtraGrid.Views.Grid.GridView Or TypeOf (CType(ctl, DevExpress.XtraGrid.GridControl)).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then

                            gvActiveView = (CType(ctl, DevExpress.XtraGrid.GridControl)).MainView
                            If TypeOf (CType(ctl, DevExpress.XtraGrid.GridControl)).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                                blnthumbnail = True
                            ElseIf TypeOf (CType(ctl, DevExpress.XtraGrid.GridControl)).MainView Is DevExpress.XtraGrid.Views.Grid.GridView Then
                                blnthumbnail = False
                            End If
                            ' Folder pages (Tag not starting with "<") and the search page get the
                            ' full grid setup; other special pages such as the task pages hide the
                            ' profile panel instead.
                            If Not e.Page.Tag.ToString.StartsWith("<") Or e.Page.Tag.ToString = "<Search>" Then
                                ' The tree node whose Path equals the page Tag decides the
                                ' right-hand layout: roots tagged "LC" get print and image
                                ' handling here, any other root gets SetRightPanel. A Tag with no
                                ' matching node skips both.
                                If trvExplorer.FindNodeByFieldValue("Path", e.Page.Tag) IsNot Nothing Then
                                    If Not trvExplorer.FindNodeByFieldValue("Path", e.Page.Tag).RootNode.Tag = "LC" Then
                                        SetRightPanel()
                                    Else
                                        ' On the "LC" branch, printing is disabled in thumbnail
                                        ' view, and the image group is shown only in detail view,
                                        ' while thumbnail view goes through
                                        ' visibility_GnrlTb_Bottom.
                                        If blnthumbnail Then
                                            objMain.mnuPrint.Enabled = False
                                        Else
                                            objMain.mnuPrint.Enabled = True
                                        End If
                                        If Not blnthumbnail Then
                                            grpImage.Visible = True
                                        ElseIf blnthumbnail Then
                                            visibility_GnrlTb_Bottom()
                                        End If

                                    End If
                                End If

                                ' The toggle button offers the view the user can switch to: in
                                ' thumbnail view it shows image 4 and "Details", in detail view
                                ' image 3 and "Thumbnails".
                                If blnthumbnail = True Then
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
                                ' The DataSource of the page's first control is taken as the
                                ' active table. If that cast fails, the second control is tried,
                                ' and if that fails too the exception goes to the outer Catch,
                                ' skipping the rest of the handler.
                                Try
                                    ActiveTable = CType(CType(e.Page.Controls(0), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                                Catch ex As Exception
                                    ActiveTable = CType(CType(e.Page.Controls(1), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                                End Try
                                ' With a selection, focus moves to the grid and blnClickOnGrid
                                ' becomes True, which later picks grid-based menus over tree-based
                                ' ones. The info dataset is then emptied and refilled for the info
                                ' tab that is currently open.
                                If gvActiveView.SelectedRowsCount > 0 Then

                                    ctl.Focus()
                                    ctl.Select()
                                    blnClickOnGrid = True
                                    dsInfo.Tables.Clear()
                                    TabInformation(TabInfo.SelectedTabPage.Name, "")
                                    ' The focused row's Thumbnail cell drives the preview. DBNull
                                    ' shows the no-preview image and hides the page and open
                                    ' buttons, a Bitmap is used as it is, and any other value is
                                    ' converted by ShowThumbnails. The preview is only set in
                                    ' detail view.
                                    If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail"))) Then
                                        If TypeOf gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")) Is Bitmap Then
                                            If blnthumbnail = False Then
                                                pictbtmpanel.Image = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail"))
                                            End If
                                        Else
                                            If blnthumbnail = False Then
                                                pictbtmpanel.Image = ShowThumbnails(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")))
                                            End If
                                        End If
                                    Else
                                        pictbtmpanel.Image = SetNoPreviewImage()
                                        pnlPrevNext.Visible = False
                                        cmdPrevPg.Visible = False
                                        cmdNextPg.Visible = False
                                        cmdOpenFile.Visible = False
                                    End If
                                Else 'gvActiveView.SelectedRowsCount <= 0
                                    ' Without a selection, focus goes back to the explorer tree
                                    ' and blnClickOnGrid is cleared, so the menus are later built
                                    ' from the focused tree node.
                                    trvExplorer.Focus()

                                    blnClickOnGrid = False
                                End If
                            Else
                                ' Reached for special pages other than search; the profile panel
                                ' is hidden and the bottom toolbar visibility is reset.
                                pnlProfile.Visible = False
                                visibility_GnrlTb_Bottom()
                            End If
                        End If
                    ElseIf TypeOf ctl Is DevExpress.XtraTab.XtraTabControl Then
                        ' Same steps as the direct-grid case above, applied to each grid on the
                        ' nested tab control's selected page; when several grids qualify, the last
                        ' one processed stays as gvActiveView.
                        For Each ctl2 In tcChild.SelectedTabPage.Controls
                            If TypeOf ctl2 Is GridControl Then
                                If TypeOf CType(ctl2, GridControl).MainView Is GridView Or TypeOf CType(ctl2, GridControl).MainView Is LayoutView Then
                                    gvActiveView = CType(ctl2, GridControl).MainView
                                    If TypeOf CType(ctl2, GridControl).MainView Is LayoutView Then
                                        blnthumbnail = True
                                    ElseIf TypeOf CType(ctl2, GridControl).MainView Is GridView Then
                                        blnthumbnail = False
                                    End If
                                    If Not e.Page.Tag.ToString.StartsWith("<") Or e.Page.Tag.ToString = "<Search>" Then
                                        If trvExplorer.FindNodeByFieldValue("Path", e.Page.Tag) IsNot Nothing Then
                                            If Not trvExplorer.FindNodeByFieldValue("Path", e.Page.Tag).RootNode.Tag = "LC" Then
                                                SetRightPanel()
                                            Else
                                                If blnthumbnail Then
                                                    objMain.mnuPrint.Enabled = False
                                                Else
                                                    objMain.mnuPrint.Enabled = True
                                                End If
                                                If Not blnthumbnail Then
                                                    grpImage.Visible = True
                                                ElseIf blnthumbnail Then
                                                    visibility_GnrlTb_Bottom()
                                                End If
                                            End If
                                        End If
                                        If blnthumbnail = True Then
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
                                        Try
                                            ' A child grid may be bound to a DataView, in which
                                            ' case its underlying Table is used. Any other data
                                            ' source leaves ActiveTable empty, and errors are
                                            ' logged.
                                            If TypeOf CType(ctl2, DevExpress.XtraGrid.GridControl).DataSource Is DataView Then

                                                ActiveTable = CType(CType(ctl2, DevExpress.XtraGrid.GridControl).DataSource, DataView).Table
                                            Else
                                                ActiveTable = TryCast(CType(ctl2, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                                            End If
                                        Catch ex As Exception
                                            ActiveTable = Nothing
                                            WriteLog(ex.ToString)
                                        End Try

                                        If gvActiveView.SelectedRowsCount > 0 Then
                                            ctl2.Focus()
                                            ctl2.Select()
                                            blnClickOnGrid = True
                                            dsInfo.Tables.Clear()
                                            TabInformation(TabInfo.SelectedTabPage.Name, "")
                                            If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail"))) Then
                                                If TypeOf gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")) Is Bitmap Then
                                                    If blnthumbnail = False Then
                                                        pictbtmpanel.Image = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail"))
                                                    End If
                                                Else
                                                    If blnthumbnail = False Then
                                                        pictbtmpanel.Image = ShowThumbnails(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")))
                                                    End If
                                                End If
                                            Else
                                                pictbtmpanel.Image = SetNoPreviewImage()
                                                pnlPrevNext.Visible = False
                                                cmdPrevPg.Visible = False
                                                cmdNextPg.Visible = False
                                                cmdOpenFile.Visible = False
                                            End If
                                        Else
                                            trvExplorer.Focus()
                                            blnClickOnGrid = False
                                        End If
                                    Else
                                        pnlProfile.Visible = False
                                        visibility_GnrlTb_Bottom()
                                    End If
                                End If

                            End If
                        Next

                    End If

                Next
                ' The page Tag is either a tree Path for folder pages or one of the bracketed
                ' names below for special pages.
                Select Case e.Page.Tag.ToString
                    ' Task pages focus the matching root of the task tree (0, 1 or 2) by the
                    ' trimmed page text; text that matches none of the three leaves the tree focus
                    ' unchanged.
                    Case "<Task In>", "<Task Out>", "<Personal>"
                        Select Case e.Page.Text.Trim
                            Case "Task In"
                                trvTask.FocusedNode = trvTask.Nodes(0)
                            Case "Task Out"
                                trvTask.FocusedNode = trvTask.Nodes(1)
                            Case "Personal"
                                trvTask.FocusedNode = trvTask.Nodes(2)
                        End Select
                        mnuTask.Enabled = False
                        setModuleContext("Task")
                        blnFolderSearch = False
                        FillTabPage()
                        ' Status text counts the task rows after FillTabPage, for example 3 rows
                        ' gives "3 Task(s)" and 0 rows gives "0 Task"; the other status panels are
                        ' blanked either way.
                        If gvActiveView.RowCount = 0 Then

                            BarStaticLeftPane.Caption = "0 Task"
                            barStaticTotal.Caption = ""
                            BarStaticblnk.Caption = ""
                            BarStaticblnk.Hint = ""
                        Else

                            BarStaticLeftPane.Caption = gvActiveView.RowCount & " Task(s)"

                            barStaticTotal.Caption = ""
                            BarStaticblnk.Caption = ""
                            BarStaticblnk.Hint = ""
                        End If
                        LCMenuEnableDisable(2, "T", "S")
                        ' Task pages stop here, so row reselection, the menu rebuild and the
                        ' profile panel below are never applied to them.
                        Exit Sub

                    ' The search page swaps the explorer and top trees for the search tree and
                    ' collapses the tree header panel to zero height before the right panel is
                    ' laid out.
                    Case "<Search>"
                        mnuTask.Enabled = True
                        setToolBar("Search")
                        strModule = "Search"
                        blnFolderSearch = False
                        trvExplorer.Visible = False
                        TrvTop.Visible = False
                        pnlTreeTop.Height = 0
                        trvTask.Visible = False
                        trvSearch.Visible = True
                        SetRightPanel()

                        pnlProfile.BringToFront()

                        pnlWFInfo.Visible = False
                        pnlWFInfo.SendToBack()
                        pnlProfile.Visible = True
                        ' The bottom panel and its splitter follow the checked state of the
                        ' bottom-panel menu item.
                        If mnuBtmPnl.Checked = True Then
                            PnlBottom.Visible = True
                            spiltInfotab.Visible = True


                        Else
                            PnlBottom.Visible = False
                            spiltInfotab.Visible = False
                        End If
                        ' When saving searches is enabled, the saved-search bottom panel and the
                        ' after-search group are shown and the plain search group is hidden.
                        If blnSaveSearchEnable = True Then
                            pnlsearchBottom.Visible = True
                            objMain.grpSearch.Visible = False
                            objMain.grpAfterSearch.Visible = True
                        End If
                        ' On the search page the grid is looked up by the control name
                        ' "gdExplorer" rather than by the type scan above.
                        If tcmain.SelectedTabPage.Controls.Count > 0 Then
                            Try
                                gvActiveView = CType(CType(tcmain.SelectedTabPage.Controls.Item("gdExplorer"), GridControl).MainView, ColumnView)
                            Catch ex As Exception
                                gvActiveView = CType(CType(tcmain.SelectedTabPage.Controls.Item("gdExplorer"), GridControl).MainView, ColumnView)
                            End Try

                        End If
                        ' The selected count leaves out the ".." parent row: if row 0's first
                        ' column is ".." and rows 0, 2 and 5 are selected, the count is 3 - 1 = 2,
                        ' shown as "2 Objects Selected".
                        If gvActiveView IsNot Nothing And gvActiveView.RowCount > 0 Then
                            Dim tagstr As String = gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0))
                            Dim selCount As Integer = 0
                            If tagstr = ".." And gvActiveView.IsRowSelected(0) Then
                                selCount = gvActiveView.SelectedRowsCount - 1
                            Else
                                selCount = gvActiveView.SelectedRowsCount
                            End If

                            'Search
                            If tcmain.SelectedTabPage.Tag = "<Search>" Then
                                If tcmain.SelectedTabPage.Controls.Count = 0 Then
                                    barStaticTotal.Caption = "Total Objects: " & "0"
                                    BarStaticLeftPane.Caption = "0 Objects Selected"
                                Else
                                    barStaticTotal.Caption = "Total Objects: " & gvActiveView.RowCount
                                    BarStaticLeftPane.Caption = selCount & " Objects Selected"
                                    If selCount = 0 Then
                                        BarStaticblnk.Caption = ""
                                    End If
                                End If
                            Else

                                barStaticTotal.Caption = "Total Objects: " & gvActiveView.RowCount
                                BarStaticLeftPane.Caption = selCount & " Objects Selected"
                            End If
                            selCount = 0
                        End If

                        ' blnSearchThread False hides the preview group and shows the search
                        ' bottom panels; True shows the preview picture in detail view and the
                        ' preview group.
                        If blnSearchThread = False Then
                            grpImage.Visible = False
                            pnlsearchBottom.Visible = True
                            pnlSpiltSearchBottom.Visible = True

                        Else
                            If blnthumbnail = False Then
                                pictbtmpanel.Visible = True
                            End If

                            grpImage.Visible = True


                        End If
                        ' With rows present, the view toggle is redrawn and the document bar is
                        ' shown only in thumbnail view. The focused row's thumbnail is then
                        ' previewed by the same DBNull, Bitmap or ShowThumbnails rules as above.
                        If gvActiveView.RowCount <> 0 And tcmain.SelectedTabPage.Controls.Count > 0 Then
                            If blnthumbnail = True Then
                                tbtnthumbnails.Glyph = imglstcardview.Images(4)
                                tbtnthumbnails.Caption = "Details"
                                tbtnthumbnails.Hint = "Detail View"
                                mnuThumbnails.Caption = "Details"
                                stdocbarmain.Visible = True
                            Else
                                tbtnthumbnails.Glyph = imglstcardview.Images(3)
                                tbtnthumbnails.Caption = "Thumbnails"
                                tbtnthumbnails.Hint = "Thumbnail View"
                                mnuThumbnails.Caption = "Thumbnails"
                                stdocbarmain.Visible = False
                            End If


                            If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail"))) Then
                                If TypeOf gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")) Is Bitmap Then
                                    If blnthumbnail = False Then
                                        pictbtmpanel.Image = CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")), Image)
                                    End If
                                Else
                                    If blnthumbnail = False Then
                                        pictbtmpanel.Image = ShowThumbnails(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Thumbnail")))
                                    End If
                                End If
                            Else
                                pictbtmpanel.Image = SetNoPreviewImage()
                                pnlPrevNext.Visible = False
                                cmdPrevPg.Visible = False
                                cmdNextPg.Visible = False
                                cmdOpenFile.Visible = False
                            End If
                        Else
                            ' An empty search grid, or a page with no controls, shows the
                            ' no-preview image and hides the page and open buttons.
                            pictbtmpanel.Image = SetNoPreviewImage()
                            pnlPrevNext.Visible = False
                            cmdPrevPg.Visible = False
                            cmdNextPg.Visible = False
                            cmdOpenFile.Visible = False
                        End If

                        ' The selection taken here is restored after the Select Case. Menus are
                        ' built in mode "F", from the grid selection when one exists, otherwise as
                        ' if nothing were focused.
                        selRows = gvActiveView.GetSelectedRows()
                        If tcmain.SelectedTabPage.Controls.Count > 0 Then
                            If selRows.Length > 0 Then
                                GridSelectionMenu(False, "F", "N", False)
                            Else
                                MenuOnKeyUp(Nothing, "F")
                            End If
                        Else
                            MenuOnKeyUp(Nothing, "F")
                        End If
                    ' A fresh "<New Tab>" page has no grid content, so the toggle is reset to
                    ' offer thumbnails and the counters show zero. It leaves before the shared
                    ' reselect, menu and profile steps.
                    Case "<New Tab>"
                        mnuTask.Enabled = True
                        tbtnthumbnails.Glyph = imglstcardview.Images(3)
                        tbtnthumbnails.Caption = "Thumbnails"
                        tbtnthumbnails.Hint = "Thumbnail View"
                        mnuThumbnails.Caption = "Thumbnails"
                        stdocbarmain.Visible = False

                        LCMenuEnableDisable(2, "E", "S")
                        BarStaticLeftPane.Caption = "0 Objects Selected"
                        barStaticTotal.Caption = "Total Objects: " & "0"
                        BarStaticblnk.Caption = ""
                        BarStaticblnk.Hint = ""
                        MainModule.SetMainForm()
                        Exit Sub

                    ' Any other Tag is treated as a folder Path in the explorer. The selected
                    ' count uses the same ".." rule as the search branch before the status bar is
                    ' refreshed.
                    Case Else

                        mnuTask.Enabled = True
                        If gvActiveView IsNot Nothing And gvActiveView.RowCount > 0 Then
                            Dim tagstr As String = gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0))
                            Dim selCount As Integer = 0
                            If tagstr = ".." And gvActiveView.IsRowSelected(0) Then
                                selCount = gvActiveView.SelectedRowsCount - 1
                            Else
                                selCount = gvActiveView.SelectedRowsCount
                            End If
                            BarStaticLeftPane.Caption = selCount & " Objects Selected"

                            MainModule.StatusbarDisplay()
                            selCount = 0

                        End If
                        BarStaticblnk.Caption = ""
                        BarStaticblnk.Hint = ""

                        setModuleContext("Explorer")
                        trvExplorer.Visible = True
                        trvSearch.Visible = False

                        ' The explorer tree is moved to the node for this page's Path, and that
                        ' node is remembered in preNode; a Path with no node leaves the tree focus
                        ' as it was.
                        If trvExplorer.FindNodeByFieldValue("Path", tcmain.SelectedTabPage.Tag) IsNot Nothing Then
                            trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("Path", tcmain.SelectedTabPage.Tag))

                            preNode = trvExplorer.FocusedNode
                        End If

                        ' The selection is captured before FillTabPage so that the loop after the
                        ' Select Case can select the same row handles again once the page is
                        ' filled.
                        selRows = gvActiveView.GetSelectedRows()

                        FillTabPage()

                        ' Pages under the "LC" root never show the profile panel.
                        If trvExplorer.FocusedNode IsNot Nothing AndAlso trvExplorer.FocusedNode.RootNode.Tag = "LC" Then


                            pnlProfile.Visible = False
                        End If

                End Select
            End If

            ' Each saved handle still within the current row count is selected and focused in
            ' turn, so the last one ends up focused. For example, saved {1, 4, 9} with 6 rows
            ' selects 1 and 4 and leaves 4 focused, and 9 is dropped.
            If selRows IsNot Nothing Then
                For Each row As Integer In selRows
                    If row < gvActiveView.RowCount Then
                        gvActiveView.SelectRow(row)
                        gvActiveView.FocusedRowHandle = row
                        If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Tag") = "c" Or tcmain.SelectedTabPage.Text = "Search" Then
                        End If

                    End If
                Next
            End If

            ' For folder pages the menus follow blnClickOnGrid. Tree-based menus come from the
            ' focused node when the grid had no selection, otherwise local-grid handling runs
            ' under an "LC" root and grid-selection menus in mode "E" run anywhere else.
            If Not e.Page.Tag.ToString.StartsWith("<") Then


                If blnClickOnGrid = False Then
                    MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                Else
                    If trvExplorer.FocusedNode IsNot Nothing AndAlso trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        ClickOnLocalGrid()
                    Else
                        GridSelectionMenu(False, "E", "N", False)
                    End If
                End If
            End If
            ' The profile panel and header-width steps need a focused explorer node; without one
            ' the handler ends here and SetTabPageHeaderWidth is not called.
            If trvExplorer.FocusedNode Is Nothing Then Exit Sub
            If tcmain.SelectedTabPage.Tag <> "<New Tab>" Then
                ' The search page shows a profile only when its grid exists and has rows.
                ' Otherwise the profile lookup and property grid are cleared, the edit button is
                ' disabled and reset, and the bottom tabs are emptied.
                If tcmain.SelectedTabPage.Tag = "<Search>" Then
                    If gvActiveView IsNot Nothing AndAlso objMain.tcmain.SelectedTabPage.Controls.Count > 0 AndAlso gvActiveView.RowCount > 0 Then
                        ShowRightPanelProfile()
                    Else
                        objMain.ProfPropRightPanel.clear_lkpProfile()
                        cmdEditProfile.Enabled = False
                        grpProfile.Text = "Profile"
                        objMain.ProfPropRightPanel.clear_PropGrid()
                        objMain.cmdEditProfile.Image = My.Resources.editProfile
                        objMain.cmdEditProfile.ToolTip = "Edit Profile"
                        ClearBottomTabs()

                    End If
                Else
                    ' Folder pages outside the "LC" root show the profile whenever the page has a
                    ' control.
                    If Not trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        If gvActiveView IsNot Nothing Then
                            If objMain.tcmain.SelectedTabPage.Controls.Count > 0 Then
                                ShowRightPanelProfile()
                            End If
                        End If
                    End If
                End If
            End If

            ' Header widths are recalculated last, after the page's content and captions have been
            ' settled above.
            SetTabPageHeaderWidth()


        Catch ex As Exception
            ' Errors are always written to the log and are shown to the user only when show_error
            ' is set.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
