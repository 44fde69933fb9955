' Fills the main tab area for the current module (Explorer, Task or Search) and steps the preview
' pane through the pages of the focused document. FillTabPage first tries to reuse a grid already
' built on the selected tab or child tab, refreshing the toolbars, gvActiveView and ActiveTable
' from it. When no tab is reused, when the tab's htTabCollection entry is True, or when the root
' tag is WF, it jumps to label a, clears the tab and rebuilds it through clsGrid or clsTask. The
' blnFilltab flag blocks re-entry and is reset in Finally. get_page makes sure the focused row's
' document is in a temp folder, downloading it through mySocket if needed, then renders the
' previous or next page into pictbtmpanel while keeping intNoOfPages and the Prev/Next buttons in
' step.
Imports GalbeRio
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Controls
Imports OpenDialog
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports Microsoft.SqlServer.Smo
Imports TaskScheduler

Imports Microsoft.Office.Interop
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Reuses or rebuilds the selected tab's content for strModule; returns at once while
    ''' blnFilltab is True, so a call made during a fill does nothing.
    ''' </summary>
    Sub FillTabPage()
        If blnFilltab = True Then Exit Sub
        Dim strSort As String

        ' Starts as a bare Control and is replaced by the first control of the selected child page
        ' or of the main page; the later code casts it to GridControl.
        Dim cntrlMEGnrlDtls As New Control
        ' When the main page hosts tcChild, the grid is on tcChild's selected page, and it is only
        ' taken when its Tag is Nothing.
        If tcmain.SelectedTabPage.Controls.Contains(tcChild) Then
            If tcChild.SelectedTabPage.Controls(0).Tag Is Nothing Then
                cntrlMEGnrlDtls = tcChild.SelectedTabPage.Controls(0)
            End If
        Else
            If tcmain.SelectedTabPage.Controls.Count > 0 Then
                cntrlMEGnrlDtls = tcmain.SelectedTabPage.Controls(0)
            End If
        End If
        ' Set after the early-exit test; the Finally block clears it again on every path out of
        ' the Try, including the Exit Sub branches.
        blnFilltab = True
        Try
            Select Case strModule

                Case "Explorer"
                    mnuSubRightPanel.Enabled = True
                    mnuSubArrangeIcon.Enabled = True
                    Dim objnode As DevExpress.XtraTreeList.Nodes.TreeListNode
                    objnode = trvExplorer.FocusedNode


                    ' The root tag decides the side panels: "LC" hides all of them, "WF" hides
                    ' some depending on the node's own tag, and any other root restores the right
                    ' panel and shows the bottom panel only when mnuBtmPnl is checked.
                    If objnode.RootNode.Tag = "LC" Then
                        mnuSubRightPanel.Enabled = False
                        PnlBottom.Visible = False
                        spiltInfotab.Visible = False
                        DockPanelProfile.Visible = False
                        spiltright.Visible = False
                        pnlProfile.Visible = False
                    ElseIf objnode.RootNode.Tag = "WF" Then
                        If objnode.Tag = "SW" Or objnode.Tag = "DW" Then
                            PnlBottom.Visible = False
                            spiltInfotab.Visible = False
                        ElseIf objnode.Tag = "WF" Then
                            PnlBottom.Visible = False
                            spiltInfotab.Visible = False
                            DockPanelProfile.Visible = False
                            spiltright.Visible = False
                        End If
                    Else
                        mnuSubRightPanel.Enabled = True
                        SetRightPanel()
                        If mnuBtmPnl.Checked = True Then
                            PnlBottom.Visible = True
                        End If
                    End If

                    ' Outside folder search, try to switch to an existing tab for the node's Path;
                    ' a True result means that tab is now selected and may be reused as is.
                    If Not blnFolderSearch Then
                        If selectTabPage(trvExplorer.FocusedNode("Path")) = True Then
                            ' DV roots key htTabCollection by the file name of the tab's Tag, LC
                            ' roots by the whole Tag, matching the keys AddHashTable uses further
                            ' down; a True entry is set to "FALSE", the preview picture is
                            ' released and the tab is rebuilt at label a.
                            If trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                                If htTabCollection.ContainsKey(Path.GetFileName(tcmain.SelectedTabPage.Tag)) = True Then
                                    If htTabCollection.Item(Path.GetFileName(tcmain.SelectedTabPage.Tag)) = True Then
                                        htTabCollection.Item(Path.GetFileName(tcmain.SelectedTabPage.Tag)) = "FALSE"
                                        DisposePicture()
                                        GoTo a
                                    End If
                                End If
                            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                                If htTabCollection.ContainsKey(tcmain.SelectedTabPage.Tag) Then
                                    If htTabCollection.Item(tcmain.SelectedTabPage.Tag) = True Then
                                        htTabCollection.Item(tcmain.SelectedTabPage.Tag) = "FALSE"
                                        DisposePicture()
                                        GoTo a
                                    End If
                                End If
                            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                                ' WF tabs are never reused; they are always rebuilt.
                                GoTo a
                            End If


                            If tcmain.SelectedTabPage.Controls.Contains(tcChild) Then
                                If tcChild.SelectedTabPage.Controls(0).Tag Is Nothing Then
                                    cntrlMEGnrlDtls = tcChild.SelectedTabPage.Controls(0)
                                End If
                            Else
                                cntrlMEGnrlDtls = tcmain.SelectedTabPage.Controls(0)
                            End If

                            ' A non-GridView main view that is a LayoutView brings back the
                            ' carousel, multi-row and zoom items and syncs tbtnSortBy with the
                            ' data source's Sort.
                            If Not TypeOf (CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).MainView) Is DevExpress.XtraGrid.Views.Grid.GridView Then

                                If TypeOf (CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).MainView) Is DevExpress.XtraGrid.Views.Layout.LayoutView Then

                                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Always
                                    objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Always
                                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Always
                                    stdocbarmain.Visible = True
                                    If TypeOf CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource Is DataView Then
                                        strSort = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource, DataView).Sort
                                    ElseIf TypeOf (CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource) Is DataTable Then
                                        strSort = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource, DataTable).DefaultView.Sort
                                    End If
                                    ' In VB a Nothing string equals String.Empty, so a data source
                                    ' that is neither DataView nor DataTable leaves strSort
                                    ' Nothing and also falls back to "Name Asc"; a non-empty Sort
                                    ' loses its first four characters.
                                    If strSort <> String.Empty Then
                                        tbtnSortBy.EditValue = strSort.Substring(4)
                                    Else
                                        tbtnSortBy.EditValue = "Name Asc"
                                    End If

                                End If
                            Else
                                ' The GridView path hides the layout-only toolbar items and pins
                                ' the Icon column at width 10, not resizable.
                                gvActiveView = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
                                objMain.tbZoomtbview.Visibility = BarItemVisibility.Never
                                objMain.tbtncarouselmode.Visibility = BarItemVisibility.Never
                                objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Never
                                stdocbarmain.Visible = False
                                If gvActiveView.Columns.Count > 0 Then
                                    gvActiveView.Columns("Icon").Width = 10
                                    gvActiveView.Columns("Icon").OptionsColumn.AllowSize = False
                                End If


                            End If

                            ' DataView.ToTable returns a new DataTable, so ActiveTable is a copy
                            ' in that case, while a DataTable source is used directly.
                            If TypeOf CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource Is DataView Then

                                ActiveTable = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource, DataView).ToTable

                            ElseIf TypeOf (CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource) Is DataTable Then
                                ActiveTable = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                            End If
                            ' Remembers the node whose tab was reused; the Exit Sub still runs
                            ' Finally, so OptimizeMemory runs and blnFilltab is cleared.
                            preNode = trvExplorer.FocusedNode
                            Exit Sub
                        End If
                    End If

                    ' Tags starting with "<" mark special pages such as "<Personal>" and
                    ' "<Search>"; for path-based tabs the cache entry is removed and the preview
                    ' released before the rebuild, and any error from that is ignored.
                    If Not tcmain.SelectedTabPage.Tag.ToString.StartsWith("<") Then


                        Try
                            RemoveHashTable(Path.GetFileName(tcmain.SelectedTabPage.Tag))
                            DisposePicture()
                        Catch
                        End Try
                    End If

                    If trvExplorer.FocusedNode.RootNode.Tag = "WF" Then

                        preNode = trvExplorer.FocusedNode
                    End If

                Case "Task"

                    ' Use the "<Personal>" page if it exists; otherwise, when the current page is
                    ' path-based or the search page, move to the last page so the task view does
                    ' not overwrite it.
                    If selectTabPage("<Personal>") = False AndAlso (tcmain.SelectedTabPage.Tag.ToString.StartsWith("<") = False Or tcmain.SelectedTabPage.Tag.ToString = "<Search>") Then
                        tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
                    End If

                    ' Walks backwards because each Remove shifts the indices of the controls after
                    ' it.
                    For i As Int16 = tcmain.SelectedTabPage.Controls.Count - 1 To 0 Step -1
                        Dim cntrlTempcontrol As Control = tcmain.SelectedTabPage.Controls(i)
                        tcmain.SelectedTabPage.Controls.Remove(cntrlTempcontrol)

                    Next
                    DockPanelProfile.Visible = False
                    spiltright.Visible = False
                    PnlBottom.Visible = False
                    spiltInfotab.Visible = False
                    pnlProfile.Visible = False
                    grpImage.Visible = False
                    mnuSubRightPanel.Enabled = False
                    mnuSubArrangeIcon.Enabled = False
                    mnuSelectAll.Enabled = False
                    mnuTask.Enabled = False


                Case "Search"
                    SetRightPanel()
                    pnlTab.Visible = True
                    ' An existing "<Search>" page with a grid is reused as is; its DataSource is
                    ' cast straight to DataTable.
                    If selectTabPage("<Search>") = True Then
                        If tcmain.SelectedTabPage.Controls.Count > 0 Then
                            cntrlMEGnrlDtls = tcmain.SelectedTabPage.Controls(0)
                            gvActiveView = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
                            ActiveTable = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                            Exit Sub
                        End If
                    End If

            End Select
