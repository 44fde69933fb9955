' Keeps the main form's panels, menus, toolbar captions and status bar in step with the selected
' tab of tcMain, and drives the document list that a task page shows. Switching tabs re-reads
' gvActiveView, ActiveTable and blnthumbnail from the new page's grid, then branches on the page
' Tag: task tags, "<Search>", "<New Tab>", or anything else, which is treated as an explorer path.
' The right-click menu of lbDocuments, and its Open, Check Out, Check In and Request Check In
' actions, turn each entry of documents into a file id. A shortcut's id is first replaced by its
' LINKTO target. New Task stores the focused TASKID in strTaskId, which setFocus later uses to
' refocus that row.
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
        ' Row handles selected on the new page. Only the "<Search>" and fallback branches fill it.
        ' The task and "<New Tab>" branches exit before it is read, so the reselection loop after
        ' the Select never runs for them.
        Dim ArrIndex() As Integer
        Try
            ' During logout the whole page-specific block is skipped. ArrIndex then stays Nothing,
            ' so only the menu, panel and header-width code after this block runs.
            If Not blnLogOut Then

                If tcMain.TabPages.Count = 0 Then
                    Exit Sub
                End If

                ' Leaving a "<Search>" page while blnSearchThread is False forces the selection
                ' back to that page, unless the new page is also a search page. Moving between two
                ' search pages sets blnSearchThread to True instead.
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
                ' The task document list is hidden on every switch. This handler never shows it
                ' again.
                lbDocuments.Visible = False
                ' Only a GridControl whose MainView is a GridView updates state. Every such grid
                ' on the page sets gvActiveView, so the last one found wins.
                For Each ctl In e.Page.Controls
                    If TypeOf ctl Is GridControl Then
                        If TypeOf CType(ctl, GridControl).MainView Is GridView Then

                            gvActiveView = CType(CType(ctl, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)

                            ' A Tag that does not start with "<" is an explorer path. "<Search>"
                            ' pages share this path. Other bracketed tags go to the Else branch
                            ' below. VB's Or evaluates both sides.
                            If e.Page.Tag.ToString.StartsWith("<") = False Or e.Page.Tag.ToString = "<Search>" Then
                                ' The root of the explorer node whose Path equals the tag decides
                                ' the panels. A root other than "LC" uses SetRightPanel. An "LC"
                                ' root sets Print and the picture panel from blnthumbnail, which
                                ' here still holds the previous page's value, because it is
                                ' recomputed just below.
                                If (trvExplorer.FindNodeByFieldValue("Path", e.Page.Tag)) IsNot Nothing Then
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

                                ' Thumbnail mode is read from the page layout. If Controls(0)
                                ' cannot be cast to a GridControl, the grid is taken from
                                ' Controls(1) and the page counts as a thumbnail page. A second
                                ' failure is caught by the outer handler.
                                Try
                                    gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(0), GridControl).MainView, GridView)
                                    blnthumbnail = False
                                Catch ex As Exception
                                    blnthumbnail = True
                                    gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(1), GridControl).MainView, GridView)
                                End Try
                                ' The toggle button offers the other view. In thumbnail mode it
                                ' shows image 4 and "Details"; otherwise it shows image 3 and
                                ' "Thumbnails". The menu caption follows.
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
                                    ' Same Controls(0) then Controls(1) fallback as above, applied
                                    ' to e.Page to find the bound DataTable.
                                    ActiveTable = CType(CType(e.Page.Controls(0), GridControl).DataSource, DataTable)
                                Catch ex As Exception
                                    ActiveTable = CType(CType(e.Page.Controls(1), GridControl).DataSource, DataTable)
                                End Try
                                ' When rows are selected, the grid takes focus and blnClickOnGrid
                                ' becomes True; this flag later chooses the menu handler. The
                                ' preview comes from the focused row's Thumbnail column. A DBNull
                                ' thumbnail gives the no-preview image and hides the paging and
                                ' open buttons. With no selection, focus goes to the explorer
                                ' tree.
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
                                    Me.trvExplorer.Focus()
                                    blnClickOnGrid = False
                                End If
                            Else
                                ' Bracketed pages other than "<Search>", such as task or new-tab
                                ' pages, hide the profile panel, the right splitter and the
                                ' picture panel.
                                Me.pnlProfile.Dock = DockStyle.None
                                Me.pnlProfile.Visible = False
                                Me.SpcRight.Visible = False
                                Me.pnlPicture.Visible = False
                            End If
                        End If
                    End If
                Next

                ' Second dispatch on the same Tag. It sets the module, toolbar and status captions
                ' for each kind of page.
                Select Case e.Page.Tag.ToString
                    Case "<Task In>", "<Task Out>", "<Personal>"
                        ' Only a page titled "Personal" moves trvTask's focus, to its first node.
                        Select Case e.Page.Text.Trim()
                            Case "Personal"
                                trvTask.FocusedNode = trvTask.Nodes(0)
                        End Select
                        mnuTask.Enabled = False

                        ' FillTabPage runs before the row count is read, so the status bar
                        ' reflects the page as FillTabPage leaves it.
                        setModuleContext("Task")
                        FillTabPage()

                        ' Example: 3 rows give "3 Task(s)", and 0 rows give "0 Task". The total
                        ' and blank captions are cleared either way.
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
                        ' Task pages end here, skipping the row reselection, menu, profile and
                        ' header-width steps below.
                        Exit Sub
                    Case "<Search>"
                        mnuTask.Enabled = True

                        setToolBar("Search")
                        strModule = "Search"


                        ' Search pages show only the search tree; the explorer and task trees are
                        ' hidden.
                        trvExplorer.Visible = False
                        trvTask.Visible = False
                        trvSearch.Visible = True


                        SetRightPanel()

                        ' gvActiveView is re-read with the same Controls(0)/Controls(1) fallback.
                        ' A page with no controls keeps the view left from an earlier page.
                        If tcMain.SelectedTabPage.Controls.Count > 0 Then
                            Try
                                gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(0), GridControl).MainView, GridView)
                            Catch ex As Exception
                                gvActiveView = CType(CType(tcMain.SelectedTabPage.Controls(1), GridControl).MainView, GridView)
                            End Try
                        End If


                        ' The selected count leaves out a ".." parent row. Example: 3 selected
                        ' rows with ".." in row 0 and selected give "2 Objects Selected". The same
                        ' 3 rows without ".." give 3.
                        If (Not gvActiveView Is Nothing) AndAlso gvActiveView.RowCount > 0 Then
                            Dim strPath As String = gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0))
                            Dim intIndex As Integer = 0
                            If strPath = ".." And gvActiveView.IsRowSelected(0) Then
                                intIndex = (gvActiveView.SelectedRowsCount) - 1
                            Else
                                intIndex = gvActiveView.SelectedRowsCount
                            End If

                            If tcMain.SelectedTabPage.Tag = "<Search>" Then
                                ' A search page without a grid reports zero totals, even when
                                ' gvActiveView, kept from an earlier page, has rows.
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
                        ' With it True the preview image group is shown in place of the search
                        ' group.
                        If blnSearchThread = False Then
                            pnlPicture.Visible = False
                            pnlsearch.Visible = True
                        Else
                            Me.picSearch.Visible = False
                            Me.PicPrev.Visible = True
                            Me.grpSearch.Visible = False
                            Me.grpImage.Visible = True
                        End If
                        ' A preview is loaded only when the view has rows and the page has a grid.
                        ' Otherwise the no-preview image is shown and the paging and open buttons
                        ' are hidden.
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

                        ' The selection is kept for reselection after the Select. It also picks
                        ' the menu state: GridSelectionMenu when rows are selected, and
                        ' MenuOnKeyUp with no node when nothing is selected or the page has no
                        ' grid.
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
                    ' A "<New Tab>" page resets the toggle to Thumbnails and the counts to zero.
                    ' It then calls SetMainForm and exits, so none of the code after the Select
                    ' runs for it.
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
                    ' Path pages, and any bracketed tag not listed above, go through the explorer
                    ' branch.
                    Case Else
                        mnuTask.Enabled = True

                        ' Same ".." rule as the search branch. StatusbarDisplay then fills the
                        ' remaining status captions.
                        If (Not gvActiveView Is Nothing) AndAlso gvActiveView.RowCount > 0 Then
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

                        ' The explorer tree is moved to the node whose Path equals the page Tag,
                        ' and that node is recorded in preNode. If no node matches, the focus and
                        ' preNode are left unchanged.
                        If (trvExplorer.FindNodeByFieldValue("Path", tcMain.SelectedTabPage.Tag)) IsNot Nothing Then
                            trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("Path", tcMain.SelectedTabPage.Tag))
                            preNode = trvExplorer.FocusedNode
                        End If

                        ' The selection is read before FillTabPage, so it can be reapplied by the
                        ' loop below after FillTabPage has run.
                        ArrIndex = gvActiveView.GetSelectedRows

                        FillTabPage()

                        ' Pages under an "LC" root never show the profile panel or the right
                        ' splitter.
                        If trvExplorer.FocusedNode IsNot Nothing AndAlso trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                            Me.pnlProfile.Dock = DockStyle.None
                            Me.pnlProfile.Visible = False
                            Me.SpcRight.Visible = False
                        End If

                End Select
            End If
            ' Each saved handle below the current RowCount is selected and focused in turn, so the
            ' last valid one ends up focused. Handles past the end are skipped.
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

            ' For path pages the menus follow blnClickOnGrid. When it is False they follow the
            ' focused explorer node. When it is True they follow ClickOnLocalGrid for an "LC"
            ' root, and GridSelectionMenu otherwise.
            If Not e.Page.Tag.ToString.StartsWith("<") Then
                If Not blnClickOnGrid Then
                    Call MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                Else
                    If trvExplorer.FocusedNode IsNot Nothing AndAlso trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        Call ClickOnLocalGrid()
                    Else
                        Call GridSelectionMenu(False, "E", "N", False)
                    End If
                End If
            End If

            ' Without a focused explorer node, the profile panel and the tab header width are left
            ' as they are.
            If trvExplorer.FocusedNode Is Nothing Then Exit Sub

            ' The profile panel is shown for search pages, and for path pages outside the "LC"
            ' root, only when the page holds controls and a view exists.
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
            ' Every error is written to the log. The full text is shown to the user only when
            ' Show_Error is set.
            Call WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Clicking the tab strip while a "&lt;New Tab&gt;" page is selected disables Print and Select
    ''' All. In the Task module it also disables the task toolbar buttons.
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
            ' Only the right button acts, and only over an item.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                HitPoint.X = e.X
                HitPoint.Y = e.Y
                ' A click below the last item gives a negative index. No item is selected and no
                ' menu is shown.
                If lbDocuments.IndexFromPoint(HitPoint) >= 0 Then
                    lbDocuments.SetSelected(lbDocuments.IndexFromPoint(HitPoint), True)
                Else
                    Exit Sub
                End If
                ' documents runs parallel to the list items; the text after the last "\" of an
                ' entry is the file id. Example: "Sales\FL9" gives "FL9". An entry with no "\" is
                ' used whole, because LastIndexOf returns -1 and -1 + 1 is 0.
                currentFileId = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)
                If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                    ' A shortcut stands for the file it links to (-1, as cmdExecuteScalar gives, when none).
                    Dim fbCmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select coalesce(LINKTO, '-1') from CONTAINER where FILEID = @p0")
                    fbCmd.Parameters.Add("@p0", currentFileId)
                    Dim link As DataRowCollection = objDB.cmdDataset(fbCmd, New DataSet, Nothing, "L").Tables("L").Rows
                    currentFileId = If(link.Count = 0, "-1", CStr(link(0)(0)))
                End If
                ' Exactly one of the three flags is set, so exactly one of Check Out, Check In and
                ' Request Check In is visible. A failing check-out query ends in the catch without
                ' showing the menu.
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
                ' MousePosition is in screen coordinates, which ShowPopup uses. e.X and e.Y are
                ' relative to the list.
                popDocuments.ShowPopup(MousePosition)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This opens the selected list document. The blnOpenwith flag goes to clsFile.FileOpen; the
    ''' preview is shown without Previous/Next, which would walk the grid, not this list.
    ''' </summary>
    Private Function FileOpen(Optional ByVal blnOpenwith As Boolean = False)
        ' No return value is ever assigned, so the function returns Nothing. Both callers discard
        ' the result.
        Dim strarr(1) As String
        Try
            ' With no selected item nothing is opened and no message is shown.
            If lbDocuments.SelectedIndex < 0 Then

            Else
                Dim strFileName As String = (documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1))
                ' A shortcut item is replaced by the id of its target, so the path and check-out
                ' tests below all apply to the target.
                If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                    strFileName = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strFileName, "'", "''") & "'", False)
                End If

                ' An id missing from the store shows message A156, and the access date is not
                ' touched.
                If IsFileFolderExist(strFileName) Then

                    ' GetPath with "N" returns two parts joined by ">". strarr(0) is the stored
                    ' copy's name under the store, and strarr(1) the file name under the checkout
                    ' folder.
                    Dim strpath As String = GetPath(strFileName, "N")
                    strarr = strpath.Split(">")
                    ' A file checked out by the current user opens from the local checkout
                    ' folder. No Viewed event is recorded.
                    If (IsCheckoutByMe(strFileName)) Then
                        clsFile.FileOpen(strCheckoutFilePath.ToString & "\" & strarr(1).ToString, blnOpenwith, False, "")
                    Else

                        ' Example: stored name "12\345" and file name "Report.pdf" give
                        ' strDocsPath & "\12\345.pdf".
                        Dim strDisplayName As String = strDocsPath & "\" & strarr(0) & IO.Path.GetExtension(strarr(1))

                        ' Any failure in the viewer branch falls back to opening the stored copy
                        ' directly.
                        Try
                            Dim thumbnail() As Byte = objDB.cmdExecuteScalar("Select Thumbnail from container where fileid ='" & Replace(strFileName, "'", "''") & "'", False)
                            ' With useDVPDFView set, the stored copy opens in a modal
                            ' frmPreviewPdf that is disposed after it closes. Otherwise
                            ' clsFile.FileOpen is called, with True as the third argument where
                            ' the checkout branch passes False.
                            If useDVPDFView Then
                                Dim FrmDVViewer As New frmPreviewPdf(strDisplayName, 0, True)
                                FrmDVViewer.ShowDialog()
                                FrmDVViewer.Dispose()
                            Else
                                clsFile.FileOpen(strDisplayName, blnOpenwith, True, "")
                            End If
                        Catch ex As Exception
                            clsFile.FileOpen(strDisplayName, blnOpenwith, True, "")
                        End Try
                        ' The Viewed audit event is written only for the stored copy.
                        AddEvent(IO.Path.GetFileNameWithoutExtension(strDisplayName), AuditEvent.Viewed, False)
                    End If


                    Dim str As String
                    ' The access date is written on both open paths, using the server clock from
                    ' GetServerDateTime in "MM-dd-yyyy H:mm:ss" form. Quotes in the id are doubled
                    ' before the id is put into the SQL text.
                    str = "Update container set FILEACCESSEDDATE ='" & Strings.Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FILEID ='" & Replace(strFileName, "'", "''") & "'"
                    objDB.cmdExecuteNonQuery(str, Nothing, Nothing)
                Else
                    XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' FileOpen catches its own errors, so DefaultCursorProf still runs and the wait cursor is
    ''' restored.
    ''' </summary>
    Private Sub miOpen_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miOpen.ItemClick

        Try

            WaitCursor()
            Call FileOpen()
            DefaultCursorProf()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub miCheckIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckIn.ItemClick
        Dim blnTemp As Boolean = True
        Dim FrmTempCheckIn As frmCheckin_new = Nothing

        Try
            ' The focused node's first-column text picks the root node that must also be selected.
            ' This edition's task tree holds only "Personal", its node 0; any other text skips this
            ' test.
            Select Case trvTask.FocusedNode.GetDisplayText(0)
                Case "Task In"
                    If Not objMain.trvTask.Nodes.Item(0).Selected Then Exit Sub
                Case "Task Out"
                    If Not objMain.trvTask.Nodes.Item(1).Selected Then Exit Sub
                Case "Personal"
                    If Not objMain.trvTask.Nodes.Item(0).Selected Then Exit Sub
            End Select
            Dim strpath As String
            Dim dRow As DataRow
            Dim strarr() As String
            Dim objDataTable As DataTable
            Dim objCheckInCheckout As clsCheckInCheckout

            ' The dialog is created here and disposed in the Finally block. That also covers the
            ' early Exit Sub on Cancel and the failure paths.
            objCheckInCheckout = New clsCheckInCheckout(True)
            FrmTempCheckIn = New frmCheckin_new
            FrmTempCheckIn.ChkSubFolders.Checked = False
            FrmTempCheckIn.ChkSubFolders.Enabled = False
            ' The dialog only records the choices; the check-in itself is done below.
            FrmTempCheckIn.blnTaskin = True
            If FrmTempCheckIn.ShowDialog(objMain) = DialogResult.Cancel Then Exit Sub
            ' blnCreateVersion comes from form-level state, not from this dialog. The dialog
            ' supplies blnChekinDel and blnCheckout.
            objCheckInCheckout.SetCheckinParameter(blnCreateVersion, FrmTempCheckIn.blnChekinDel, FrmTempCheckIn.blnCheckout, False)


            ' CheckIn receives a one-row table with ID, NAME, SIZE and LINKTO. Both ID and LINKTO
            ' hold the resolved target id, and SIZE is read from container.
            objDataTable = New DataTable
            objDataTable.Columns.Add(New DataColumn("ID"))
            objDataTable.Columns.Add(New DataColumn("NAME"))
            objDataTable.Columns.Add(New DataColumn("SIZE"))
            objDataTable.Columns.Add(New DataColumn("LINKTO"))

            ' Same id rule as the right-click handler: the text after the last "\" of the
            ' documents entry. A ".lnk" item is then swapped for its LINKTO id.
            Dim strFileName As String = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)

            If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                strFileName = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strFileName, "'", "''") & "'", False)
            End If


            If IsFileFolderExist(strFileName) Then
                ' A file that is not checked out falls through silently: no check-in and no
                ' message.
                If IsCheckOut(strFileName) Then
                    strpath = GetPath(strFileName, "N")

                    dRow = objDataTable.NewRow

                    dRow("ID") = strFileName
                    dRow("NAME") = lbDocuments.SelectedItem
                    dRow("SIZE") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Replace(strFileName, "'", "''") & "'", False)
                    dRow("LINKTO") = strFileName
                    ' After a successful check-in the list icon is refreshed. Variant 1 is used
                    ' when chkCheckout is checked, and 0 otherwise; the check-out handler also
                    ' sets variant 1.
                    If objCheckInCheckout.CheckIn(dRow, False, -1) Then
                        If FrmTempCheckIn.chkCheckout.Checked Then
                            lbDocuments.SelectedItem.ImageIndex = GetIconIDX(IO.Path.GetExtension(lbDocuments.SelectedItem.ToString), 1, False)
                        Else
                            lbDocuments.SelectedItem.ImageIndex = GetIconIDX(IO.Path.GetExtension(lbDocuments.SelectedItem.ToString), 0, False)
                        End If
                        ' When a version is created, EditHashTable gets the folder part of the
                        ' stored name. Example: stored name "12\345" gives "12".
                        If blnCreateVersion Then
                            strpath = GetPath(strFileName, "N")
                            strarr = strpath.Split(">")
                            EditHashTable(IO.Path.GetDirectoryName(strarr(0)), True)
                        End If

                    End If
                    Exit Sub
                End If

            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        Finally
            If FrmTempCheckIn IsNot Nothing Then FrmTempCheckIn.Dispose()
        End Try
    End Sub

    Private Sub miRequestCheckIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miRequestCheckIn.ItemClick
        Try
            Dim colNames As New ArrayList
            Dim colValues As New ArrayList


            ' The stored procedure checked_out_by takes a single parameter named fileid; colValues
            ' holds its value.
            colNames.Add("fileid")

            Dim strFileID As String = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)

            'Check for Shortcut. 

            Dim strPath As String = GetPath(strFileID, "N")

            ' Here a shortcut is detected from the name part of GetPath, the text after ">",
            ' rather than from the list item text as the other handlers do.
            If strPath.Substring(strPath.LastIndexOf(">") + 1).EndsWith(".lnk") Then
                strFileID = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strFileID, "'", "''") & "'", False)
            End If

            Dim dtCheckedOutBy As New DataTable

            If IsFileFolderExist(strFileID) Then
                colValues.Clear()
                colValues.Add(strFileID)
                dtCheckedOutBy = objDB.storeProcedureDataTable("checked_out_by", colNames, colValues)
                ' With no row returned, no holder is known and no form is shown. The first column
                ' of the first row names the holder.
                If dtCheckedOutBy.Rows.Count > 0 Then
                    Dim strCheckedOutBy As String = dtCheckedOutBy.Rows(0).Item(0)
                    strPath = GetPath(strFileID, "N")
                    ' The form gets the name path, "\" and the id, shows the name and stores the id.
                    ' Example: path "FD10\FL9>Sales\Report.pdf" with id FL9 gives "Sales\Report.pdf\FL9".
                    Dim frmRequest As New frmRequestCheckIn(strPath.Substring(strPath.LastIndexOf(">") + 1) & "\" & strFileID, strCheckedOutBy)
                    frmRequest.ShowDialog()
                    frmRequest.Dispose()
                End If
                dtCheckedOutBy.Dispose()

            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click opens the item exactly like the Open menu item, with the same wait-cursor
    ''' handling.
    ''' </summary>
    Private Sub lbDocuments_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbDocuments.DoubleClick
        Try
            WaitCursor()
            FileOpen()
            DefaultCursorProf()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub miCheckOut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckOut.ItemClick

        Dim blnReplace As Boolean = True
        Dim blnOverwrite As Boolean = True

        Try

            Dim drCheckout As DataRow
            Dim dtCheckout As DataTable
            Dim strID As String

            Dim checkin As New clsCheckInCheckout(False)

            ' When ShowCheckoutForm is off, the frmCheckOut dialog collects the choices. When it
            ' is on, no dialog is shown and the stored checkoutfileopen setting is used, with no
            ' subfolders.
            If getXml("ShowCheckoutForm") = False Then
                Dim Cform As New frmCheckOut
                Cform.blnSubFld = False
                Cform.blnFileCheckout = True
                Cform.rbtnOpen.Enabled = True
                Cform.ChkSubFolders.Checked = False
                Cform.ChkSubFolders.Enabled = False

                ' blnClose is tested both before and after ShowDialog; either being True abandons
                ' the check-out.
                If Cform.blnClose = True Then Exit Sub

                Cform.ShowDialog()

                If Cform.blnClose = True Then Exit Sub

                ' The third argument of SetCheckoutParameter is False when the first rbtnOpen
                ' choice is selected, and True for any other choice.
                If Cform.rbtnOpen.SelectedIndex = 0 Then
                    checkin.SetCheckoutParameter(Cform.blnOpenFile, Cform.blnSubFld, False)
                Else
                    checkin.SetCheckoutParameter(Cform.blnOpenFile, Cform.blnSubFld, True)
                End If

            Else
                checkin.SetCheckoutParameter(getXml("checkoutfileopen"), False, False)
            End If

            ' Unlike the check-in table, this one has no SIZE column. ID and LINKTO both hold the
            ' resolved id.
            dtCheckout = New DataTable

            dtCheckout.Columns.Add(New DataColumn("ID"))
            dtCheckout.Columns.Add(New DataColumn("NAME"))
            dtCheckout.Columns.Add(New DataColumn("LINKTO"))

            strID = documents.Item(lbDocuments.SelectedIndex).ToString.Substring(documents.Item(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)

            If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                strID = objDB.cmdExecuteScalar("select linkto from container where fileid='" & strID.Replace("'", "''") & "'", False)
            End If

            ' Checks run in this order: the item exists and the item is not already checked out.
            ' Each failure shows its own message.
            If IsFileFolderExist(strID) = True Then
                If IsCheckOut(strID) = False Then

                    drCheckout = dtCheckout.NewRow

                    drCheckout("ID") = strID
                    drCheckout("NAME") = lbDocuments.SelectedItem
                    drCheckout("LINKTO") = strID

                    ' Only a successful Checkout switches the list icon to variant 1.
                    If checkin.Checkout(drCheckout) = True Then
                        lbDocuments.SelectedItem.ImageIndex = GetIconIDX(System.IO.Path.GetExtension(lbDocuments.SelectedItem.ToString), 1, False)
                    End If
                Else
                    XtraMessageBox.Show(Message("A137"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub
#End Region

#Region "Create New Task..."

    Private Sub tbtnNewTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNewTask.ItemClick, miNewTask.ItemClick
        'Creating New Task
        Dim g_dt As DataTable
        Dim objTM As clsTaskManipulation

        Try
            ' The focused TASKID is saved before AddTask, so setFocus can return to that row. An
            ' empty grid keeps the previous strTaskId.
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

            ' When the grid holds exactly one row after AddTask, every toolbar item tagged "Task"
            ' is enabled.
            If gvActiveView.RowCount = 1 Then
                For Each obi In tbMain.ItemLinks
                    If obi.Item.Tag = "Task" Then
                        obi.Item.Enabled = True
                    End If
                Next
            End If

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
    ''' setFocus searches gvActiveView while trvTask is visible, and gvTasks otherwise. The first
    ''' row whose TASKID equals strTaskId gets focus. If no row matches, focus stays where it was.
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
