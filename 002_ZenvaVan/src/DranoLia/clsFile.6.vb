' Deletes, exports and imports files and folders for the explorer window held in objMain, taking
' the selection from the active grid view or from the focused tree node depending on the shared
' blnClickOnGrid flag. Delete gathers row IDs and names and passes them to DeleteFileFolder, then
' reads the shared htSelectedRow table to decide which grid rows to drop; under the "LC" root it
' sends file-system paths to the recycle bin instead. Export resolves each selected item to a
' stored file or folder, prompts through frmOverwrite when the target already exists, and
' downloads content through mySocket into the chosen directory, keeping the user's overwrite
' answer in the shared strDupMsg across items. Import resets that same shared prompt state before
' UploadFile runs. Errors are written with WriteLog and returned to the caller as False rather
' than thrown.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views
Imports System.Math
Imports DranoLia.modDefaults
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.FileIO
Imports TaskScheduler
Imports System.ServiceProcess
Imports DranoLia.DBXHelper
Namespace DranoLia
Partial Public Class clsFile
#Region "Variables"
#End Region

#Region "Delete"
    'Purpose:   This Function Deletes the Selected File/Folder from the Database
    'Return:    Boolean
    'Date:      9/10/2007
    Public Function Delete(Optional ByVal blnFrmSearch As Boolean = False) As Boolean
        ' strPaths and strRecyclePath start as Nothing; VB string concatenation treats Nothing as
        ' empty, so the first appended path needs no special case.
        Dim strPaths, strRecyclePath As String, objNode As TreeListNode
        Dim SelectedRows() As Integer
        ' The loop counters are Short, so a selection of more than 32,767 rows overflows and ends
        ' in the Catch below, which returns False.
        Dim i, j, k, l As Short, arrDeleteList, arrDeleteListName As ArrayList
        Try
            arrDeleteList = New ArrayList
            arrDeleteListName = New ArrayList
            If blnFrmSearch Then
                ' htSelectedRow is shared state; it is cleared so that only this call's IDs are
                ' tracked. Each ID is entered as "F", and after DeleteFileFolder only entries that
                ' now read "T" are removed from the grid.
                htSelectedRow.Clear()
                If blnClickOnGrid Then
                    SelectedRows = objMain.gvActiveView.GetSelectedRows()
                    ' No selection array means there is nothing to delete, which is reported as
                    ' success.
                    If SelectedRows Is Nothing Then
                        Return True
                    End If
                    For i = 0 To SelectedRows.Length - 1
                        ' Len gives an Integer that VB converts to Boolean, so a row whose ID text
                        ' is empty (including a DBNull cell, whose ToString is empty) is skipped.
                        If Len(objMain.gvActiveView.GetRowCellValue(SelectedRows(i), objMain.gvActiveView.Columns("ID")).ToString) Then
                            arrDeleteList.Add(objMain.gvActiveView.GetRowCellValue(SelectedRows(i), objMain.gvActiveView.Columns("ID")).ToString)
                            arrDeleteListName.Add(objMain.gvActiveView.GetRowCellValue(SelectedRows(i), objMain.gvActiveView.Columns("Name")).ToString)
                            htSelectedRow.Add(objMain.gvActiveView.GetRowCellValue(SelectedRows(i), objMain.gvActiveView.Columns("ID")).ToString, "F")
                        End If
                    Next
                End If
                ' DeleteFileFolder is called only when at least one ID was collected.
                If arrDeleteList.Count Then DeleteFileFolder(arrDeleteList, arrDeleteListName, True)

                If blnClickOnGrid Then
                    If Not htSelectedRow Is Nothing Then
                        For l = 0 To arrDeleteList.Count - 1
                            ' Rows whose entry is still "F" stay in the active table; only the "T"
                            ' entries are passed to ActiveTable_Remove.
                            If htSelectedRow(arrDeleteList(l)) = "T" Then
                                ActiveTable_Remove(arrDeleteList(l))
                            End If
                        Next
                        ' The thumbnail view is redrawn only after the rows have been taken out,
                        ' so it reflects the removal.
                        If blnthumbnail Then objMain.ReDrawThumbnail()
                    End If
                End If
            Else
                ' The focused node's root tag chooses the storage: "DV" items are deleted by ID,
                ' while "LC" items are handled as file-system paths. Any other tag does nothing
                ' and the function returns True.
                Select Case objMain.trvExplorer.FocusedNode.RootNode.Tag
                    Case "DV"
                        htSelectedRow.Clear()
                        If blnClickOnGrid Then
                            ' objNode is the node refocused afterwards: the focused node itself
                            ' when rows are deleted from the grid, and its parent when the focused
                            ' tree node is the item being deleted.
                            objNode = objMain.trvExplorer.FocusedNode
                            SelectedRows = objMain.gvActiveView.GetSelectedRows()
                            If SelectedRows Is Nothing Then
                                Return True
                            End If
                            For j = 0 To SelectedRows.Length - 1
                                If Len(objMain.gvActiveView.GetRowCellValue(SelectedRows(j), objMain.gvActiveView.Columns("ID")).ToString) Then
                                    arrDeleteList.Add(objMain.gvActiveView.GetRowCellValue(SelectedRows(j), objMain.gvActiveView.Columns("ID")).ToString)
                                    arrDeleteListName.Add(objMain.gvActiveView.GetRowCellValue(SelectedRows(j), objMain.gvActiveView.Columns("Name")).ToString)
                                    htSelectedRow.Add(objMain.gvActiveView.GetRowCellValue(SelectedRows(j), objMain.gvActiveView.Columns("ID")).ToString, "F")
                                End If
                            Next
                        Else
                            objNode = objMain.trvExplorer.FocusedNode.ParentNode
                            arrDeleteList.Add(objMain.trvExplorer.FocusedNode.Tag)
                            ' Column 0 of the tree node supplies the display name that goes with
                            ' the Tag ID.
                            arrDeleteListName.Add(objMain.trvExplorer.FocusedNode(0))
                            htSelectedRow.Add(objMain.trvExplorer.FocusedNode.Tag, "F")
                        End If

                        If arrDeleteList.Count Then DeleteFileFolder(arrDeleteList, arrDeleteListName, True)
                        If blnClickOnGrid Then
                            If Not htSelectedRow Is Nothing Then
                                For k = 0 To arrDeleteList.Count - 1
                                    If htSelectedRow(arrDeleteList(k)) = "T" Then
                                        ActiveTable_Remove(arrDeleteList(k))
                                    End If
                                Next
                                If blnthumbnail Then objMain.ReDrawThumbnail()
                            End If
                        End If

                        ' The tree is refocused and refreshed only when the shared blnDeleteFailed
                        ' flag is False after DeleteFileFolder has run.
                        If blnDeleteFailed = False Then
                            objMain.trvExplorer.SetFocusedNode(objNode)
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                            ' The tab page is refilled unless the selected tab's Tag is
                            ' "<Search>".
                            If DirectCast(objMain.tcMain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Tag <> "<Search>" Then objMain.FillTabPage()
                        End If
                    Case "LC"
                        If blnClickOnGrid Then
                            SelectedRows = objMain.gvActiveView.GetSelectedRows
                            If SelectedRows Is Nothing Then
                                Return True
                            End If
                            For l = 0 To SelectedRows.Length - 1
                                ' Rows with a DBNull Path are skipped and contribute to neither
                                ' list.
                                If objMain.gvActiveView.GetRowCellValue(SelectedRows(l), objMain.gvActiveView.Columns("Path")) IsNot DBNull.Value Then
                                    ' Each path is followed by a null character, forming the
                                    ' multi-source list read by the shell file operation; for
                                    ' example, "C:\a.txt" and "C:\b.txt" give "C:\a.txt", a null,
                                    ' "C:\b.txt" and another null.
                                    strPaths = strPaths & objMain.gvActiveView.GetRowCellValue(SelectedRows(l), objMain.gvActiveView.Columns("Path")) & vbNullChar
                                    ' Because each path is prepended, the same two rows give
                                    ' "C:\b.txt@C:\a.txt@": reverse order with a trailing "@". The
                                    ' Trim call later removes only whitespace.
                                    strRecyclePath = objMain.gvActiveView.GetRowCellValue(SelectedRows(l), objMain.gvActiveView.Columns("Path")) & "@" & strRecyclePath
                                End If
                            Next
                        Else
                            ' From the tree, a single path is used, so strRecyclePath holds that
                            ' path alone with no "@".
                            strPaths = objMain.trvExplorer.FocusedNode("Path").ToString() & vbNullChar
                            strRecyclePath = objMain.trvExplorer.FocusedNode("Path")
                        End If
                        ' Tabs are closed and the tree refreshed only when MoveToRecycleBin
                        ' reports success; a failed move still returns True.
                        If SHFileOperation.MoveToRecycleBin(strPaths) Then
                            objMain.CloseTabLocalComputer(strRecyclePath.Trim)
                            RefreshLocalComputer(objMain.trvExplorer.FocusedNode)
                            objMain.FillTabPage()
                        End If
                End Select
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function
#End Region

#Region "Export"
    'Purpose:   This function exports the specified Files & Folders from DocsVault to the selected directory
    'Arguments: Array, the Source Path & Boolean
    'Return:    Boolean
    'Date:      9/10/2007
    Public Shared Function Export(Optional ByVal ArrSourceObj As Array = Nothing, Optional ByVal strDestinationPath As String = "", Optional ByVal blnExport As Boolean = True) As Boolean
        Dim strAttribute() As String, strPath As String, arrNew As Array
        Dim objFolderDlg As New FolderBrowserDialog()
        Dim rowcount, j As Short, rowsCount As Double, arrList, arrList1 As ArrayList, dsSubNodes As DataSet
        Dim k As Byte, arrChildItems() As String
        Dim objOverWrite As frmOverwrite
        Dim objNew As frmOverwrite
        Dim r As Integer
        Dim RowSelected() As Integer
        Try
            ' There are two entry modes. A caller-supplied source list plus destination skips the
            ' dialog, and SelectedPath then only carries the destination. Otherwise the dialog is
            ' shown, and if it is cancelled arrNew stays Nothing and the function returns True
            ' without exporting anything.
            If Not ArrSourceObj Is Nothing AndAlso Not strDestinationPath = "" Then
                arrNew = ArrSourceObj
                objFolderDlg.SelectedPath = strDestinationPath.ToString()
            ElseIf objFolderDlg.ShowDialog() = DialogResult.OK Then
                'If the selected directory is equal to the selected drives then skip coping.
                If Not objFolderDlg.SelectedPath Is Nothing Then
                    ' CheckDrives is called before rmDrives is read. Choosing a folder equal to
                    ' any rmDrives entry shows message A120, and Exit Function returns False.
                    CheckDrives()
                    For k = 0 To rmDrives.Length - 1
                        If objFolderDlg.SelectedPath = rmDrives(k) Then
                            XtraMessageBox.Show(Message("A120"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                    Next
                Else
                    Exit Function
                End If
                If blnClickOnGrid = False Then
                    ' In tree mode arrNew holds one path. In grid mode it holds row handles, not
                    ' paths, so arrNew(j) is later passed back to the grid as a row handle.
                    strAttribute = New String() {objMain.trvExplorer.FocusedNode("Path")}
                    arrNew = strAttribute
                Else
                    arrNew = objMain.gvActiveView.GetSelectedRows()
                End If
            End If
            If Not arrNew Is Nothing Then
                objProg = New frmProgress(True)
                ' Maximum is the item count minus one, and the bar is incremented once per
                ' top-level item at the end of each pass.
                objProg.pbcFile.Properties.Maximum = arrNew.Length - 1

                ' The progress form is always created but shown only when blnShowProgresbar is
                ' set; every early exit below closes and disposes it.
                If blnShowProgresbar Then
                    objProg.Owner = objMain
                    objProg.Show()
                End If
                ' strDupMsg is the shared overwrite answer; empty means no answer yet, so an
                ' existing target will prompt.
                strDupMsg = ""
                For j = 0 To arrNew.Length - 1
                    ' blnBurningCancel is checked before each item and before each folder entry;
                    ' when it is set, the export stops and returns False.
                    If blnBurningCancel Then
                        objProg.Close()
                        objProg.Dispose()
                        Return False
                    End If
                    objProg.lblMsg.Text = "Exporting files...  "
                    objProg.btnCancel.Update()
                    objProg.lblMsg.Update()
                    If Not strDestinationPath.ToString() = "" Then
                        strPath = arrNew(j).ToString()
                    Else
                        If blnClickOnGrid = False Then
                            strPath = objMain.trvExplorer.FocusedNode(1)
                        Else
                            ' Grid rows with a non-empty LinkTo get an empty path and are skipped
                            ' without any message.
                            If objMain.gvActiveView.GetRowCellValue(arrNew(j), objMain.gvActiveView.Columns("LinkTo")).ToString.Length = 0 Then
                                strPath = objMain.gvActiveView.GetRowCellValue(arrNew(j), objMain.gvActiveView.Columns("ID")).ToString
                            Else
                                strPath = ""
                            End If
                        End If
                    End If
                    ' Only the text after the final backslash is kept, so "a\b\c" becomes "c".
                    If InStr(strPath.ToString, "\") Then strPath = strPath.ToString.Substring(strPath.LastIndexOf("\") + 1)
                    If Not strPath.ToString.Trim = "" Then
                        ' A missing item shows message A44 and ends the whole loop; the remaining
                        ' items are not exported, and the function still returns True.
                        If Not IsFileFolderExist(strPath.ToString.Trim) Then
                            XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If
                        ' The first two characters decide the item type, so a path shorter than
                        ' two characters throws into the outer Catch. A "DR" item is swapped for
                        ' the grid row's Path, using arrNew(j) as a row handle, and that Path is
                        ' then tested for the FL and FD prefixes.
                        If strPath.ToString.Substring(0, 2) = "DR" Then strPath = objMain.gvActiveView.GetRowCellValue(arrNew(j), objMain.gvActiveView.Columns("Path")).ToString
                        If strPath.ToString.Substring(0, 2) = "FL" Then
                            If IsFileFolderExist(strPath) Then
                                ' GetPath with "N" is split on ">": the last segment of element 0
                                ' is used as the container fileid and element 0 forms the stored
                                ' source path, while the last segment of element 1 is the file
                                ' name written to the destination.
                                arrChildItems = GetPath(strPath, "N").Split(">")
                                If File.Exists(objFolderDlg.SelectedPath & "\" & arrChildItems(1).ToString.Substring(arrChildItems(1).LastIndexOf("\") + 1)) Then
                                    If strDupMsg = "" Then
                                        ' The size query runs only when a prompt is about to be
                                        ' shown; quotes in the ID are doubled for the SQL literal,
                                        ' and the result is passed to frmOverwrite.
                                        rowsCount = objDB.cmdExecuteScalar("select filesize from container where fileid ='" & arrChildItems(0).Substring(arrChildItems(0).LastIndexOf("\") + 1).Replace("'", "''") & "'", False)
                                        objOverWrite = New frmOverwrite(arrChildItems(0).Substring(arrChildItems(0).LastIndexOf("\") + 1), 0, 0, rowsCount)
                                        objOverWrite.ShowDialog()
                                    End If
                                End If
                                ' The download runs when the answer is Yes, Yes All or still
                                ' empty. "No" skips only this file and resets the answer, and
                                ' "Cancel" ends the loop so that False is returned later. Any
                                ' other value is kept and skips later items without asking.
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    mySocket.strFileNamePath = objFolderDlg.SelectedPath & "\" & arrChildItems(1).ToString.Substring(arrChildItems(1).LastIndexOf("\") + 1)
                                    ' For example, a split of "X\Y" and "A\report.pdf" reads
                                    ' strDocsPath\X\Y.pdf and writes SelectedPath\report.pdf. The
                                    ' result of DownloadFile is not checked.
                                    If mySocket.DownloadFile(strDocsPath & "\" & arrChildItems(0) & Path.GetExtension(arrChildItems(1)), True, True, True) Then

                                    End If
                                Else
                                    If strDupMsg = "No" Then strDupMsg = ""
                                    If strDupMsg = "Cancel" Then
                                        Exit For
                                    End If
                                End If
                            End If
                        ElseIf strPath.ToString.Substring(0, 2) = "FD" Then
                            Try
                                Dim strTmp() As String = New String(2) {}
                                arrChildItems = GetPath(strPath, "N").Split(">")
                                ' The folder prompt appears only when a same-named directory
                                ' already exists under the destination and no answer is held yet.
                                If Directory.Exists(objFolderDlg.SelectedPath & "\" & arrChildItems(1).Substring(arrChildItems(1).LastIndexOf("\") + 1)) Then
                                    If strDupMsg = "" Then
                                        objNew = New frmOverwrite(arrChildItems(0).Substring(arrChildItems(0).LastIndexOf("\") + 1), 1, 0, 0)
                                        objNew.ShowDialog()
                                    End If
                                End If
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    arrList = New ArrayList
                                    arrList1 = New ArrayList
                                    arrList.Add("FID")
                                    arrList1.Add(strPath)
                                    arrList.Add("STATE")
                                    arrList1.Add("N")
                                    arrList.Add("FOLDERFLAG")
                                    arrList1.Add("N")
                                    ' Parameter names and values are paired by position in the two
                                    ' lists. Each row of the "Export" table has the stored
                                    ' identifier path in column 0 and the display path in column
                                    ' 1, and the lists are cleared for reuse after the call.
                                    dsSubNodes = objDB.storeProcedureDataset("GET_FOLDERS_FILES", arrList, arrList1, "Export")
                                    arrList.Clear()
                                    arrList1.Clear()

                                    For r = 0 To dsSubNodes.Tables("Export").Rows.Count - 1
                                        If blnBurningCancel Then
                                            objProg.Close()
                                            objProg.Dispose()
                                            Return False
                                        End If

                                        Dim str(2) As String
                                        str(0) = dsSubNodes.Tables("Export").Rows(r).Item(0).ToString
                                        str(1) = dsSubNodes.Tables("Export").Rows(r).Item(1).ToString
                                        ' str(1) becomes the path relative to the destination. In
                                        ' the tree outside "LC", if arrChildItems(1) is
                                        ' "Root\Docs\Reports", its prefix "Root\Docs\" is 10
                                        ' characters, so "Root\Docs\Reports\a.txt" becomes
                                        ' "Reports\a.txt". Errors in this cut are swallowed and
                                        ' leave the full path.
                                        If blnClickOnGrid = False Then
                                            ' Under "LC", for the folder "Reports",
                                            ' "\C:\Data\Reports\a.txt" finds "\Reports\" at index
                                            ' 8, and "C:\Data\Reports\a.txt".Substring(8) gives
                                            ' "Reports\a.txt". If the name is not found,
                                            ' Substring(-1) throws into the folder Catch.
                                            If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                Try
                                                    If InStr(arrChildItems(1).ToString, "\") Then
                                                        str(1) = str(1).Substring(arrChildItems(1).ToString.Substring(0, arrChildItems(1).LastIndexOf("\") + 1).Length)
                                                    Else
                                                        str(1) = str(1)
                                                    End If
                                                Catch ex As Exception

                                                End Try
                                            Else
                                                ' Under the LC root the path is cut at the first
                                                ' path segment equal to the folder's own name.
                                                str(1) = str(1).Substring(("\" & str(1)).IndexOf("\" & arrChildItems(1).Substring(arrChildItems(1).LastIndexOf("\") + 1) & "\"))
                                            End If
                                        Else
                                            If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                ' In caller-supplied mode the selected row whose
                                                ' Path equals the current item is found; both the
                                                ' first-row and later-row branches cut at the same
                                                ' position, just past the last backslash of
                                                ' arrChildItems(1). If no row matches, str(1) keeps
                                                ' the full path.
                                                If Not ArrSourceObj Is Nothing AndAlso Not strDestinationPath = "" Then
                                                    RowSelected = objMain.gvActiveView.GetSelectedRows()
                                                    For rowcount = 0 To RowSelected.Length - 1
                                                        ' The current item is matched to a selected row by
                                                        ' Path, and the target path is cut after the
                                                        ' folder's parent prefix.
                                                        If arrNew(j) = objMain.gvActiveView.GetRowCellValue(RowSelected(rowcount), "Path") Then
                                                            If rowcount = 0 Then
                                                                If InStr(arrChildItems(1).ToString, "\") Then
                                                                    str(1) = str(1).ToString.Substring(arrChildItems(1).LastIndexOf("\") + 1)
                                                                Else
                                                                    str(1) = str(1)
                                                                End If
                                                                Exit For
                                                            Else
                                                                If InStr(arrChildItems(1).ToString, "\") Then
                                                                    str(1) = str(1).ToString.Substring(arrChildItems(1).LastIndexOf("\") + 1)
                                                                Else
                                                                    str(1) = str(1)
                                                                End If
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next
                                                Else
                                                    ' Without a caller list, grid mode applies the same
                                                    ' parent-prefix cut as the tree branch.
                                                    str(1) = str(1)
                                                    If InStr(arrChildItems(1).ToString, "\") Then
                                                        str(1) = str(1).Substring(arrChildItems(1).ToString.Substring(0, arrChildItems(1).LastIndexOf("\") + 1).Length)
                                                    Else
                                                        str(1) = str(1)
                                                    End If
                                                End If
                                            Else
                                                ' A grid export under "LC" empties the relative
                                                ' path, so every entry targets the chosen folder
                                                ' itself.
                                                str(1) = ""
                                            End If
                                        End If

                                        ' The entry type comes from the first two characters of
                                        ' the last segment of column 0, or of the whole value when
                                        ' it has no backslash.
                                        If InStr(str(0).ToString, "\") Then
                                            If str(0).Substring(str(0).LastIndexOf("\") + 1, 2) = "FD" Then
                                                If Not Directory.Exists(objFolderDlg.SelectedPath & "\" & str(1).ToString) Then
                                                    ' A target path longer than 250 characters shows
                                                    ' message A99, closes the progress form and returns
                                                    ' False; folders and files already written remain.
                                                    If (objFolderDlg.SelectedPath & "\" & str(1).ToString).Length > 250 Then
                                                        XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                        objProg.Close()
                                                        objProg.Dispose()
                                                        Exit Function
                                                    Else
                                                        Directory.CreateDirectory(objFolderDlg.SelectedPath & "\" & str(1).ToString)
                                                    End If

                                                End If
                                            ElseIf str(0).Substring(str(0).LastIndexOf("\") + 1, 2) = "FL" Then
                                                ' .lnk entries are skipped. A name containing a dot
                                                ' downloads directly, while a dotless name first
                                                ' sets strSourcePhysicalPath to column 0; its empty
                                                ' extension makes the source path strDocsPath plus
                                                ' the ID alone.
                                                If Not Path.GetExtension(str(1)) = ".lnk" Then
                                                    If InStr(str(1).Substring(str(1).ToString.LastIndexOf("\") + 1), ".") Then
                                                        mySocket.strFileNamePath = objFolderDlg.SelectedPath & "\" & str(1).ToString
                                                        If mySocket.DownloadFile(strDocsPath & "\" & str(0) & Path.GetExtension(str(1)), True, True, True) Then

                                                        End If
                                                    Else
                                                        mySocket.strSourcePhysicalPath = str(0).ToString
                                                        mySocket.strFileNamePath = objFolderDlg.SelectedPath & "\" & str(1).ToString
                                                        mySocket.DownloadFile(strDocsPath & "\" & str(0) & Path.GetExtension(str(1)), True, True, True)
                                                    End If
                                                    ' DoEvents after each file lets pending window
                                                    ' messages run during the long download loop.
                                                    Application.DoEvents()
                                                End If
                                            End If
                                        Else
                                            ' For column 0 values without a backslash, only folder
                                            ' entries are acted on, by creating the directory;
                                            ' file entries are ignored.
                                            If str(0).ToString.Substring(0, 2) = "FD" Then
                                                If Not Directory.Exists(objFolderDlg.SelectedPath & "\" & str(1).ToString) Then Directory.CreateDirectory(objFolderDlg.SelectedPath & "\" & str(1).ToString)
                                            End If
                                        End If
                                        Application.DoEvents()
                                    Next
                                End If
                            Catch ex As Exception
                                ' Any error while exporting a folder ends the whole item loop, and
                                ' the function still reaches Return True unless strDupMsg is
                                ' "Cancel".
                                WriteLog(ex.ToString)
                                If Show_Error Then
                                    MsgBox(ex.ToString)
                                End If
                                Exit For
                            End Try
                        End If
                    End If
                    ' Yes and No apply to one item and are reset, so the next duplicate prompts
                    ' again; Yes All and Cancel carry over to the following items.
                    If strDupMsg = "Yes" Or strDupMsg = "No" Then
                        strDupMsg = ""
                    End If
                    ' Progress advances once per top-level item, not once per file inside an
                    ' exported folder.
                    objProg.pbcFile.Increment(1)
                    objProg.pbcFile.Update()
                Next

                objProg.Close()
                objProg.Dispose()
                ' A held "Cancel" answer turns the finished loop into a False result.
                If strDupMsg = "Cancel" Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' objProg is not a local variable, so it is closed here only if it exists and has not
            ' already been disposed by one of the earlier exit paths.
            If Not arrNew Is Nothing AndAlso Not objProg Is Nothing AndAlso Not objProg.IsDisposed Then
                objProg.Close()
                objProg.Dispose()
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function
#End Region

#Region "Import"
    'Purpose:   This function Imports the selected Folder and all its child nodes into the Database
    'Arguments: 
    'Return:    Boolean
    'Date:      9/10/2007
    Public Shared Function Import() As Boolean
        Try
            ' The shared prompt answers and duplicate flags are reset so choices from an earlier
            ' import or export do not carry into UploadFile, and arrFolderList gets a fresh list
            ' for this run.
            strDupMsg = ""
            strPPMsg = ""
            blnNo = False
            blnCancel = False
            blnDupFile = False
            blnDupFolder = False
            blnPPUpdate = False
            blnCreateVersion = False
            arrFolderList = New ArrayList
            If UploadFile() Then
                ' The tab page is refilled only after a successful upload, when the selected tab
                ' is not the "<Search>" tab and blnScan is False.
                If DirectCast(objMain.tcMain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Tag <> "<Search>" Then If Not blnScan Then objMain.FillTabPage()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        Finally
            ' Finally runs on success, failure and exception alike, so the folder list is never
            ' kept between imports.
            arrFolderList.Clear()
            arrFolderList = Nothing
        End Try
    End Function
#End Region

End Class 'End of Class
End Namespace
