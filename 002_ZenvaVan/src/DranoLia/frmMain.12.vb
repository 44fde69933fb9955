' Context-menu and tree handlers on the main form open secondary windows for the focused grid row
' or explorer node: a scoped search, a folder export, a version viewer, an audit trail and a
' properties editor. Each handler reads the row's "ID" column and branches on its two-character
' prefix ("FD", "DR", "FL"). Saved searches listed in trvSearch are replayed by building a
' frmSearch through DefaultSaveSearch or SetSearchCriteria, then calling its cmdSearch_Click.
' Every handler logs exceptions through WriteLog and shows them only when Show_Error is set.
Imports System.Management
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Columns
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms.ToolTip
Imports System.IO
Imports DevelopDotNet.Compression
Imports System.ServiceProcess
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Docking
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "----Form Controls----"
#End Region

#Region "----Global Variables----"

#End Region

#Region "------Folder Context Menu Events"
    ''' <summary>
    ''' Starts a search scoped to the focused folder or drawer row; rows with any other ID prefix
    ''' are ignored.
    ''' </summary>
    Private Sub popSearchGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSearchGrid.ItemClick
        Try
            Dim FlID() As String
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.Substring(0, 2) = "FD" Or _
                gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.Substring(0, 2) = "DR" Then
                ' A drawer ID is first mapped to its folder ID with GetFolderID, so the existence
                ' check and the path lookup both work on a folder.
                If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.Substring(0, 2) = "DR" Then
                    If Not IsFileFolderExist(GetFolderID(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"))) Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    ' The "N" path is split on '>' and its first two segments are passed to
                    ' frmSearch in reverse order, second then first, after the root name.
                    FlID = GetPath(GetFolderID(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")), "N").Split(">"c)
                Else
                    If Not IsFileFolderExist(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")) Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    FlID = GetPath(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"), "N").Split(">"c)

                End If
                ' Switches the side panel to the search tree and refreshes the saved-search list
                ' before the search window opens.
                setToolBar("Search")
                trvTask.Visible = False
                trvExplorer.Visible = False
                trvSearch.Visible = True

                trvSearch.Visible = True
                trvTask.Visible = False
                FillSaveSearchTree()
                strModule = "Search"

                Dim objsearch As New frmSearch("Docsvault\" & FlID(1).ToString & ">" & FlID(0).ToString)
                objsearch.Show()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Asks for a target folder and opens the export window only if the user confirms it.
    ''' </summary>
    Private Sub popFolder_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles popFolder.ItemClick
        Try
            blnShowProgresbar = False
            ' The dialog is kept in the form-level field folDlg, not a local, until the modal
            ' export window has closed; then it is disposed and cleared.
            folDlg = New System.Windows.Forms.FolderBrowserDialog
            If folDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                objExport = New frmExport
                objExport.ShowDialog()
                objExport.Dispose()
                objExport = Nothing
            End If
            folDlg.Dispose()
            folDlg = Nothing

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the version viewer only for file rows ("FL"); for any other prefix FileID stays
    ''' Nothing and the guard below exits.
    ''' </summary>
    Private Sub popVersionGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popVersionGrid.ItemClick
        Dim FileID As String
        Try
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.Substring(0, 2) = "FL" Then
                FileID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString
            End If
            If FileID Is Nothing OrElse FileID.TrimEnd = "" Then Exit Sub
            Dim vf As New frmVersionViewer(FileID)
            vf.ShowDialog()
            vf.Dispose()
            vf = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the audit window for a file row; as with versions, non-"FL" rows leave FielID as
    ''' Nothing and the handler returns.
    ''' </summary>
    Private Sub popAudittrailGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popAudittrailGrid.ItemClick
        Dim FielID As String
        Try
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.Substring(0, 2) = "FL" Then
                FielID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString
            End If
            If FielID Is Nothing OrElse FielID.TrimEnd() = "" Then Exit Sub
            Dim fAudit As New frmAuditevents(0, FielID)
            fAudit.ShowDialog()
            fAudit.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the grid menu, the tree menu and the main menu; blnClickOnGrid selects whether the
    ''' grid row or the focused explorer node is edited.
    ''' </summary>
    Private Sub popPropertiesGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles popPropertiesGrid.ItemClick, popPropertiesTree.ItemClick, mnuProperties.ItemClick
        Try
            Dim tempRead As FbDataReader
            Dim strPath As String
            If blnClickOnGrid Then
                ' When a list other than the root ("DV") or the search tab has row 0 focused,
                ' focus moves to row 1 first.
                If ((Not trvExplorer.FocusedNode.Tag = "DV") AndAlso objMain.tcMain.SelectedTabPage.Tag <> "<Search>") _
                AndAlso gvActiveView.FocusedRowHandle = 0 Then
                    'This to supress the dialog which pop if top most toolbar item is selected.
                    gvActiveView.FocusedRowHandle = 1
                End If
                Dim strID As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
                If Not IsFileFolderExist(strID) Then
                    XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Dim strFName As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Name")
                strPath = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "Path")
                ' hstfrmedit is keyed by ID, so a second request for the same item brings the open
                ' editor to the front instead of opening a duplicate.
                If Not hstfrmedit.Contains(strID) Then
                    Dim ff As New frmEditCabinetFolder(gvActiveView.GetDataRow(gvActiveView.FocusedRowHandle), False)
                    hstfrmedit.Add(strID, ff)
                    ' Rows with a non-null LinkTo get a read-only name box.
                    If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LinkTo")) Then
                        ff.txtName.Properties.ReadOnly = True
                    End If
                    ff.Show()
                Else
                    hstfrmedit(strID).activate
                End If
            Else
                ' The tree path has no grid row, so it builds a one-row DataTable with the same
                ' column names the editor reads from grid rows.
                Dim strID As String = trvExplorer.FocusedNode.Tag
                If Not IsFileFolderExist(strID) Then
                    XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If Not hstfrmedit.Contains(strID) Then
                    Dim strid2 As String = strID
                    Dim dtCommon As New DataTable
                    dtCommon.Columns.Add(New DataColumn("Name", Type.GetType("System.String")))
                    dtCommon.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
                    dtCommon.Columns.Add(New DataColumn("Created Date", Type.GetType("System.DateTime")))
                    dtCommon.Columns.Add(New DataColumn("Modified Date", Type.GetType("System.DateTime")))
                    dtCommon.Columns.Add(New DataColumn("Accessed Date", Type.GetType("System.DateTime")))
                    dtCommon.Columns.Add(New DataColumn("Path", Type.GetType("System.String")))
                    dtCommon.Columns.Add(New DataColumn("Check Out", Type.GetType("System.String")))
                    dtCommon.Columns.Add(New DataColumn("Tag", Type.GetType("System.String")))
                    dtCommon.Columns.Add(New DataColumn("ID", Type.GetType("System.String")))
                    ' A drawer tag is replaced by its folder ID for the query, while strid2 keeps
                    ' the drawer ID.
                    If strID.Substring(0, 2) = "DR" Then
                        strID = objDB.cmdExecuteScalar("select folderid from drawer where drawerid='" & strID.Replace("'", "''") & "'", False)
                    End If
                    tempRead = objDB.cmdExecuteReader("select FolderId, FolderName,Folderdesc,Foldercreatedate,FolderModifiedDate,FolderAccessedDate,CHECKOUTBY from folderstructure where folderid='" & strID.Replace("'", "''") & "'")
                    Dim drCurrent As DataRow
                    ' Each row read from folderstructure is copied; Path comes from the tree
                    ' node's second column, not the database.
                    While tempRead.Read()
                        drCurrent = dtCommon.NewRow
                        drCurrent("Name") = tempRead("FolderName")
                        drCurrent("Description") = tempRead("Folderdesc")
                        drCurrent("Created Date") = tempRead("Foldercreatedate")
                        drCurrent("Modified Date") = tempRead("FolderModifiedDate")
                        drCurrent("Accessed Date") = tempRead("FolderAccessedDate")
                        drCurrent("Path") = trvExplorer.FocusedNode.Item(1)
                        drCurrent("Check Out") = tempRead("CHECKOUTBY")
                        drCurrent("Tag") = "b"
                        ' The row's ID and the dictionary key stay the drawer ID when a drawer was
                        ' clicked, so later lookups by the tree tag find this editor.
                        If strid2.Substring(0, 2) = "DR" Then
                            drCurrent("ID") = strid2
                        Else
                            drCurrent("ID") = strID
                        End If
                        dtCommon.Rows.Add(drCurrent)
                    End While
                    tempRead.Close()
                    ' If the query returned no row, Rows(0) throws and the Catch below logs it.
                    Dim f1 As New frmEditCabinetFolder(dtCommon.Rows(0), False)
                    If strid2.Substring(0, 2) = "DR" Then
                        hstfrmedit.Add(strid2, f1)
                    Else
                        hstfrmedit.Add(strID, f1)
                    End If

                    f1.Show()
                    trvExplorer.SetFocusedNode(preNode)
                Else
                    ' In this branch strID is still the unconverted tree tag, which matches the
                    ' key used when the editor was added.
                    hstfrmedit(strID).activate
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Focus returns to preNode for every tree request, including the early exits above.
            If Not blnClickOnGrid Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Replays a saved search when its node in the search tree is double-clicked.
    ''' </summary>
    Private Sub trvSearch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvSearch.DoubleClick
        Dim objSearch As New frmSearch(">") 'Dummy assignment
        Try
            ' Nothing happens while blnSearchThread is False or when the click came through the
            ' right-click path.
            If blnSearchThread = False Then Exit Sub
            If blnflgSSCheckRightclick = False Then
                WaitCursor()
                trvSearch.Enabled = False
                tbtnSearch.Enabled = False
                ' Exiting here still runs the Finally block, which re-enables the tree and the
                ' search button.
                If trvSearch.FocusedNode Is Nothing OrElse trvSearch.FocusedNode.Tag Is Nothing Then Exit Sub
                If trvSearch.FocusedNode Is Nothing OrElse trvSearch.FocusedNode.Tag = Nothing Then Exit Sub

                ' The node tag is converted to an integer: -6 to -1 are built-in searches, any
                ' other value is an SSNO key in SAVESEARCH.
                intSaveSearchNo = trvSearch.FocusedNode.Tag.ToString
                Select Case intSaveSearchNo
                    Case -6 To -1
                        ' objSearch is passed ByRef and replaced by a new, configured frmSearch,
                        ' so the placeholder above is never searched.
                        DefaultSaveSearch(intSaveSearchNo, objSearch)
                        objSearch.RadioGroup1.SelectedIndex = 0
                        ' blnSaveSearch is True for built-in searches and False for stored ones
                        ' before cmdSearch_Click runs.
                        blnSaveSearch = True
                        objSearch.cmdSearch_Click(sender, e)

                    Case Else
                        Dim ds As New DataSet
                        ' The integer is concatenated into the SQL, so the query fetches the
                        ' SAVESEARCH row with that SSNO.
                        ds = objDB.cmdDataset("select * from SAVESEARCH where SSNO =" & intSaveSearchNo)
                        SetSearchCriteria(ds, objSearch)
                        objSearch.RadioGroup1.SelectedIndex = 0
                        blnSaveSearch = False
                        objSearch.cmdSearch_Click(sender, e)
                        ds.Clear()

                End Select
                tbtnSaveSearch.Enabled = False
                tbtnSearch.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Runs on success, error and early exit, so the tree and button are never left
            ' disabled.
            trvSearch.Enabled = True
            tbtnSearch.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Builds a frmSearch for a built-in search number and hands it back through the ByRef
    ''' parameter.
    ''' </summary>
    Private Sub DefaultSaveSearch(ByVal intSSNo As Integer, ByRef objSearch As frmSearch)
        Try
            objSearch = New frmSearch(">")
            objSearch.rdoOption.SelectedIndex = 0
            objSearch.cbkFileName.Checked = True
            objSearch.cbkDescription.Checked = False
            objSearch.cbkInsideFile.Checked = False
            objSearch.cbkversionnote.Checked = False
            objSearch.blnAdvSearch = False
            objSearch.strSearchPath(0) = "Docsvault"
            objSearch.strSearchPath(1) = ""
            objSearch.strOwnerID = ""
            ' Only -1 filters on files checked out by the current user; it also skips the date
            ' filter.
            If intSSNo = -1 Then
                objSearch.strCheckoutby = strUserId
            Else
                objSearch.strCheckoutby = ""
            End If
            ' For -2 to -6 the date filter is on. -2 and -6 use modified date, the others created
            ' date; days are -2: 15, -3: 0, -4: 1, -5 and -6: 15.
            If Not intSSNo = -1 Then
                objSearch.cbkDate.Checked = True
                If intSSNo = -2 Or intSSNo = -6 Then
                    objSearch.cmdDateMode.Text = "Modified Date"
                    objSearch.strDateCond = "FILEMODIFIEDDATE"
                Else
                    objSearch.cmdDateMode.Text = "Created Date"
                    objSearch.strDateCond = "FILECREATEDDATE"
                End If
                objSearch.rdoDate.SelectedIndex = -1
                objSearch.rdoDays.SelectedIndex = 0
                If intSSNo = -2 Then
                    objSearch.spnDays.Value = 15
                ElseIf intSSNo = -3 Then
                    objSearch.spnDays.Value = 0
                ElseIf intSSNo = -4 Then
                    objSearch.spnDays.Value = 1
                ElseIf intSSNo = -5 Or intSSNo = -6 Then
                    objSearch.spnDays.Value = 15
                End If
            End If

            objSearch.blnAdvSearch = False
            ' Every built-in search matches all names with the "*.*" pattern.
            objSearch.txtSearchText.Text = "*.*"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies the first row of the first table of a SAVESEARCH result into a new frmSearch returned
    ''' through the ByRef parameter.
    ''' </summary>
    Private Sub SetSearchCriteria(ByVal tempRead As DataSet, ByRef objSearch As frmSearch)
        Dim intSSNo As Integer

        Try
            intSSNo = tempRead.Tables(0).Rows(0).Item("SSNO")
            objSearch = New frmSearch(">")
            ' CONDFLG is read with Val, so a non-numeric value gives index 0.
            objSearch.rdoOption.SelectedIndex = Val(tempRead.Tables(0).Rows(0).Item("CONDFLG"))
            ' Each Y/N flag sets its checkbox; any other value leaves the new form's default
            ' untouched.
            If tempRead.Tables(0).Rows(0).Item("SFNAME") = "N" Then
                objSearch.cbkFileName.Checked = False
            ElseIf tempRead.Tables(0).Rows(0).Item("SFNAME") = "Y" Then
                objSearch.cbkFileName.Checked = True
            End If
            If tempRead.Tables(0).Rows(0).Item("SDESC") = "N" Then
                objSearch.cbkDescription.Checked = False
            ElseIf tempRead.Tables(0).Rows(0).Item("SDESC") = "Y" Then
                objSearch.cbkDescription.Checked = True
            End If
            If tempRead.Tables(0).Rows(0).Item("SCONT") = "N" Then
                objSearch.cbkInsideFile.Checked = False
            ElseIf tempRead.Tables(0).Rows(0).Item("SCONT") = "Y" Then
                objSearch.cbkInsideFile.Checked = True
            End If
            If tempRead.Tables(0).Rows(0).Item("SVERSION") = "N" Then
                objSearch.cbkversionnote.Checked = False
                ' An "N" in SVERSION or SNOTE also clears blnAdvSearch, which ADVSEARCH below may
                ' set again.
                objSearch.blnAdvSearch = False
            ElseIf tempRead.Tables(0).Rows(0).Item("SVERSION") = "Y" Then
                objSearch.cbkversionnote.Checked = True
            End If
            If tempRead.Tables(0).Rows(0).Item("SNOTE") = "N" Then
                objSearch.ChkAnnotation.Checked = False
                objSearch.blnAdvSearch = False
            ElseIf tempRead.Tables(0).Rows(0).Item("SNOTE") = "Y" Then
                objSearch.ChkAnnotation.Checked = True
            End If

            ' A root, "Melranex" as frmSearch's Look In saves it or "Docsvault" as the built-in
            ' searches name it, is stored in strSearchPath(0). Any other saved path goes in
            ' strSearchPath(1), and slot 0 is left empty.
            If tempRead.Tables(0).Rows(0).Item("SPATH") = "Melranex" OrElse tempRead.Tables(0).Rows(0).Item("SPATH") = "Docsvault" Then
                objSearch.strSearchPath(0) = tempRead.Tables(0).Rows(0).Item("SPATH")
                objSearch.strSearchPath(1) = ""
            Else
                objSearch.strSearchPath(0) = ""
                objSearch.strSearchPath(1) = tempRead.Tables(0).Rows(0).Item("SPATH")
            End If
            objSearch.strOwnerID = tempRead.Tables(0).Rows(0).Item("OWNERID")
            objSearch.strCheckoutby = tempRead.Tables(0).Rows(0).Item("CHECKEDBY")

            ' A non-empty FILEMODE turns the date filter on; an empty one turns it off.
            If tempRead.Tables(0).Rows(0).Item("FILEMODE").ToString <> "" Then
                objSearch.cbkDate.Checked = True
            Else
                objSearch.cbkDate.Checked = False
            End If

            ' A null FROM_DT sets the picker to Nothing, which in VB is DateTime.MinValue; a real
            ' date also selects the first date option.
            If IsDBNull(tempRead.Tables(0).Rows(0).Item("FROM_DT")) Then
                objSearch.dtpFrom.DateTime = Nothing
            Else
                objSearch.dtpFrom.DateTime = CDate(tempRead.Tables(0).Rows(0).Item("FROM_DT"))
                objSearch.rdoDate.SelectedIndex = 0
            End If
            If IsDBNull(tempRead.Tables(0).Rows(0).Item("THROUGH_DT")) Then
                objSearch.dtpThrough.DateTime = Nothing
            Else
                objSearch.dtpThrough.DateTime = CDate(tempRead.Tables(0).Rows(0).Item("THROUGH_DT"))
            End If
            objSearch.cmdDateMode.Text = tempRead.Tables(0).Rows(0).Item("FILEMODE")
            ' Maps the stored date-mode text to a file-date column name; any other text leaves
            ' strDateCond unchanged.
            If objSearch.cmdDateMode.Text = "Access Date" Then
                objSearch.strDateCond = "FILEACCESSEDDATE"
            ElseIf objSearch.cmdDateMode.Text = "Modified Date" Then
                objSearch.strDateCond = "FILEMODIFIEDDATE"
            ElseIf objSearch.cmdDateMode.Text = "Created Date" Then
                objSearch.strDateCond = "FILECREATEDDATE"
            End If
            ' The days option is selected only when DAYS is neither empty nor "0"; spnDays is
            ' still assigned either way.
            If Not (tempRead.Tables(0).Rows(0).Item("DAYS").ToString = "" Or tempRead.Tables(0).Rows(0).Item("DAYS").ToString = "0") Then
                objSearch.rdoDays.SelectedIndex = 0
            End If
            objSearch.spnDays.Value = tempRead.Tables(0).Rows(0).Item("DAYS")
            If tempRead.Tables(0).Rows(0).Item("SIZEMODE").ToString <> "" Then
                objSearch.cbkSize.Checked = True
            End If

            ' With no flag name the flag filter is unchecked and the flag combo is cleared.
            If tempRead.Tables(0).Rows(0).Item("FLAGNAME").ToString <> "" Then
                objSearch.cbkFlag.Checked = True
                objSearch.strFlagName = tempRead.Tables(0).Rows(0).Item("FLAGNAME").ToString
            Else
                objSearch.cbkFlag.Checked = False
                objSearch.imgCmbFlag.SelectedItem = Nothing

            End If

            objSearch.cmbSize.Text = tempRead.Tables(0).Rows(0).Item("SIZEMODE")
            objSearch.spnSize.Text = tempRead.Tables(0).Rows(0).Item("FSIZE")
            objSearch.txtSearchText.Text = tempRead.Tables(0).Rows(0).Item("SEARCHTEXT")

            ' VERSION is used directly as the index of the version option.
            objSearch.rdoVersion.SelectedIndex = tempRead.Tables(0).Rows(0).Item("VERSION")
            ' Advanced searches also need their profile criteria, loaded by SetProfileSearch with
            ' the SSNO read at the start.
            If tempRead.Tables(0).Rows(0).Item("ADVSEARCH") = "Y" Then
                objSearch.blnAdvSearch = True

                SetProfileSearch(intSSNo, objSearch)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region



End Class
End Namespace
