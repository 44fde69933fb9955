' Handles the main form's menu and popup commands for documents shown in the grid and the explorer
' tree: routing selected documents into a personal task, closing tabs, sorting the grid, burning a
' tree node to CD, scanning into a folder or adding scanned pages to a checked-out file,
' previewing a file with an optional editor, and jumping from a search result to its folder. Most
' handlers read the focused or selected rows of gvActiveView or the focused node of trvExplorer,
' check rights with FileFolderRight, open a modal dialog and dispose it when ShowDialog returns.
' Tree-driven actions set blnRightClick while they run and put focus back on preNode afterwards.
' Paths from GetPath are split on ">", and a first part of "False" makes the caller stop. Most
' handlers log exceptions through WriteLog and show them only when show_error is set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports System.IO
Imports System.Threading
Imports DevExpress.XtraEditors.Controls
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraLayout
Imports DevExpress.XtraPrinting
Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraLayout.Utils
Imports AxVSPDFEditorX
Imports System.Windows.Forms.Form
Imports System.Collections.Generic
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "  Declaration  "

    ''' <summary>
    ''' Only sets blnExit when the Windows session is ending; the session end is not cancelled, and
    ''' any failure is logged rather than raised.
    ''' </summary>
    Public Sub SessionEnd(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        Try
            blnExit = True
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "  GridEvents  "

    ''' <summary>
    ''' Gathers the IDs of all selected grid rows into one comma-separated string and creates a
    ''' single "Personal" task from it with clsTaskManipulation.AddTask.
    ''' </summary>
    Private Sub mnuRouteDocs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
        Handles mnuRouteDocs.ItemClick, popRouteDocument.ItemClick, miTaskOut.ItemClick

        ' Becomes False when any selected row fails the rights check. That row is left out, but
        ' the accepted rows are still routed.
        Dim blnRight As Boolean = True
        Dim strDRID As String
        Dim strNode As String
        Dim objTaskOut As clsTaskManipulation
        Dim intIndex As Integer
        Dim arrintRowHandle() As Integer

        Try
            ' Holds the handles of every selected row, so a multi-selection yields one task
            ' covering all permitted documents.
            arrintRowHandle = gvActiveView.GetSelectedRows()
            For intIndex = 0 To arrintRowHandle.Length - 1
                ' Rows without an ID are skipped by jumping to the label just before Next, so they
                ' neither count as denied nor add to the list.
                If gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "ID") Is DBNull.Value Then
                    GoTo Nextrecord
                End If

                ' A shortcut row (name ending in ".lnk") contributes the ID in its LinkTo column,
                ' so the task refers to the target document and not to the shortcut.
                If gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "Name").ToString.EndsWith(".lnk") Then
                    strDRID = CType(gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "LinkTo"), String)
                Else
                    strDRID = CType(gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "ID"), String)
                End If

                ' A row is accepted with READ rights, or with PREVIEW rights when
                ' canOpenbyGDPictureViewer accepts its extension. A preview-only user can still
                ' route files the viewer can show.
                If FileFolderRight(CType(gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "SEID"), String), CType(gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "OWNERID"), String), MainModule.RIGHT.READ, Nothing, Nothing) OrElse (canOpenbyGDPictureViewer(System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "Name").ToString)) AndAlso FileFolderRight(CType(gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "SEID"), String), CType(gvActiveView.GetRowCellValue(arrintRowHandle(intIndex), "OWNERID"), String), MainModule.RIGHT.PREVIEW, Nothing, Nothing)) Then
                    ' strNode starts as Nothing, and concatenation treats it as empty. Two
                    ' accepted rows FL1 and FL2 give "FL1,FL2,".
                    strNode = strNode & strDRID & ","
                Else
                    blnRight = False
                End If