' Rebuild point, reached by falling through the Select above or by the GoTo jumps.
a:
            ' ControlCollection.Clear removes the controls from the page without disposing them.
            tcmain.SelectedTabPage.Controls.Clear()
            Dim intFldID As Int16 = -1
            Select Case strModule
                Case "Explorer"
                    objMain.dslkpProp.Tables.Clear()
                    objMain.dsLkpPropStatic.Tables.Clear()
                    Dim objnode As DevExpress.XtraTreeList.Nodes.TreeListNode
                    objnode = trvExplorer.FocusedNode
                    Dim strFldName As String
                    Dim intView As Integer


                    ' Decides blnthumbnail (layout view) versus grid from the first two characters
                    ' of the root tag, the per-user or per-folder setting and strDefView.
                    If objnode.RootNode.Tag.Substring(0, 2) <> "LC" Then
                        If objnode.RootNode.Tag.Substring(0, 2) <> "WF" Then


                            strFldName = Path.GetFileName(objnode("Path"))


                            If trvExplorer.FocusedNode.Tag = "DV" Then
                                ' For a DV node the setting row has a null folderid; elsewhere it
                                ' is keyed by the folder's file name. Single quotes in the values
                                ' are doubled before being concatenated into the SQL.
                                intView = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid is null and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", False)
                                ' -1 falls back to strDefView; otherwise an orderid of 200 or more
                                ' selects the grid and a lower one selects thumbnails, and that
                                ' value later becomes the zoom level, e.g. 150 gives thumbnails at
                                ' zoom 150 and 200 gives the grid.
                                If intView = -1 Then
                                    If strDefView = "GridView" Then
                                        blnthumbnail = False
                                    Else
                                        blnthumbnail = True
                                    End If
                                Else
                                    If intView >= 200 Then
                                        blnthumbnail = False
                                    Else
                                        blnthumbnail = True
                                    End If
                                End If
                            Else
                                intView = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid='" & Replace(strFldName, "'", "''") & "'and USERID='" & Replace(strUserId, "'", "''") & "' and propertyid='TH0000'", False)
                                If intView = -1 Then

                                    If strDefView = "GridView" Then
                                        blnthumbnail = False
                                    Else
                                        blnthumbnail = True
                                    End If
                                Else
                                    If intView >= 200 Then
                                        blnthumbnail = False
                                    Else
                                        blnthumbnail = True
                                    End If
                                End If

                            End If
                        Else
                            ' This Else is only reached for roots starting with "WF"; LayoutView
                            ' sets intView to -1 so the zoom falls back to 75 below.
                            If objnode.RootNode.Tag.Substring(0, 2) = "WF" Then

                                If strDefView = "LayoutView" Then
                                    blnthumbnail = True
                                    intView = "-1"
                                ElseIf strDefView = "GridView" Then
                                    blnthumbnail = False
                                End If
                            Else
                                blnthumbnail = False
                            End If

                        End If
                    Else
                        If objnode.RootNode.Tag.Substring(0, 2) = "WF" Then

                            If strDefView = "LayoutView" Then
                                blnthumbnail = True
                                intView = "-1"
                            ElseIf strDefView = "GridView" Then
                                blnthumbnail = False
                            End If
                        Else
                            ' Roots starting with "LC" end here with the grid view.
                            blnthumbnail = False
                        End If
                    End If

                    ' A fresh clsGrid is created for every rebuild and given the focused node; its
                    ' lvexplorer view is configured only when thumbnails are on.
                    objGrid = New clsGrid(Nothing)
                    objGrid.FillGrid(trvExplorer.FocusedNode)
                    If blnthumbnail = True Then

                        ' A stored value becomes the zoom, e.g. 120 gives trackvalue 120; -1 gives
                        ' the default 75. The grid case always resets trackvalue to 75.
                        If intView <> CDbl("-1") Then

                            trackvalue = intView
                            tbZoomtbview.EditValue = trackvalue
                        Else
                            trackvalue = 75
                            tbZoomtbview.EditValue = trackvalue
                        End If
                        setlayoutview_Columns(objGrid.lvexplorer, 0)
                    Else
                        trackvalue = 75
                    End If


                    ' Roots other than LC and WF release objGrid and register the tab by the file
                    ' name of its Tag, LC roots by the whole Tag, and WF tabs are not registered,
                    ' which matches the lookups at the top of this method.
                    If Not objnode.RootNode.Tag = "LC" AndAlso Not objnode.RootNode.Tag = "WF" Then

                        WaitCursor()
                        objGrid = Nothing
                        DefaultCursorSB()
                        AddHashTable(Path.GetFileName(tcmain.SelectedTabPage.Tag))
                    ElseIf (Not objnode.RootNode.Tag = "WF") Then
                        blnthumbnail = False
                        AddHashTable(tcmain.SelectedTabPage.Tag)
                    End If
                    preNode = trvExplorer.FocusedNode
                    ' Picks up the control that was just built so the grid state below is read
                    ' from the new content.
                    If tcmain.SelectedTabPage.Controls.Contains(tcChild) Then
                        If tcChild.SelectedTabPage.Controls(0).Tag Is Nothing Then
                            cntrlMEGnrlDtls = tcChild.SelectedTabPage.Controls(0)
                        End If

                    Else
                        cntrlMEGnrlDtls = tcmain.SelectedTabPage.Controls(0)
                    End If
                    visibility_GnrlTb_Bottom()

                Case "Task"
                    objTask = New clsTask()

                Case "Search"
                    tcmain.SelectedTabPage.Text = "Search"
                    tcmain.SelectedTabPage.Tag = "<Search>"
                    blnthumbnail = False
            End Select
            ' The task page's grid is its third control, index 2.
            If strModule = "Task" Then
                gvActiveView = CType(CType(tcmain.SelectedTabPage.Controls(2), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Base.ColumnView)

            Else
                If tcmain.SelectedTabPage.Controls.Count > 0 Then
                    gvActiveView = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
                    ' Clears any selection on the first row of the rebuilt grid.
                    If gvActiveView.RowCount > 0 Then
                        gvActiveView.UnselectRow(0)
                    End If
                    If TypeOf CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource Is DataView Then

                        ActiveTable = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource, DataView).ToTable

                    ElseIf TypeOf (CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource) Is DataTable Then
                        ActiveTable = CType(CType(cntrlMEGnrlDtls, DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                    End If
                End If
                ' The Icon column keeps no caption and cannot be resized in every non-task grid.
                If gvActiveView.Columns.Count > 0 Then
                    gvActiveView.Columns("Icon").OptionsColumn.ShowCaption = False
                    gvActiveView.Columns("Icon").OptionsColumn.AllowSize = False
                End If
            End If

            ' Filling the last tab page triggers AddTabPage.
            If tcmain.SelectedTabPage Is tcmain.TabPages(tcmain.TabPages.Count - 1) Then
                AddTabPage()
            End If

            SetTabPageHeaderWidth()
            If strModule = "Explorer" Then
                ' Status bar counts leave out a selected ".." row at index 0, e.g. 5 selected rows
                ' including ".." show "4 Objects Selected".
                If gvActiveView Is Nothing = False And gvActiveView.RowCount > 0 Then
                    Dim strvalue As String = gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0))
                    Dim intSelectedvalue As Integer = gvActiveView.SelectedRowsCount

                    If strvalue = ".." And gvActiveView.IsRowSelected(0) = True Then
                        intSelectedvalue = intSelectedvalue - 1
                    End If
                    BarStaticLeftPane.Caption = intSelectedvalue & " Objects Selected"
                    barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount

                End If
                blnClickOnGrid = False
            End If

            If strModule = "Task" Then
                SetTaskToolbar()
                If gvActiveView.RowCount <> 0 Then

                    ' Calls the task grid's focused-row handler directly so the task details
                    ' reflect the current row without waiting for a focus event.
                    objTask.gvTask_FocusedRowChanged(objTask, New DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs(-999999, 0))
                End If
            End If

            setTabPageImage()
        Catch expError As Exception
            ' Errors are always logged and shown in a message box only when show_error is True.
            WriteLog(expError.ToString())
            If show_error = True Then
                MessageBox.Show(expError.ToString())
            End If
        Finally
            ' Runs on every exit, including the early Exit Sub branches, so blnFilltab is always
            ' cleared.
            OptimizeMemory()
            blnFilltab = False
        End Try

    End Sub

