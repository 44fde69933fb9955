' Handles context-menu commands and search-tree actions on the main form's file grid and explorer
' tree. Each handler reads its item from the focused grid row or the focused tree node, using the
' ID, SEID and OWNERID columns. It checks that the item exists and that the user has rights
' through shared helpers, then opens a dialog or hands clipboard and check-out work to clsFile.
' Cut and copy set the shared blnDragOrCopy and strCutorCopy fields before calling clsFile. Each
' handler catches its own exceptions, writes them to the log, and shows them only when show_error
' is set.
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Management
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraTreeList
Imports DevExpress.Data
Imports DevExpress.XtraCharts
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWaitForm
Imports DevExpress.XtraEditors
Imports GalbeRio
Imports DevExpress.XtraTab

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    Private Sub popUndoCheckOutGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popUndoCheckOutGrid.ItemClick
        Try
            ' Undo check-out is handed entirely to the shared clsFile routine; this handler only
            ' adds the standard logging of any failure.
            clsFile.UndoCheckOut()
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popCutGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCutGrid.ItemClick
        Try
            ' Marks the operation as a menu clipboard action rather than a drag, and records "Cut"
            ' so a later paste can tell cut from copy.
            blnDragOrCopy = False
            strCutorCopy = "Cut"
            ' The source is the focused explorer tree node, not the focused grid row, even though
            ' the command comes from the grid menu.
            clsFile.FileCutOrCopy(trvExplorer.FocusedNode, False)
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popCopyGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCopyGrid.ItemClick
        Try
            ' Same state as cut except the mode string is "Copy"; both fields are set before
            ' FileCutOrCopy is called, as in the cut handler.
            blnDragOrCopy = False
            strCutorCopy = "Copy"
            clsFile.FileCutOrCopy(trvExplorer.FocusedNode, False)
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popPasteGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPasteGrid.ItemClick
        Try
            Dim objFile As New clsFile(Nothing, Nothing)

            ' Paste runs through the shared FilePaste; the cut and copy handlers above are what
            ' set blnDragOrCopy and strCutorCopy beforehand.
            clsFile.FilePaste()
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub popSearchGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSearchGrid.ItemClick
        Try
            Dim objInfo() As String
            ' Only rows whose ID begins with "FD" open a search; any other row falls through and
            ' the handler does nothing. A null ID cell makes ToString throw, and the Catch logs
            ' it.
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString().Substring(0, 2) = "FD" Then
                ' Checks existence first, so a folder removed since the grid was filled shows
                ' message A44 instead of opening a search on it.
                If Not IsFileFolderExist(CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"))) Then
                    XtraMessageBox.Show(Message("A44"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' GetPath with "N" returns a '>'-separated string whose first two pieces are
                ' swapped when the search scope is built below. For example, "X>Y" becomes the
                ' root prefix followed by "Y>X".
                objInfo = GetPath(CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")), "N").Split(">"c)
                ' Switches the left pane to search mode: the explorer and task trees are hidden,
                ' and the saved-search tree is shown and refilled.
                setToolBar("Search")
                trvTask.Visible = False
                trvExplorer.Visible = False
                trvSearch.Visible = True
                trvSearch.Visible = True
                trvTask.Visible = False
                FillSaveSearchTree()
                strModule = "Search"
                ' Any previous search form is disposed before a new one replaces it in objSearch,
                ' so only one instance is held at a time.
                If objSearch IsNot Nothing Then objSearch.Dispose()
                objSearch = New frmSearch("Docsvault\" & objInfo(1).ToString & ">" & objInfo(0).ToString, False, False)

                ' The dialog is modal, so the handler does not return until the search dialog
                ' closes.
                objSearch.ShowDialog()
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popFolder_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popFolder.ItemClick
        Try
            ' Folder export reuses the toolbar export handler, passing the same sender and event
            ' arguments.
            BaritemExport_click(sender, e)
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popVersionGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popVersionGrid.ItemClick
        Dim strFileID As String
        Try
            ' strFileID is set only for IDs starting with "FL". For any other row it stays
            ' Nothing, and the check further down exits after the rights test.
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString().Substring(0, 2) = "FL" Then
                strFileID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString()
            End If
            ' The read right is checked against the row's SEID and OWNERID; without it, message
            ' A49 is shown and nothing opens.
            If FileFolderRight(CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID")), CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")), MainModule.RIGHT.READ, Nothing, Nothing) = False Then
                XtraMessageBox.Show(Message("A49"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If strFileID Is Nothing OrElse strFileID.TrimEnd = "" Then
                Exit Sub
            End If

            ' The viewer is modal, and its version grid is read after it closes to carry changes
            ' back into the main grid row.
            Dim objVersion As New frmVersionViewer(strFileID, CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID")), CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")))
            objVersion.ShowDialog()
            If objVersion.gvVersion.RowCount > 0 Then
                ' Row 0 of the viewer's grid supplies the values written back. The Version cell is
                ' overwritten only when that value is not 1, while VersionNotes is always copied.
                If objVersion.gvVersion.GetRowCellValue(0, "version") <> 1 Then gvActiveView.SetRowCellValue(gvActiveView.FocusedRowHandle, "Version", objVersion.gvVersion.GetRowCellValue(0, "version"))
                gvActiveView.SetRowCellValue(gvActiveView.FocusedRowHandle, "VersionNotes", objVersion.gvVersion.GetRowCellValue(0, "versionnote"))

            End If
            ' The cached General and Version tables are removed from dsInfo before TabInformation
            ' is called for their tabs, so the copies read before the version change are not kept.
            If dsInfo.Tables.Contains("General") = True Then
                dsInfo.Tables.Remove("General")
                TabInformation("tpGeneral", "")
            End If
            If dsInfo.Tables.Contains("Version") = True Then
                dsInfo.Tables.Remove("Version")
                TabInformation("tpVersion", "")
            End If
            objVersion.Dispose()
            objVersion = Nothing
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popAudittrailGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popAudittrailGrid.ItemClick
        Try
            ' Unlike the version command, any row type is accepted here, and the ID is taken as it
            ' is.
            Dim strFileId As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString()
            If FileFolderRight(CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID")), CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")), MainModule.RIGHT.READ, Nothing, Nothing) = False Then
                XtraMessageBox.Show(Message("A49"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If strFileId Is Nothing Or strFileId.TrimEnd = "" Then
                Exit Sub
            End If
            ' Rows with the ID "DR" carry their real key in the Path column, so that value is
            ' passed to the audit dialog instead.
            If strFileId = "DR" Then
                strFileId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path").ToString()
            End If
            ' The dialog is shown modally and disposed as soon as it closes.
            Dim objAudit As New frmAuditevents(0, strFileId)
            objAudit.ShowDialog()
            objAudit.Dispose()
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves the tree menu, the grid menu and the main-menu Properties item.
    ''' blnClickOnGrid decides whether the focused grid row or the focused explorer node is the
    ''' source.
    ''' </summary>
    Private Sub popPropertiesGrid_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPropertiesTree.ItemClick, popPropertiesGrid.ItemClick, mnuProperties.ItemClick
        Try
            If blnClickOnGrid = True Then
                Dim strFileFolderId As String = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"))

                ' As in the audit handler, a "DR" ID is replaced by the Path value, which then
                ' serves both for the existence check and as the key into hstfrmedit.
                If strFileFolderId.Trim() = "DR" Then
                    strFileFolderId = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path"))
                End If
                If Not IsFileFolderExist(strFileFolderId) Then
                    XtraMessageBox.Show(Message("A44"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Opening properties needs only the PREVIEW right, not READ.
                If (FileFolderRight(CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID")), CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")), MainModule.RIGHT.PREVIEW, Nothing, Nothing) = True) Then

                    Dim strFolderName As String = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Name"))
                    Dim strFolderPath As String = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path"))
                    ' hstfrmedit holds one open edit form per item key. A second request for the
                    ' same item brings the existing window forward instead of opening a duplicate.
                    If Not hstfrmedit.Contains(strFileFolderId) Then
                        Dim objfrmfolder As New frmEditCabinetFolder(gvActiveView.GetDataRow(gvActiveView.FocusedRowHandle), False)
                        hstfrmedit.Add(strFileFolderId, objfrmfolder)
                        ' A non-null LinkTo value makes the name box read-only for that item.
                        If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LinkTo")) Then
                            objfrmfolder.txtName.Properties.ReadOnly = True
                        End If
                        ' The form is shown modelessly, so several property windows can be open at
                        ' once.
                        objfrmfolder.Show()
                    Else
                        hstfrmedit(strFileFolderId).activate()
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                ' For tree nodes, the key comes from the node Tag, or from its Path column when
                ' the Tag is "DR".
                Dim strFileFolderID As String = CStr(IIf(trvExplorer.FocusedNode.Tag.trim = "DR", trvExplorer.FocusedNode.Item("Path"), trvExplorer.FocusedNode.Tag))
                If Not IsFileFolderExist(strFileFolderID) Then
                    XtraMessageBox.Show(Message("A44"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If FileFolderRight(CStr(trvExplorer.FocusedNode.Item("SEID")), CStr(trvExplorer.FocusedNode.Item("OWNERID")), MainModule.RIGHT.PREVIEW, Nothing, Nothing) = True Then

                    If Not hstfrmedit.Contains(strFileFolderID) Then
                        ' The tree gives no DataRow to pass on, so a ten-column table is built and
                        ' filled from the database. This lets the edit form receive a DataRow here
                        ' just as it does in the grid branch.
                        Dim dtblGrid As New DataTable
                        Dim darow As DataRow
                        Dim myCols(9) As DataColumn
                        myCols(0) = New DataColumn("Name", System.Type.GetType("System.String"))
                        myCols(1) = New DataColumn("Description", System.Type.GetType("System.String"))
                        myCols(2) = New DataColumn("Created Date", System.Type.GetType("System.DateTime"))
                        myCols(3) = New DataColumn("Modified Date", System.Type.GetType("System.DateTime"))
                        myCols(4) = New DataColumn("Accessed Date", System.Type.GetType("System.DateTime"))
                        myCols(5) = New DataColumn("Path", System.Type.GetType("System.String"))
                        myCols(6) = New DataColumn("Out By", System.Type.GetType("System.String"))
                        myCols(7) = New DataColumn("Tag", System.Type.GetType("System.String"))
                        myCols(8) = New DataColumn("ID", System.Type.GetType("System.String"))
                        myCols(9) = New DataColumn("SectionID", System.Type.GetType("System.String"))


                        dtblGrid.Columns.AddRange(myCols)

                        ' strTmp keeps the key as it was before a drawer ID is swapped for its
                        ' folder ID, so the form is registered under the key the lookup above
                        ' used.
                        Dim strTmp As String = strFileFolderID
                        If strFileFolderID.Substring(0, 2) = "DR" Then
                            ' IDs starting with "DR" are resolved to their folder through the
                            ' drawer table; quotes are doubled to keep the value inside the SQL
                            ' string literal.
                            strFileFolderID = CStr(objDB.cmdExecuteScalar("select folderid from drawer where drawerid='" & strFileFolderID.Replace("'", "''") & "'", False))
                        End If

                        ' The left outer join keeps the folder even when no user has it checked
                        ' out, and ISNULL turns a missing user name or section into an empty
                        ' string.
                        Dim objds As DataTable = objDB.cmdDataTable("select FolderId, FolderName,Folderdesc,Foldercreatedate,FolderModifiedDate,FolderAccessedDate,isnull(u.username,'') as OUTBY,isnull(SectionID,'') as SectionID from folderstructure f left outer join usermaster u on u.userid=f.checkoutby where folderid='" & strFileFolderID.Replace("'", "''") & "'")

                        Dim intRow As Integer
                        For intRow = 0 To (objds.Rows.Count - 1)
                            darow = dtblGrid.NewRow()
                            darow("Name") = objds.Rows(intRow)("FolderName")
                            darow("Description") = objds.Rows(intRow)("Folderdesc")
                            darow("Created Date") = objds.Rows(intRow)("Foldercreatedate")
                            darow("Modified Date") = objds.Rows(intRow)("FolderModifiedDate")
                            darow("Accessed Date") = objds.Rows(intRow)("FolderAccessedDate")
                            ' Path comes from the focused node's second column rather than from
                            ' the query.
                            darow("Path") = trvExplorer.FocusedNode.Item(1)
                            darow("Out By") = objds.Rows(intRow)("OUTBY")
                            darow("Tag") = "b"
                            darow("SectionID") = objds.Rows(intRow)("SectionID")
                            ' For drawer nodes the ID column is set back to "DR", matching the
                            ' "DR" ID that the grid branch checks for.
                            If trvExplorer.FocusedNode.Tag.trim = "DR" Then
                                darow("ID") = "DR"
                            Else
                                darow("ID") = strFileFolderID
                            End If
                            dtblGrid.Rows.Add(darow)
                        Next
                        objds.Dispose()
                        ' Only the first row is passed; if the query found no folder, Rows(0)
                        ' throws and the Catch logs it.
                        Dim objfrmfolder As New frmEditCabinetFolder(dtblGrid.Rows(0), False)
                        If strTmp.Substring(0, 2) = "DR" Then
                            hstfrmedit.Add(strTmp, objfrmfolder)
                        Else
                            hstfrmedit.Add(strFileFolderID, objfrmfolder)
                        End If

                        objfrmfolder.Show()
                        ' Focus returns to preNode here, and again in the Finally block for every
                        ' tree-sourced call.
                        trvExplorer.SetFocusedNode(preNode)
                    Else
                        hstfrmedit(strFileFolderID).activate()
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        Finally
            ' Restores the tree focus saved in preNode whenever the command came from the tree,
            ' whether it succeeded, was denied or failed.
            If blnClickOnGrid = False Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a saved search replaces objSearch with a new form, loads the stored criteria
    ''' into it, and runs the search by calling its click handlers directly without showing the
    ''' dialog.
    ''' </summary>
    Private Sub trvSearch_DoubleClick(sender As System.Object, e As System.EventArgs) Handles trvSearch.DoubleClick
        Try

            If Not objSearch Is Nothing Then
                objSearch.Dispose()
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

        ' This sits outside the Try, so a new form is assigned even when disposing the old one
        ' threw.
        objSearch = New frmSearch(">", False, False)

        Try
            ' Nothing runs while blnSearchThread is False, and the Finally block still re-enables
            ' the search tree and button on this early exit.
            If blnSearchThread = False Then

                Exit Sub
            End If
            If blnflgSSCheckRightclick = False Then
                WaitCursor()

                ' The tree and search button are disabled during the run. The Finally block turns
                ' both back on for every path, including the exit when no node or Tag is focused.
                trvSearch.Enabled = False
                tbtnSearch.Enabled = False
                If trvSearch.FocusedNode Is Nothing OrElse trvSearch.FocusedNode.Tag = Nothing Then Exit Sub
                ' The node Tag holds the saved-search number, used as the SSNO key of the
                ' SAVESEARCH table.
                strSaveSearchNo = trvSearch.FocusedNode.Tag.ToString()

                Dim ds As New DataSet
                ds = objDB.cmdDataset("select * from SAVESEARCH where SSNO ='" & strSaveSearchNo.Replace("'", "''") & "'")

                ' SetSearchCriteria copies the stored row into the form. blnFreeSearch then picks
                ' between the standard search and the free-text search click handler.
                SetSearchCriteria(ds, objSearch, False)
                blnSaveSearch = False
                If objSearch.blnFreeSearch = False Then
                    objSearch.cmdSearch_Click(sender, e)
                Else

                    objSearch.btnFreeTextSearch_Click(sender, e)
                End If
                ds.Clear()
                ' After a stored search runs, tbtnSaveSearch is disabled and tbtnSearch is enabled
                ' again.
                tbtnSaveSearch.Enabled = False
                tbtnSearch.Enabled = True
            End If

        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)

            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            trvSearch.Enabled = True
            tbtnSearch.Enabled = True

        End Try

    End Sub

    ''' <summary>
    ''' Builds the built-in searches on a new frmSearch, which the caller receives through ByRef.
    ''' Each one matches file names against "*.*" from the root, with the profile, property and
    ''' owner filters reset.
    ''' </summary>
    Private Sub DefaultSaveSearch(ByVal intSSNo As Integer, ByRef objSearch As frmSearch)
        Try

            objSearch = New frmSearch(">", False, False)
            objSearch.rdoOption.SelectedIndex = 0
            objSearch.cbkFileName.Checked = True
            objSearch.cbkDescription.Checked = False
            objSearch.cbkInsideFile.Checked = False
            objSearch.cbkversionnote.Checked = False
            objSearch.chkProfileSearch.Checked = False
            objSearch.strSearchPath(0) = "Docsvault"
            objSearch.strSearchPath(1) = ""
            objSearch.strOwnerID = ""
            ' Only -1 sets strCheckoutby, to the current user. The checkout lookup mirrors that
            ' value: the current user for -1, empty otherwise.
            If intSSNo = -1 Then
                objSearch.strCheckoutby = strUserId
            Else
                objSearch.strCheckoutby = ""
            End If

            If objSearch.strCheckoutby <> "" Then
                objSearch.lkupCheckout.EditValue = strUserId
            Else
                objSearch.lkupCheckout.EditValue = ""
            End If
            If intSSNo <> -1 Then

                ' Every number other than -1 gets a date filter: -2 and -6 filter on modified
                ' date, and all others on created date.
                objSearch.cbkDate.Checked = True
                If intSSNo = -2 Or intSSNo = -6 Then
                    objSearch.cmdDateMode.Text = "Modified Date"
                    objSearch.strDateCond = "FILEMODIFIEDDATE"
                Else
                    objSearch.cmdDateMode.Text = "Created Date"
                    objSearch.strDateCond = "FILECREATEDDATE"
                End If

                ' The day-count option is the default: -2 sets 15 days, and -5 or -6 set 7. -3 and
                ' -4 switch to the date-range option instead, today to today for -3 and yesterday
                ' to yesterday for -4. Any other number keeps the day option with spnDays
                ' unchanged.
                objSearch.rdoDate.SelectedIndex = -1
                objSearch.rdoDays.SelectedIndex = 0
                If intSSNo = -2 Then
                    objSearch.spnDays.Value = 15
                ElseIf intSSNo = -3 Then
                    objSearch.rdoDate.SelectedIndex = 0
                    objSearch.rdoDays.SelectedIndex = -1
                    objSearch.dtpFrom.EditValue = Date.Now
                    objSearch.dtpThrough.EditValue = Date.Now
                ElseIf intSSNo = -4 Then
                    objSearch.rdoDate.SelectedIndex = 0
                    objSearch.rdoDays.SelectedIndex = -1
                    ' DateAdd with -1 days moves both bounds to the same time on the previous day.
                    ' For example, a call at 10:00 on the 5th sets both From and Through to 10:00
                    ' on the 4th.
                    objSearch.dtpFrom.EditValue = DateAdd(DateInterval.Day, -1, Date.Now)
                    objSearch.dtpThrough.EditValue = DateAdd(DateInterval.Day, -1, Date.Now)
                ElseIf intSSNo = -5 Or intSSNo = -6 Then
                    objSearch.spnDays.Value = 7
                End If
            End If
            objSearch.chkProfileSearch.Checked = False
            objSearch.lkupProfile.EditValue = "-99"
            objSearch.lkupProperty.EditValue = "-99"
            objSearch.lkpPropval.EditValue = "-99"
            objSearch.txtSearchText.Text = "*.*"
            If objSearch.rdoVersion.SelectedIndex = 0 Then
            ElseIf objSearch.rdoVersion.SelectedIndex = 1 Then
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