Nextrecord:
            Next

            ' The warning is shown once after the loop, however many rows were refused.
            If Not blnRight Then
                XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' strNode stays Nothing when no row was accepted, so no task is created. Otherwise the
            ' trailing comma is removed, turning "FL1,FL2," into "FL1,FL2".
            If Not strNode Is Nothing Then
                strNode = strNode.Remove(strNode.Length - 1, 1)
                objTaskOut = New clsTaskManipulation("Personal", strNode)
                objTaskOut.AddTask()
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Menu-driven tab closing reuses the tab control's close-button handler and passes the menu's
    ''' event arguments straight through.
    ''' </summary>
    Private Sub mnuCloseTab_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCloseTabGridBlank.ItemClick, mnuCloseTab.ItemClick
        Try
            tcMain_CloseButtonClick(sender, e)
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the grid by the clicked menu item. The item name after its first nine characters
    ''' ("mnu_btnBy") picks the sort column.
    ''' </summary>
    Private Sub mnu_btnByName_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu_btnBySize.ItemClick, mnu_btnByDate.ItemClick, mnu_btnByName.ItemClick, mnu_btnByIcon.ItemClick
        Dim strCreation As String = "Created "
        Try

            ' The icon view sorts by Tag and then Extension and returns before the column name is
            ' derived.
            If e.Item.Name = "mnu_btnByIcon" Then
                CType(gvActiveView.DataSource, DataView).Table.DefaultView.Sort = "Tag, Extension asc"
                Exit Sub
            End If
            ' mnu_btnBySize gives "Size" and mnu_btnByName gives "Name". mnu_btnByDate gives
            ' "Date", which is prefixed to "Created Date".
            strCreation = IIf(e.Item.Name.Substring(9) = "Date", strCreation & e.Item.Name.Substring(9), e.Item.Name.Substring(9))
            ' Tag always stays the first sort key. The sort is set on the DefaultView of the table
            ' behind the grid's DataView, for example "Tag, Size asc".
            CType(gvActiveView.DataSource, DataView).Table.DefaultView.Sort = "Tag, " & strCreation & " asc"
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends the focused tree node to the CD-burning dialog. The dialog receives a one-row table of
    ''' the node's first two column values as Name and Path.
    ''' </summary>
    Private Sub popBurnCDTree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popBurnCDTree.ItemClick
        Dim dt As New DataTable()
        Dim trd As DataRow
        Dim frmBurn As frmBurnToCD
        Try
            blnRightClick = True
            ' Nodes under a root tagged "LC" need no rights check. Their row also carries Tag "b",
            ' and the dialog is opened with True.
            If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                Dim arrValues(2) As Object
                dt.Columns.Add("Name")
                dt.Columns.Add("Path")
                dt.Columns.Add("Tag")
                trd = dt.NewRow()
                trd("Name") = trvExplorer.FocusedNode(0)
                trd("Path") = trvExplorer.FocusedNode(1)
                trd("Tag") = "b"
                dt.Rows.Add(trd)
                frmBurn = New frmBurnToCD(dt, True)
                frmBurn.ShowDialog()
                frmBurn.Dispose()
            Else
                ' Every other node needs EXPORT rights. Without them the warning is shown, and
                ' Exit Sub still runs the Finally block.
                If Not FileFolderRight(CType(trvExplorer.FocusedNode("SEID"), String), CType(trvExplorer.FocusedNode("OWNERID"), String), MainModule.RIGHT.EXPORT, Nothing, Nothing) Then
                    XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' This branch adds a Size column but leaves it empty, and opens the dialog with
                ' False.
                dt.Columns.Add("Name")
                dt.Columns.Add("Path")
                dt.Columns.Add("Size")
                trd = dt.NewRow()
                trd("Name") = trvExplorer.FocusedNode(0)
                trd("Path") = trvExplorer.FocusedNode(1)
                dt.Rows.Add(trd)
                frmBurn = New frmBurnToCD(dt, False)
                frmBurn.ShowDialog()
                frmBurn.Dispose()
            End If
            ' Focus is returned to preNode here and again in Finally, so it is restored after
            ' success and after an exception.
            trvExplorer.SetFocusedNode(preNode)
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' frmBurn is Nothing if an error occurs before a dialog is created. Otherwise it was
            ' already disposed on the normal path.
            If Not frmBurn Is Nothing Then
                frmBurn = Nothing
            End If
            ' Clears the flag set at the start, so later tree events no longer see a right-click
            ' action in progress.
            blnRightClick = False
            trvExplorer.SetFocusedNode(preNode)
        End Try

    End Sub

    Private Sub spcLeft_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
    End Sub

    Private Sub SpcRight_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
    End Sub

    ''' <summary>
    ''' Opens the scanner dialog to add a new scanned document. The target is the focused tree node
    ''' when blnClickOnGrid is False, and the focused grid row otherwise.
    ''' </summary>
    Private Sub popScanDocsGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popScanDocsTree.ItemClick, popScanDocsGrid.ItemClick
        Dim strParentPath() As String
        Dim objFrmImaging As frmgdpict_scanner
        Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim strPath As String
        Dim strDRcontPath As String
        Dim strDocID As String
        Dim Part As String
        Try
            If Not blnClickOnGrid Then
                blnRightClick = True
                ' The part of the node path after the last backslash is the folder ID, which
                ' IsFileFolderExist checks before anything else.
                strDRcontPath = trvExplorer.FocusedNode.Item(trvExplorer.Columns.Item("Path")).ToString()
                If Not IsFileFolderExist(strDRcontPath.Substring(strDRcontPath.LastIndexOf("\") + 1)) Then
                    XtraMessageBox.Show(Message("A103"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' Scanning creates a new file, so NEWFILE rights on the node are required.
                If Not FileFolderRight(CType(trvExplorer.FocusedNode("SEID"), String), CType(trvExplorer.FocusedNode("OWNERID"), String), MainModule.RIGHT.NEWFILE, Nothing, Nothing) Then
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                n = trvExplorer.FocusedNode
                ' The first two characters of the node's Tag choose how the target is found. DR
                ' uses the node's own Path and Folder values, and FD resolves its location with
                ' GetPath.
                Part = Mid(CType(n.Tag, String), 1, 2)
                If Part = "DR" Then

                    objFrmImaging = New frmgdpict_scanner(CType(n("Path"), String), CType(n("Folder"), String), False, "")
                    objFrmImaging.ShowDialog()
                    objFrmImaging.Dispose()


                ElseIf Part = "FD" Then

                    strPath = GetPath(CType(n.Tag, String), "N")
                    strParentPath = strPath.Split(">")
                    If strParentPath(0) = "False" Then
                        Exit Sub
                    End If
                    ' When the current main tab contains tcChild, the Tag of tcChild's selected
                    ' page is passed as the scanner's last argument. Otherwise an empty string is
                    ' passed.
                    If tcmain.SelectedTabPage.Contains(tcChild) Then

                        objFrmImaging = New frmgdpict_scanner(strParentPath(0), strParentPath(1), False, tcChild.SelectedTabPage.Tag.ToString)

                    Else
                        objFrmImaging = New frmgdpict_scanner(strParentPath(0), strParentPath(1), False, "")
                    End If

                    objFrmImaging.ShowDialog()
                    objFrmImaging.Dispose()

                End If
                ' Ends the tree path here so the grid logic below never runs for a tree click.
                ' Finally still restores the flag and focus.
                Exit Sub
            End If
            ' The grid row's Path is used when present. A DBNull path falls back to the focused
            ' tree node's path.
            If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))) Then
                strDRcontPath = CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path")), String)
            Else
                strDRcontPath = trvExplorer.FocusedNode.Item(trvExplorer.Columns.Item("Path")).ToString()
            End If

            ' Only a last path segment starting with "FD" lets the grid path continue. For
            ' example, "DR01\FD05" passes and "DR01" stops silently. A segment shorter than two
            ' characters ends in the Catch block.
            If strDRcontPath.ToString.Substring(strDRcontPath.LastIndexOf("\") + 1).Substring(0, 2) <> "FD" Then
                Exit Sub
            End If
            If Not IsFileFolderExist(strDRcontPath.Substring(strDRcontPath.LastIndexOf("\") + 1)) Then

                XtraMessageBox.Show(Message("A103"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Rights are checked against the focused row's SEID and OWNERID, read through
            ' objMain.gvActiveView.
            If Not FileFolderRight(CType(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), String), CType(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), String), MainModule.RIGHT.NEWFILE, Nothing, Nothing) Then

                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            strDocID = CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"), String)
            ' A DR row passes its own Path and Name to the scanner, and an FD row resolves its
            ' location through GetPath. Any other ID prefix does nothing.
            Select Case strDocID.Substring(0, 2)
                Case "DR"
                    objFrmImaging = New frmgdpict_scanner(CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path"), String), CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Name"), String), False, "")
                    objFrmImaging.ShowDialog()
                    objFrmImaging.Dispose()
                Case "FD"
                    strPath = GetPath(strDocID, "N")
                    If strPath.Split(">")(0) = "False" Then
                        Exit Sub
                    End If
                    strParentPath = strPath.Split(">")
                    If tcmain.SelectedTabPage.Contains(tcChild) Then
                        objFrmImaging = New frmgdpict_scanner(strParentPath(0), strParentPath(1), False, tcChild.SelectedTabPage.Tag.ToString)
                    Else

                        objFrmImaging = New frmgdpict_scanner(strParentPath(0), strParentPath(1), False, "")

                    End If


                    objFrmImaging.ShowDialog()
                    objFrmImaging.Dispose()

            End Select
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Only the tree path set blnRightClick, so only that path resets it and refocuses
            ' preNode.
            If Not blnClickOnGrid Then
                blnRightClick = False
                trvExplorer.SetFocusedNode(preNode)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Turns the five task buttons back on. The task grid is not reloaded here.
    ''' </summary>
    Public Sub EnableTaskMenu()
        Try
            picNewTask.Enabled = True
            picEditTask.Enabled = True
            picDeleteTask.Enabled = True
            picTaskPriority.Enabled = True
            picMarkDone.Enabled = True
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub DisableTaskMenu()

        Try
            picNewTask.Enabled = False
            picEditTask.Enabled = False
            picDeleteTask.Enabled = False
            picTaskPriority.Enabled = False
            picMarkDone.Enabled = False

            ' Besides disabling the buttons, unbinds the task grid so no task rows stay visible
            ' while the menu is off.
            gdTasks.DataSource = Nothing
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds scanned pages to an existing file. It acts only when the focused row's ID starts with
    ''' "FL"; other rows are ignored.
    ''' </summary>
    Private Sub popScanToFileGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popScantofilegrid.ItemClick, tbtnsubScanaddpages.ItemClick
        Dim strDocID As String
        Dim strParentPath() As String
        Dim objFrmImaging As frmgdpict_scanner
        Dim strPath As String
        Dim strCheckoutPath As String
        Dim intpagecount As Integer
        Try


            strDocID = CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"), String)
            Select Case strDocID.Substring(0, 2)
                Case "FL"
                    strPath = GetPath(strDocID, "N")
                    If strPath.Split(">")(0) = "False" Then
                        Exit Sub
                    End If
                    strParentPath = strPath.Split(">")
                    ' Adding pages makes a new version, so CREATEVERSION rights are required
                    ' before the file is checked out.
                    If FileFolderRight(CType(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), String), CType(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), String), MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) Then
                        clsFile.CheckOut(True)
                        ' The rest runs only when blnCheckoutScan is True after CheckOut. The
                        ' checked-out copy is then looked for under the configured CheckoutPath
                        ' plus the file name from GetPath.
                        If blnCheckoutScan Then
                            strCheckoutPath = getXml("CheckoutPath")
                            strCheckoutPath = strCheckoutPath & "\" & strParentPath(1)
                            ' Checks that the checked-out copy can be opened before scanning into
                            ' it. A PDF counts as readable when Load returns 0, and its page count
                            ' is taken.
                            If strCheckoutPath.ToLower.EndsWith(".pdf") Then

                                If AxVSPDFEditmain.Load(strCheckoutPath, "") <> 0 Then
                                    intpagecount = -1
                                Else
                                    intpagecount = AxVSPDFEditmain.pageCount
                                End If

                            Else
                                ' Any other file is loaded as a GdPicture image. An image ID of 0
                                ' means the load failed, and any other ID counts as one page.
                                Dim imageToVerify As New GdPicture.GdPictureImaging
                                Dim loadImgId As Integer
                                loadImgId = imageToVerify.CreateGdPictureImageFromFile(strCheckoutPath)
                                If loadImgId = 0 Then
                                    intpagecount = -1
                                Else
                                    intpagecount = 1
                                End If
                                imageToVerify.ReleaseGdPictureImage(loadImgId)

                            End If
                            ' -1 marks an unreadable file. The user gets the PDF or image message,
                            ' and UndoCheckOut releases the checkout so the file is not left
                            ' locked.
                            If intpagecount = -1 Then
                                If strCheckoutPath.ToLower.EndsWith(".pdf") Then
                                    XtraMessageBox.Show(Me, Message("A332"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else

                                    XtraMessageBox.Show(Me, Message("A126"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                                clsFile.UndoCheckOut()

                                Exit Sub
                            End If
                            ' Opens the scanner with True for the checked-out file, then refreshes
                            ' the current tab with FillTabPage once the dialog closes.
                            objFrmImaging = New frmgdpict_scanner(strParentPath(0), strParentPath(1), True, "")
                            objFrmImaging.ShowDialog()
                            objFrmImaging.Dispose()
                            FillTabPage()

                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

            End Select

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Previews the focused row's file in the PDF viewer, and opens the PDF editor afterwards when
    ''' the viewer asks for it.
    ''' </summary>
    Private Sub popPrev_File_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrev_File.ItemClick
        Dim strDocID, Path, strPath() As String
        Dim objPDFViewer As frmPDFViewer
        Dim showEditor As Boolean
        Try


            strDocID = CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"), String)


            Path = GetPath(strDocID, "N")
            If Path.Split(">")(0) = "False" Then
                Exit Sub
            End If
            strPath = Path.Split(">")

            ' The viewer gets the second GetPath part and the file name taken from the first part.
            objPDFViewer = New frmPDFViewer(strPath(1), System.IO.Path.GetFileName(strPath(0)), False)
            objPDFViewer.ShowDialog()
            ' The editor request and the viewer's notes are read before Dispose. DocNoteWindow
            ' then keeps the notes as they stood when the viewer closed.
            showEditor = objPDFViewer.showEditor
            DocNoteWindow.Notes = objPDFViewer.DocNotesWindow.Notes
            objPDFViewer.Dispose()
            If showEditor Then
                ' The editor works on the copy under strCheckoutFilePath. It is kept in the
                ' form-level field frmobjpdfeditor, and its notes replace DocNoteWindow's when it
                ' closes.
                frmobjpdfeditor = New frmPdfEditor(strPath(0), strCheckoutFilePath & strPath(1), False, "")
                frmobjpdfeditor.ShowDialog()
                DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves from a search result to its folder in the explorer. This runs only when the active tab
    ''' is the "&lt;Search&gt;" tab and the focused row's Tag is "B".
    ''' </summary>
    Public Sub FromSearchOpenInNewTab()
        Dim strFilePath As String
        Dim nodeAllDRs As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim arrPath() As String

        If tcmain.SelectedTabPage.Tag = "<Search>" AndAlso gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Tag")) = "B" Then
            blnSearchThread = True
            strFilePath = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))
            ' The tree loads folders lazily, so the node may not exist yet. A Nothing result
            ' triggers loading of the ancestors below.
            nodeAllDRs = trvExplorer.FindNodeByFieldValue("Path", strFilePath)

            If nodeAllDRs Is Nothing Then
                Dim nTemp As TreeListNode
                Try

                    ' Walks every segment except the last, building each ancestor path from the
                    ' previous node's Path and filling nodes that have no children. For "A\B\C",
                    ' "A" and then "A\B" are found and filled before "A\B\C" is searched.
                    arrPath = strFilePath.Split("\")
                    Dim I As Integer
                    For I = 0 To arrPath.Length - 2
                        If I = 0 Then
                            nTemp = trvExplorer.FindNodeByFieldValue("Path", CStr(arrPath(I)))

                        Else
                            nTemp = trvExplorer.FindNodeByFieldValue("Path", nTemp.Item("Path") & "\" & CStr(arrPath(I)))

                        End If
                        If nTemp.FirstNode Is Nothing Then
                            clsTree.FillFolder(nTemp)
                        End If

                    Next
                    ' Any failure during the walk, such as a segment with no matching node, is
                    ' swallowed. nodeAllDRs then stays Nothing and nothing further happens.
                    nodeAllDRs = trvExplorer.FindNodeByFieldValue("Path", strFilePath)
                Catch ex As Exception
                End Try
            End If

            If Not nodeAllDRs Is Nothing Then
                trvExplorer.SetFocusedNode(nodeAllDRs)
                ' When selectTabPage finds no tab for the path, the last tab is selected. The
                ' Explorer context is then set and the tab contents are refilled.
                If Not selectTabPage(strFilePath) Then
                    tcmain.SelectedTabPage = tcmain.TabPages.Item(tcmain.TabPages.Count - 1)
                End If
                setModuleContext("Explorer")
                FillTabPage()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Private Function Thumbnailabort() As Boolean
        Thumbnailabort = False
    End Function

    ''' <summary>
    ''' A right-click only sets blnflgSSCheckRightclick and keeps the current focus, so the popup
    ''' acts on the already focused node.
    ''' </summary>
    Private Sub trvSearch_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvSearch.MouseDown

        Dim trvHit As DevExpress.XtraTreeList.TreeListHitInfo
        Try
            trvHit = Nothing
            If e.Button = Windows.Forms.MouseButtons.Right Then
                blnflgSSCheckRightclick = True
                Exit Sub

            End If
            blnflgSSCheckRightclick = False
            ' Other buttons clear the flag and focus the node under the pointer. A click on empty
            ' space leaves the focus unchanged.
            trvHit = trvSearch.CalcHitInfo(New Point(e.X, e.Y))

            If Not trvHit.Node Is Nothing Then

                trvSearch.SetFocusedNode(trvHit.Node)
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    Public Sub tmrCheckForNewTasks_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCheckForNewTasks.Tick
        Try
            ' The timer turns itself off on its first tick and does nothing else, so it fires at
            ' most once each time it is enabled.
            Me.tmrCheckForNewTasks.Enabled = False


        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub trvExplorer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvExplorer.LostFocus
        Try
            ' Leaving the tree switches off in-place editing, and it stays off until other code
            ' enables it again.
            trvExplorer.OptionsBehavior.Editable = False
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