#Region "Click Functions of Preview Pane"
    ''' <summary>
    ''' Moves the preview one page back when blnprev is True, otherwise one page forward, and
    ''' redraws pictbtmpanel only if the page actually changed.
    ''' </summary>
    Private Sub get_page(ByVal blnprev As Boolean)
        Dim strfileName As String
        Dim strNewPath As String
        Dim strFileExtn As String
        Dim filepath As String
        Dim strnewFilePath As String
        Dim arry() As String
        Dim intPageCount As Integer
        Dim bitThumbnailImage As Bitmap

        Try

            If objMain.gvActiveView IsNot Nothing Then

                WaitCursor()
                ' Rows with a null Path have no document to preview and are skipped.
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path") IsNot DBNull.Value Then

                    strfileName = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID")
                    ' GetPath returns a ">"-separated string; a first part of "False" aborts,
                    ' otherwise part 0 supplies the file name and part 1 the extension.
                    strNewPath = GetPath(strfileName, "N")
                    If strNewPath.Split(">")(0) = "False" Then
                        Exit Sub
                    End If
                    arry = strNewPath.Split(">")
                    filepath = Path.GetTempPath & "Docsvault\" & arry(1)
                    strFileExtn = Path.GetExtension(filepath)
                    Dim strFileNameShow As String
                    strFileNameShow = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path")
                    ' The ten characters before the last backslash of Path name the temp
                    ' subfolder, e.g. "...\0123456789\doc" gives "0123456789"; the cached file is
                    ' that subfolder plus the file name and extension, under a fixed folder in the
                    ' temp directory.
                    strnewFilePath = strFileNameShow.Substring(strFileNameShow.LastIndexOf("\") - 10, 10)
                    strFileExtn = Path.GetExtension(arry(1))
                    filepath = Path.GetTempPath & "Docsvault\" & strnewFilePath & "\" & Path.GetFileName(arry(0)) & strFileExtn
                    ' A missing cached copy is requested over mySocket and downloaded; if the
                    ' download fails, message A64 is shown and the method exits, with Finally
                    ' restoring the cursor.
                    If IsFileFolderPhysicallyExist(filepath) = False Then
                        mySocket.SendMessage(mySocket.clientsocket, "DOW" & "5" & strFileNameShow & strFileExtn & ">")
                        mySocket.strSourcePhysicalPath = strFileNameShow & strFileExtn
                        mySocket.strFileNamePath = strnewFilePath & "\" & Path.GetFileName(arry(0)) & strFileExtn
                        If mySocket.DownloadFile(False, False) = False Then
                            XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK)
                            Exit Sub
                        End If
                    End If

                    ' Only PDF and TIFF files get a page count, 1 when PageCount is null; for
                    ' other types it stays 0, so neither Prev nor Next changes the page.
                    If strFileExtn.ToLower = ".pdf" OrElse strFileExtn.ToLower = ".tif" OrElse strFileExtn.ToLower = ".tiff" Then
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PageCount") IsNot DBNull.Value Then

                            intPageCount = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PageCount")
                        Else
                            intPageCount = 1
                        End If

                    End If
                    Dim blnImage As Boolean = False

                    ' Previous stops at page 1 and disables Prev on reaching it; Next stops at
                    ' intPageCount and disables Next there, e.g. with 3 pages going from page 2 to
                    ' page 3 disables Next and enables Prev.
                    If blnprev = True Then
                        If intPageCount > 0 Then

                            If Not objMain.intNoOfPages = 1 Then
                                objMain.intNoOfPages = objMain.intNoOfPages - 1
                                blnImage = True
                                cmdNextPg.Enabled = True
                                If objMain.intNoOfPages = 1 Then
                                    cmdPrevPg.Enabled = False
                                End If
                            End If
                        End If
                    Else

                        If objMain.intNoOfPages < intPageCount Then

                            objMain.intNoOfPages = objMain.intNoOfPages + 1

                            blnImage = True
                            cmdPrevPg.Enabled = True
                            If objMain.intNoOfPages = intPageCount Then
                                cmdNextPg.Enabled = False
                            End If
                        End If
                    End If
                    If blnImage Then


                        ' Renders page intNoOfPages of the cached file at size HT by WT and
                        ' converts the returned bytes to a Bitmap.
                        bitThumbnailImage = ByteImageConverter.FromByteArray(CreateThumbnailNew(filepath, HT, WT, 0, intNoOfPages))

                        If Not bitThumbnailImage Is Nothing Then
                            ' The new image is put in place before the old one is disposed, so the
                            ' picture box never shows a disposed image.
                            Dim imgOld As Image = pictbtmpanel.Image
                            pictbtmpanel.Image = bitThumbnailImage
                            ' A preview that is the row's own Thumbnail stays with the grid.
                            If imgOld IsNot Nothing AndAlso imgOld IsNot objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Thumbnail") Then imgOld.Dispose()
                        End If

                    End If
                End If
            End If

        Catch expError As Exception
            WriteLog(expError.ToString())
            If show_error = True Then
                MessageBox.Show(expError.ToString())
            End If
        Finally
            ' Restores the cursor on every exit, including the early returns after GetPath and a
            ' failed download.
            DefaultCursorSB()
        End Try
    End Sub

#End Region

End Class


End Namespace
