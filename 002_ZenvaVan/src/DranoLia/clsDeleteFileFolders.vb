Option Explicit On 
Option Strict Off
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Namespace DranoLia
''' <summary>
''' Moves files (IDs starting "FL") and folders (IDs starting "FD") between live, deleted and
''' permanently removed states. It does this by updating the CONTAINER, FOLDERSTRUCTURE,
''' FILEVERSION, RECYCLEBIN and AUDITTRAIL tables through objDB and by deleting or moving stored
''' files through mySocket. Soft delete sets the delete flag and SELFDELETEFLAG, Restore turns them
''' back, and PermanentDelete removes rows and stored files. Most public operations open a
''' transaction only when objDB has none, and they commit only a transaction they opened.
''' </summary>
Public Class clsDeleteFileFolders
    Inherits Object
    ''' <summary>
    ''' Cleared at the start of each Delete call.
    ''' </summary>
    Dim DeletedID As String
    ''' <summary>
    ''' Ancestor folder IDs that GetPathFileFolders collects and updateFolderStructure reads.
    ''' GetFileFoldersForDelete resets it to Nothing, and GetPathFileFolders creates a new list when
    ''' it finds Nothing.
    ''' </summary>
    Dim arrFolderIdColl As New ArrayList
    Dim strFolderIDGl As String
    ''' <summary>
    ''' Set True by GetPathFileFolders once arrFolderIdColl holds an entry; nothing in this class
    ''' sets it back to False.
    ''' </summary>
    Dim blnUpdate As Boolean = False

#Region " Delete Folder and Files "

    ''' <summary>
    ''' Removes the drawer DrID. Its root folder is the FOLDERSTRUCTURE row whose header is DrID. If
    ''' a subfolder or file directly under that root is flagged 'Y', the root is flagged and purged
    ''' through PermanentDelete, and the drawer row goes only when that returns True. Otherwise the
    ''' drawer row, the root's audit rows and the root row are deleted directly. On both paths, tabs
    ''' showing the root are closed and the recycle-bin icon is refreshed.
    ''' </summary>
    Public Sub DeleteDrawer(ByVal DrID As String)
        Try
            WaitCursor()
            ' Looks up the drawer's root folder by its header. Every later query, the purge and
            ' CloseTab use this root ID rather than DrID.
            Dim strNameID As String = objDB.cmdExecuteScalar("select folderid from folderstructure where folderheader='" & DrID & "'")
            ' Counts only direct subfolders of the root that are flagged 'Y'; with Option Strict
            ' Off the scalar result is converted to Short.
            Dim strDRFLAG As Short = objDB.cmdExecuteScalar("select count(*) from folderstructure where folderheader='" & strNameID & "' and folderdeleteflag='Y'")
            If strDRFLAG = 0 Then
                ' Runs only when no flagged subfolder was found and counts flagged files held
                ' directly in the root. A nonzero result from either query selects the purge path.
                strDRFLAG = objDB.cmdExecuteScalar("select count(*) from container where folderid='" & strNameID & "' and filedeleteflag='Y'")
            End If
            If strDRFLAG > 0 Then
                ' The root is flagged 'Y' before the purge because PermanentDelete deletes a 'Y'
                ' folder row, resets a 'Z' row to 'N' and leaves any other value in place.
                Dim delStmt As String = "UPDATE folderstructure  SET FOLDERDELETEFLAG='Y'" & " where folderid='" & strNameID & "'"
                objDB.cmdExecuteNonQuery(delStmt)
                ' If the purge returns False (error or cancel), the drawer row stays and
                ' htSelectedRow is not marked, but the root keeps the 'Y' flag set just above.
                If PermanentDelete(strNameID) Then
                    objDB.cmdExecuteNonQuery("delete from drawer where drawerid='" & DrID & "'")
                    ' Sets the drawer's htSelectedRow entry to "T", the same marker that Delete
                    ' and DelFileFolders set after a removal.
                    htSelectedRow(DrID) = "T"
                End If
            Else
                ' Nothing under the root is flagged, so only three things are deleted directly:
                ' the drawer row, the root's audit rows and the root folder row. No stored files
                ' and no deeper rows are touched.
                objDB.cmdExecuteNonQuery("delete from drawer where drawerid='" & DrID & "'")
                Dim delStmt As String = "delete from audittrail where Folderid='" & strNameID & "'"
                objDB.cmdExecuteNonQuery(delStmt)
                delStmt = "Delete from folderstructure where folderheader='" & DrID & "'"
                objDB.cmdExecuteNonQuery(delStmt)
                htSelectedRow(DrID) = "T"
            End If
            ' Runs on both paths, even when the purge returned False, and closes every tab whose
            ' tag contains the root ID.
            CloseTab(strNameID)
            objMain.SetRecyclebinIcon()
        Catch ex As Exception
            ' Errors are logged, and shown only when Show_Error is set. The caller gets no result,
            ' and Finally restores the cursor.
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            DefaultCursorProf()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every stored version of a file. Each FileVersion row whose fileid starts with FileID
    ''' gives a physical file, which is removed through mySocket. The rows are then deleted in one
    ''' statement. StrFileExtension is appended to each version ID, so callers pass the extension of
    ''' the file's own name.
    ''' </summary>
    Private Sub DeleteFileVersion(ByVal FileID As String, ByVal StrFileExtension As String)
        Try
            ' Matches on the first 10 characters of fileid, so a FileID longer than 10 characters
            ' matches no row.
            fbReader = objDB.cmdExecuteReader("select fileid, filepath from FileVersion where substring(fileid from 1 for 10)='" & FileID & "'")
            Dim strNewFileName As String
            While fbReader.Read
                ' The folder part is filepath up to its last backslash; when there is no backslash
                ' after position 0, the first 10 characters are used instead. Example: filepath
                ' "A\B\v.doc" gives "A\B", and version ID "V1" with ".doc" becomes "A\B\V1.doc"
                ' under strDocsPath.
                strNewFileName = CStr(fbReader("filepath").ToString.Substring(0, CInt(IIf(fbReader("filepath").ToString.LastIndexOf("\") > 0, fbReader("filepath").ToString.LastIndexOf("\"), 10))) & "\" & fbReader("fileid") & StrFileExtension)
                mySocket.FileDelete(strDocsPath & "\" & strNewFileName)
            End While
            ' Closing the reader first ends the read before the rows it was reading are deleted.
            fbReader.Close()
            objDB.fbCmd.Dispose()
            ' Rows are removed only after every physical delete in the loop has returned. An
            ' exception from mySocket skips this statement and leaves the rows in place.
            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & FileID & "'")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Closes the reader if an exception left it open, so later users of fbReader do not
            ' find it still reading.
            If Not fbReader Is Nothing AndAlso Not fbReader.IsClosed Then fbReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Removes a file or a whole folder tree for good and returns True on success. For a folder,
    ''' each row GET_FOLDERS_FILES returns is processed in its own transaction, then the folder
    ''' itself. For a file, the container row, audit entries, versions and recycle-bin row are
    ''' removed. In both cases the stored object at the ID part of GetPath is then deleted under
    ''' strDocsPath. A cancel during the folder loop returns False, and work already committed stays
    ''' done.
    ''' </summary>
    Public Function PermanentDelete(ByVal strFileFolderID As String) As Boolean
        Dim intCtrl As Integer
        Dim strSQL As String
        Dim arrPath() As String
        Dim strExtension As String
        Dim blnTrans As Boolean
        Dim strFileName As String
        Dim strFlagDeleted As String
        Dim RetVal As Boolean = False
        Dim ds As New DataSet
        Try
            ' GetPath returns an ID path and a name path separated by ">". arrPath(0) locates the
            ' stored object and arrPath(1) gives the file name. Example: "X\Y\F1>Docs\q1.xls"
            ' gives arrPath(0) "X\Y\F1" and arrPath(1) "Docs\q1.xls".
            Dim strPath As String = GetPath(strFileFolderID.ToString, "Y")
            arrPath = strPath.Split((">"))
            strExtension = ""
            If strFileFolderID.Substring(0, 2) = "FD" Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                arrParam.Add("FID") : arrValue.Add(strFileFolderID)
                arrParam.Add("STATE") : arrValue.Add("Y")
                arrParam.Add("FOLDERFLAG") : arrValue.Add("N")
                ' Fills table "Del" with one row per item. Item(0) is a backslash path whose last
                ' segment is the item ID, and Item(1) is the item's name path.
                ds = objDB.storeProcedureDataset("GET_FOLDERS_FILES", arrParam, arrValue, "Del")
                arrParam = Nothing : arrValue = Nothing
                ' Rows are walked from last to first. Each iteration opens its own transaction
                ' when none is open and commits it at the end, so a failure rolls back only the
                ' current row while earlier rows stay purged.
                For intCtrl = ds.Tables("Del").Rows.Count - 1 To 0 Step -1
                    If Not objDB.blnTran Then
                        objDB.BeginTran()
                        blnTrans = True
                    End If
                    ' The two characters after the last backslash are the ID prefix: "FD" rows are
                    ' folders and "FL" rows are files. A row with any other prefix only loses its
                    ' recycle-bin entry below.
                    If ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1, 2) = "FD" Then
                        strSQL = "delete from audittrail where Folderid='" & ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1) & "'"
                        objDB.cmdExecuteNonQuery(strSQL)
                        ' The folder's own flag decides what happens to it: 'Z' is reset to 'N'
                        ' and the row kept, 'Y' deletes the row, and any other value or a missing
                        ' row leaves it untouched. Its audit rows were deleted just before in
                        ' every case.
                        strFlagDeleted = objDB.cmdExecuteScalar("Select FOLDERDELETEFLAG from FOLDERSTRUCTURE WHERE FOLDERID = '" & ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1) & "'")
                        If strFlagDeleted IsNot Nothing Then
                            If strFlagDeleted = "Z" Then
                                objDB.cmdExecuteNonQuery("Update FolderStructure set FOLDERDELETEFLAG = 'N' where FOLDERID = '" & ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1) & "'")
                            ElseIf strFlagDeleted = "Y" Then
                                strSQL = "Delete from folderstructure where folderid='" & ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1) & "'"
                                objDB.cmdExecuteNonQuery(strSQL)
                            End If
                        End If
                    ElseIf ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1, 2) = "FL" Then
                        ' The file name is the last segment of the name path, for example "q1.xls"
                        ' from "Docs\q1.xls". Its extension ".xls" is passed to DeleteFileVersion
                        ' so the version files are found with the same suffix.
                        strFileName = ds.Tables("Del").Rows(intCtrl).Item(1).ToString.Substring(ds.Tables("Del").Rows(intCtrl).Item(1).ToString().LastIndexOf("\") + 1)
                        If (Not strFileName Is Nothing) Then
                            strExtension = IO.Path.GetExtension(strFileName)
                        End If
                        ' The PERMANENTLY_DELETED event is recorded and PermanentAuditEventDel is
                        ' given the ID and full name path before the container row is deleted.
                        AddEvent(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1), AuditEvent.PERMANENTLY_DELETED)
                        PermanentAuditEventDel(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1), ds.Tables("Del").Rows(intCtrl).Item(1).ToString())
                        strSQL = "Delete from container where fileid='" & ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1) & "'"
                        objDB.cmdExecuteNonQuery(strSQL)
                        DeleteFileVersion(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1), strExtension)
                    End If
                    ' Every row, whatever its prefix, loses its recycle-bin entry once it has been
                    ' handled.
                    RemoveRecyclebin(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().Substring(ds.Tables("Del").Rows(intCtrl).Item(0).ToString().LastIndexOf("\") + 1))
                    If blnTrans Then
                        objDB.CommitTran()
                    End If
                    ' The progress text shows the most recent file name, which folder rows leave
                    ' unchanged. DoEvents lets pending UI messages run between rows.
                    If Not objProg Is Nothing Then
                        objProg.lblMsg.Text = "Deleting files...  " & strFileName
                        objProg.Update()
                        objProg.lblMsg.Update()
                        Application.DoEvents()
                    End If
                    ' Exit Try skips the top folder and the physical delete, so RetVal stays False
                    ' and DeleteDrawer keeps the drawer. Rows committed so far stay purged.
                    If blnCancelProg Then
                        Exit Try
                    End If
                Next
                ' The top folder gets a new transaction when none is open, because each loop
                ' transaction has already been committed.
                If Not objDB.blnTran Then
                    objDB.BeginTran()
                    blnTrans = True
                End If
                ' The top folder is handled like a descendant folder: its audit rows are deleted,
                ' then 'Z' is reset to 'N' or a 'Y' row is deleted. DeleteDrawer flags the drawer
                ' root 'Y' beforehand, so that root is deleted here.
                strSQL = "delete from audittrail where Folderid='" & strFileFolderID & "'"
                objDB.cmdExecuteNonQuery(strSQL)
                strFlagDeleted = objDB.cmdExecuteScalar("Select FOLDERDELETEFLAG from FOLDERSTRUCTURE WHERE FOLDERID = '" & strFileFolderID & "'")
                If strFlagDeleted IsNot Nothing Then
                    If strFlagDeleted = "Z" Then
                        objDB.cmdExecuteNonQuery("Update FolderStructure set FOLDERDELETEFLAG = 'N' where FOLDERID = '" & strFileFolderID & "'")
                    ElseIf strFlagDeleted = "Y" Then
                        strSQL = "Delete from folderstructure where folderid='" & strFileFolderID & "'"
                        objDB.cmdExecuteNonQuery(strSQL)
                    End If
                End If
                RemoveRecyclebin(strFileFolderID)
                RetVal = True
            ElseIf strFileFolderID.Substring(0, 2) = "FL" Then
                ' For a file, the name comes from the name path. The extension is appended to
                ' arrPath(0) below because the stored file is named by its ID plus the original
                ' extension. Example: arrPath(0) "X\Y\F1" with "q1.xls" becomes "X\Y\F1.xls".
                strFileName = System.IO.Path.GetFileName(arrPath(1))
                If (Not strFileName Is Nothing) Then
                    strExtension = System.IO.Path.GetExtension(strFileName)
                End If
                ' This branch opens no transaction of its own, so these statements run inside
                ' whatever transaction objDB already has, or outside any.
                AddEvent(strFileFolderID, AuditEvent.PERMANENTLY_DELETED)
                PermanentAuditEventDel(strFileFolderID, arrPath(1))
                strSQL = "Delete from container where fileid='" & strFileFolderID & "'"
                objDB.cmdExecuteNonQuery(strSQL)
                RemoveRecyclebin(strFileFolderID)
                DeleteFileVersion(strFileFolderID, strExtension)
                arrPath(0) = arrPath(0).ToString & strExtension
                RetVal = True
            End If
            If blnTrans Then
                objDB.CommitTran()
            End If
            ' Runs for both kinds of item: the folder's ID path, or the file's ID path with its
            ' extension, each under strDocsPath.
            mySocket.FileDelete(strDocsPath & "\" & arrPath(0))
            RetVal = True
            If Not objProg Is Nothing Then
                objProg.lblMsg.Text = "Deleting files...  " & strFileName
                objProg.Update()
                objProg.lblMsg.Update()
                Application.DoEvents()
            End If
            If blnCancelProg Then
                Exit Try
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' Rolls back only a transaction this call opened that is still open. Rows committed by
            ' earlier loop iterations are not undone.
            If (blnTrans And objDB.blnTran) Then
                objDB.RollbackTran()
            End If
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ds.Dispose()
            ' MemoryRefresh runs only when this call opened a transaction; OptimizeMemory runs on
            ' every exit.
            If blnTrans Then
                objDB.MemoryRefresh()
            End If
            OptimizeMemory()
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Restores each row selected in the recycle-bin grid, using one transaction per row when none
    ''' is already open. For each item it first rebuilds or reflags the ancestor chain recorded in
    ''' IDPATH and NAMEPATH, then restores the file or folder itself. When a live item of the same
    ''' name already exists in the target, it asks through frmOverwrite and reads the answer from
    ''' strDupMsg: "Yes" resolves one clash and "Yes All" keeps applying. Other answers either skip
    ''' the item or roll back the current row and stop.
    ''' </summary>
    Public Sub Restore(ByRef gViewRecyclebin As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim blnTrans As Boolean
        Dim strFileFolderName As String
        Dim strOldPath As String
        Dim strLastPathMod As String
        Dim strLastPath As String
        Dim arrOldFolder1(), arrNewFolder1() As String
        Dim strFileDeleteFlag As String
        Dim strSelfdelete As String
        Dim blnDirectPath As Boolean = False
        Dim blnTmp As Boolean = False
        Dim ErrFile As Boolean = False
        Dim dblVersion As Double
        Dim arrGroup() As Integer
        Dim strCopyOldFolderID As String
        Dim strCopyNewFolderID As String
        Dim strLastFolderID As String
        Dim strOldFileFolderID As String
        Dim strNewFolderName As String
        Dim strOldFolderName As String
        Dim strNewPath As String
        Dim strParentFolderID As String
        Dim strOldDeletedFileName As String
        Dim arrOldFolder(), arrNewFolder() As String
        Dim gLen As Short
        Dim blnRestoreParent As Boolean
        Dim intCount As Short
        Dim objNewFolderID As Object
        Dim strLastPath1 As String
        Dim intCount1 As Short
        Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim OldFileName As String
        Dim intCount2 As Short
        Dim strExtension As String
        Dim FileName As String
        Dim arrPath() As String
        Dim arrIDPath() As String
        Dim strAddFolder As String
        Dim intArrCount As Short
        Dim strNewFolderID As String
        Dim strFolderDeletedFlag As String
        Dim dr1 As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim blnRestored As Boolean
        Dim intArrCount1 As Integer
        Dim strParentFolderName As String
        Dim objFolderName As Object
        Dim strDupFilename As String
        Dim strNewName As String
        Dim FolderExistence As Short
        Dim FileExistence As Short
        Try
            ' strDupMsg is cleared once per call, so a "Yes All" from an earlier restore does not
            ' carry into this one.
            strDupMsg = ""
            ' Rows are processed in the order GetSelectedRows returns them. An answer that stops
            ' the loop leaves rows from earlier iterations committed.
            arrGroup = gViewRecyclebin.GetSelectedRows()
            For gLen = 0 To arrGroup.Length - 1
                If Not objDB.blnTran Then
                    objDB.BeginTran()
                    blnTrans = True
                End If
                blnDirectPath = False
                strOldFileFolderID = gViewRecyclebin.GetRowCellValue(arrGroup(gLen), gViewRecyclebin.Columns("FILE_FOLDERID"))
                strParentFolderID = gViewRecyclebin.GetRowCellValue(arrGroup(gLen), gViewRecyclebin.Columns("PARENTID"))
                strFileFolderName = gViewRecyclebin.GetRowCellValue(arrGroup(gLen), gViewRecyclebin.Columns("FILEFOLDERNAME"))
                ' A null IDPATH sets ErrFile and leaves strOldPath as Nothing. The Substring call
                ' below then throws, so the Catch shows the "path not found" message for this
                ' name, rolls back the current row and ends the whole restore.
                If gViewRecyclebin.GetRowCellValue(arrGroup(gLen), gViewRecyclebin.Columns("IDPATH")) Is DBNull.Value Then
                    ErrFile = True
                    strOldPath = Nothing
                Else
                    strOldPath = gViewRecyclebin.GetRowCellValue(arrGroup(gLen), gViewRecyclebin.Columns("IDPATH"))
                End If
                strNewPath = gViewRecyclebin.GetRowCellValue(arrGroup(gLen), gViewRecyclebin.Columns("NAMEPATH"))
                ' Drops the last segment of each path, which is the item itself, so the arrays
                ' hold the ancestor chain. Example: IDPATH "D1\F1\F2\L1" and NAMEPATH
                ' "Dr\A\B\x.txt" give {"D1","F1","F2"} and {"Dr","A","B"}. The loop below checks
                ' indexes 2 and 1 and treats index 0 as the top of the chain.
                strOldFolderName = strOldPath.Substring(0, strOldPath.LastIndexOf("\"))
                strNewFolderName = strNewPath.Substring(0, strNewPath.LastIndexOf("\"))
                arrOldFolder = Split(strOldFolderName, "\")
                arrNewFolder = Split(strNewFolderName, "\")
                ' Climbs from the nearest ancestor toward the top. An ancestor with no row
                ' triggers a rebuild of the chain, and one flagged 'Y' or 'Z' is reflagged. The
                ' climb stops at the first ancestor that needed neither.
                For intCount = arrOldFolder.Length - 1 To 1 Step -1
                    blnRestoreParent = False
                    If objDB.cmdExecuteScalar("Select count(FOLDERID) from FOLDERSTRUCTURE where FOLDERID ='" & arrOldFolder(intCount) & "'") = 0 Then
                        ' Walks down from the top of the chain to the missing ancestor, covering
                        ' indexes 1 to intCount. At each level it reuses a live same-named folder
                        ' under the previous level when GetExistID finds one; otherwise it creates
                        ' the folder with its old ID through NEWFOLDER.
                        For intCount1 = 1 To (arrOldFolder.Length - (arrOldFolder.Length - intCount))
                            strLastFolderID = GetExistID(arrOldFolder(intCount1 - 1), arrNewFolder(intCount1), 1)
                            If strLastFolderID Is Nothing Or strLastFolderID = "" Then
                                ' The new folder's header is the last ID appended to strLastPath,
                                ' or the previous ID in the chain when strLastPath is still empty.
                                ' The trailing backslash is stripped first, so "F1\" gives "F1".
                                If strLastPath IsNot Nothing Then
                                    strLastPath1 = strLastPath.Substring(0, strLastPath.Length - 1)
                                    strLastPath1 = strLastPath1.Substring(strLastPath1.LastIndexOf("\") + 1)
                                Else
                                    strLastPath1 = arrOldFolder(intCount1 - 1)
                                End If
                                arrParam = Nothing : arrValue = Nothing
                                arrParam = New ArrayList
                                arrValue = New ArrayList
                                ' The old folder ID is reused as FID, so CONTAINER rows that still
                                ' carry that folder ID point at the recreated folder.
                                arrParam.Add("PRF") : arrValue.Add(2)
                                arrParam.Add("SEC") : arrValue.Add(2)
                                arrParam.Add("INTID") : arrValue.Add(1)
                                arrParam.Add("UID") : arrValue.Add(strUserId)
                                arrParam.Add("FID") : arrValue.Add(arrOldFolder(intCount1))
                                arrParam.Add("FHEAD") : arrValue.Add(strLastPath1)
                                arrParam.Add("FNAME") : arrValue.Add(arrNewFolder(intCount1))
                                arrParam.Add("FDELFLG") : arrValue.Add(0)
                                arrParam.Add("FDESC") : arrValue.Add("")
                                objDB.storeProcedureNonQuery("NEWFOLDER", arrParam, arrValue)
                                UpdateModifyDate(arrOldFolder(intCount1))
                                strLastFolderID = arrOldFolder(intCount1)
                            End If
                            ' strLastPath collects the old IDs and strLastPathMod the IDs actually
                            ' used, either the reused live folder or the recreated one. Each level
                            ' adds one segment with a trailing backslash.
                            strLastPath = strLastPath & arrOldFolder(intCount1) & "\"
                            strLastPathMod = strLastPathMod & strLastFolderID & "\"
                            ' Reached when a live same-named folder was reused instead of
                            ' recreating the old ID. If such a folder exists under the parent, the
                            ' missing ancestor's files are moved into it; otherwise the remaining
                            ' levels are created with their old IDs and the walk ends.
                            If objDB.cmdExecuteScalar("Select count(FOLDERID) from FOLDERSTRUCTURE where FOLDERID ='" & arrOldFolder(intCount1) & "'") = 0 Then
                                If CheckDuplicateFileFolderName(arrOldFolder(intCount1 - 1), arrNewFolder(intCount1), 1) = True Then
                                    ' Reads the files of the missing ancestor
                                    ' arrOldFolder(intCount), not those of the level being walked.
                                    ' Each file moves into strLastFolderID with its delete, index
                                    ' and checkout flags cleared.
                                    dr = objDB.cmdExecuteReader("select fileid, filename from container where folderid='" & arrOldFolder(intCount) & "'")
                                    While dr.Read
                                        If CheckDuplicateFileFolderName(strLastFolderID, dr(1), 0) = True Then
                                            ' A file whose name clashes in the target gets
                                            ' "_restore" before its extension, so "plan.doc"
                                            ' becomes "plan_restore.doc". Quotes are doubled for
                                            ' the SQL literal.
                                            OldFileName = System.IO.Path.GetFileNameWithoutExtension(dr(1)) & "_restore" & IO.Path.GetExtension(dr(1))
                                            objDB.cmdExecuteNonQuery("update container set filename='" & Replace(OldFileName, "'", "''") & "',indexflg='N' ,CHECKOUTBY= NULL,checkoutflg='0', filedeleteflag='N',folderid='" & strLastFolderID & "' where folderid='" & arrOldFolder(intCount) & "' and fileid='" & dr(0) & "'")
                                        Else
                                            objDB.cmdExecuteNonQuery("update container set indexflg='N' , filedeleteflag='N',CHECKOUTBY= NULL,checkoutflg='0',folderid='" & strLastFolderID & "' where folderid='" & arrOldFolder(intCount) & "' and fileid='" & dr(0) & "'")
                                        End If
                                        strCopyOldFolderID = strLastPath & dr(0) & "ext"
                                        strCopyNewFolderID = strLastPathMod & dr(0) & "ext"
                                        UpdateModifyDate(dr(0))
                                    End While
                                    dr.Close()
                                    objDB.cmdExecuteNonQuery("delete from folderstructure where folderid='" & arrOldFolder(intCount) & "'")
                                Else             'Case folder not present
                                    ' Creates each remaining level, from intCount1 up to intCount
                                    ' - 1, with its old ID and with the previous old ID as header.
                                    ' Exit For then ends the walk because the rest of the chain
                                    ' now exists.
                                    For intCount2 = intCount1 To (arrOldFolder.Length - 1 - (arrOldFolder.Length - intCount))
                                        arrParam = New ArrayList
                                        arrValue = New ArrayList
                                        arrParam.Add("PRF") : arrValue.Add(2)
                                        arrParam.Add("SEC") : arrValue.Add(2)
                                        arrParam.Add("INTID") : arrValue.Add(1)
                                        arrParam.Add("UID") : arrValue.Add(strUserId)
                                        arrParam.Add("FID") : arrValue.Add(arrOldFolder(intCount2))
                                        arrParam.Add("FHEAD") : arrValue.Add(arrOldFolder(intCount2 - 1))
                                        arrParam.Add("FNAME") : arrValue.Add(arrNewFolder(intCount2))
                                        arrParam.Add("FDELFLG") : arrValue.Add(0)
                                        arrParam.Add("FDESC") : arrValue.Add("")
                                        objDB.storeProcedureNonQuery("NEWFOLDER", arrParam, arrValue)
                                        arrParam.Clear() : arrValue.Clear()
                                        UpdateModifyDate(arrOldFolder(intCount2))
                                    Next
                                    Exit For
                                End If
                            End If
                        Next intCount1
                        blnRestoreParent = True
                    End If

                    ' If another live, not self-deleted folder now has this folder's name and
                    ' header, the old folder's self-deleted files are moved into that folder, and
                    ' the old folder's flags are not changed.
                    objNewFolderID = CheckForDuplicateNewCreatedFolder(arrOldFolder(intCount))
                    If Not objNewFolderID Is Nothing Then
                        MoveFileToNewLocation(strOldPath, arrOldFolder(intCount), CStr(objNewFolderID))
                    ElseIf objDB.cmdExecuteScalar("Select count(FOLDERID) from FOLDERSTRUCTURE where FOLDERID ='" & arrOldFolder(intCount) & "'  AND (FOLDERDELETEFLAG ='Y' or FOLDERDELETEFLAG ='Z' )") > 0 Then
                        dr = objDB.cmdExecuteReader("Select FOLDERDELETEFLAG,SELFDELETEFLAG FROM folderstructure where FOLDERID = '" & arrOldFolder(intCount) & "'")
                        If dr.Read Then
                            If dr(0) = "Z" And dr(1) = "N" Then
                                objDB.cmdExecuteNonQuery("update folderstructure set indexflg='N' , folderdeleteflag='N',CHECKOUTFLG='0',CHECKOUTBY=NULL where folderid='" & arrOldFolder(intCount) & "'")
                            ElseIf dr(0) = "Y" And dr(1) = "Y" Then
                                objDB.cmdExecuteNonQuery("update folderstructure set indexflg='N' , folderdeleteflag='Z',CHECKOUTFLG='0',CHECKOUTBY=NULL where folderid='" & arrOldFolder(intCount) & "'")
                            ElseIf dr(0) = "Y" And dr(1) = "N" Then
                                objDB.cmdExecuteNonQuery("update folderstructure set indexflg='N' , folderdeleteflag='Z',CHECKOUTFLG='0',CHECKOUTBY=NULL where folderid='" & arrOldFolder(intCount) & "'")
                            End If
                            UpdateModifyDate(arrOldFolder(intCount))
                            blnRestoreParent = True
                        End If
                        dr.Close()
                    End If
                    ' An ancestor that needed no rebuild or reflag ends the climb, and the
                    ' ancestors above it are not checked.
                    If blnRestoreParent = False Then
                        Exit For
                    End If
                Next intCount

                arrOldFolder = Nothing

                ' File branch. The extension is taken from the grid name and is used to find the
                ' stored file of any live duplicate that gets replaced.
                If strOldFileFolderID.Substring(0, 2) = "FL" Then
                    strExtension = ""
                    strExtension = System.IO.Path.GetExtension(strFileFolderName)
                    ' Only items that IsFileFolderDeleted accepts are restored. Any other item
                    ' shows message A68 when it is the only selection, or sets blnTmp so that A67
                    ' is shown once after the loop.
                    If IsFileFolderDeleted(strOldFileFolderID) Then
                        ' Looks for a live file of the same name, compared case-insensitively, in
                        ' the grid's PARENTID folder.
                        If CheckDuplicateFileFolderName(strParentFolderID, strFileFolderName, 0) Then
                            ' The dialog appears only while strDupMsg is empty. After "Yes All" or
                            ' "No", the stored answer applies to later clashes without asking.
                            If strDupMsg = "" Then
                                dblVersion = Val(gViewRecyclebin.GetRowCellValue(arrGroup(gLen), gViewRecyclebin.Columns("FILESIZE")))
                                Dim frmOW As New frmOverwrite(strOldFileFolderID, 0, 0, dblVersion)
                                frmOW.ShowDialog()
                                frmOW.Dispose()
                            End If
                            Select Case strDupMsg
                                Case "Yes"
                                    ' The clashing live file is found again by name. If it is
                                    ' checked out, it is kept and the restored file is renamed
                                    ' with "_restore", and its linked rows get "_Restored"
                                    ' appended. Otherwise the live file, its linked rows, its
                                    ' stored file and its versions are removed, and the restored
                                    ' file takes its place.
                                    strLastFolderID = GetExistID(strParentFolderID, strFileFolderName, 0)
                                    If IsCheckOut(strLastFolderID) Then
                                        FileName = System.IO.Path.GetFileNameWithoutExtension(strFileFolderName) & "_restore" & System.IO.Path.GetExtension(strFileFolderName)
                                        objDB.cmdExecuteNonQuery("update container set filename='" & Replace(FileName, "'", "''") & "',filedesc='Restored',checkoutflg='0',indexflg='N' ,CHECKOUTBY= NULL, filedeleteflag='N' where fileid='" & strOldFileFolderID & "'")
                                        objDB.cmdExecuteNonQuery("update container set filename=filename ||'_Restored',filedesc='Restored',checkoutflg='0',indexflg='N',CHECKOUTBY= NULL , filedeleteflag='N' where Linkto='" & strOldFileFolderID & "'")
                                        UpdateModifyDate(strOldFileFolderID) 'update for Date Modified in File Property Page
                                    Else
                                        If strLastFolderID IsNot Nothing Then
                                            objDB.cmdExecuteScalar("delete from container where fileid='" & strLastFolderID & "'", False)
                                            objDB.cmdExecuteScalar("delete from container where linkto='" & strLastFolderID & "'", False)
                                            ' The live file's stored copy is located in the
                                            ' restored file's old folder path, using the live ID
                                            ' and the restored extension. Example: strOldPath
                                            ' "D1\F1\L1", live ID "L2" and ".doc" give
                                            ' "D1\F1\L2.doc".
                                            strOldDeletedFileName = strOldPath.Substring(0, strOldPath.LastIndexOf("\")) & "\" & strLastFolderID & strExtension
                                            mySocket.FileDelete(strDocsPath & "\" & strOldDeletedFileName)
                                            DeleteFileVersion(strLastFolderID, strExtension)
                                        End If
                                        objDB.cmdExecuteNonQuery("update container set indexflg='N' ,checkoutflg='0',CHECKOUTBY= NULL, filedeleteflag='N' where fileid='" & strOldFileFolderID & "'")
                                        objDB.cmdExecuteNonQuery("update container set indexflg='N' ,checkoutflg='0',CHECKOUTBY= NULL, filedeleteflag='N' where linkto='" & strOldFileFolderID & "'")
                                        UpdateModifyDate(strOldFileFolderID)
                                        RemoveRecyclebin(strOldFileFolderID)
                                        AddEvent(strOldFileFolderID, AuditEvent.RESTORED)
                                    End If
                                    ' Clearing strDupMsg makes the next clash ask again. The "Yes
                                    ' All" case skips this step, so its answer persists.
                                    strDupMsg = ""
                                Case "Yes All"
                                    strLastFolderID = GetExistID(strParentFolderID, strFileFolderName, 0)
                                    If IsCheckOut(strLastFolderID) Then
                                        FileName = System.IO.Path.GetFileNameWithoutExtension(strFileFolderName) & "_restore" & System.IO.Path.GetExtension(strFileFolderName)
                                        objDB.cmdExecuteNonQuery("update container set filename='" & Replace(FileName, "'", "''") & "',filedesc='Restored',checkoutflg='0',CHECKOUTBY= NULL,indexflg='N' , filedeleteflag='N' where fileid='" & strOldFileFolderID & "'")
                                        objDB.cmdExecuteNonQuery("update container set filename=filename ||'_Restored',filedesc='Restored',checkoutflg='0',CHECKOUTBY= NULL,indexflg='N' , filedeleteflag='N' where Linkto='" & strOldFileFolderID & "'")
                                        UpdateModifyDate(strOldFileFolderID)
                                    Else
                                        If strLastFolderID IsNot Nothing Then
                                            objDB.cmdExecuteScalar("delete from container where fileid='" & strLastFolderID & "'", False)
                                            objDB.cmdExecuteScalar("delete from container where linkto='" & strLastFolderID & "'", False)
                                            strOldDeletedFileName = strOldPath.Substring(0, strOldPath.LastIndexOf("\")) & "\" & strLastFolderID & strExtension
                                            mySocket.FileDelete(strDocsPath & "\" & strOldDeletedFileName)
                                            DeleteFileVersion(strLastFolderID, strExtension)
                                        End If
                                        objDB.cmdExecuteNonQuery("update container set indexflg='N' ,checkoutflg='0',CHECKOUTBY= NULL, filedeleteflag='N' where fileid='" & strOldFileFolderID & "'")
                                        objDB.cmdExecuteNonQuery("update container set indexflg='N' ,checkoutflg='0',CHECKOUTBY= NULL, filedeleteflag='N' where linkto='" & strOldFileFolderID & "'")
                                        UpdateModifyDate(strOldFileFolderID)
                                        RemoveRecyclebin(strOldFileFolderID)
                                        AddEvent(strOldFileFolderID, AuditEvent.RESTORED)
                                    End If
                                ' The item is skipped and strDupMsg stays "No", so later file
                                ' clashes in this call are also skipped without asking.
                                Case "No"
                                ' Any other answer, such as a cancel, clears strDupMsg and rolls
                                ' back only the current row. Rows committed in earlier iterations
                                ' stay restored.
                                Case Else
                                    strDupMsg = ""
                                    If blnTrans Then objDB.RollbackTran()
                                    Exit Sub
                            End Select
                        Else    'No Duplicate File Name
                            ' No clash, so the file returns to its recorded path. The walk starts
                            ' from the first 10 characters of the ID path, and each intermediate
                            ' name (indexes 1 to Length-2 of the name path) is matched to a folder
                            ' flagged 'N' or 'Z' under the current parent. Example: "Dr\A\B\x.txt"
                            ' walks "A" then "B".
                            arrPath = GetPath(strOldFileFolderID, "N").Split(">")
                            arrOldFolder = arrPath(1).ToString.Split("\")
                            strParentFolderID = arrPath(0).ToString.Substring(0, 10)
                            strAddFolder = strParentFolderID
                            For intArrCount = 0 To (arrOldFolder.Length - 3)
                                strLastFolderID = objDB.cmdExecuteScalar("Select FolderID from folderstructure where folderName ='" & Replace(arrOldFolder(intArrCount + 1), "'", "''") & "'  and folderHeader ='" & strParentFolderID & "' and (folderdeleteflag='N' OR FOLDERDELETEFLAG='Z')")
                                ' No folder of that name is flagged 'N' or 'Z'. A same-named
                                ' folder flagged 'Y' is set to 'Z' under the current parent; if
                                ' there is none, the folder at the same depth of the recorded ID
                                ' path is set to 'Z' instead.
                                If strLastFolderID = "-1" Then
                                    strNewFolderID = objDB.cmdExecuteScalar("Select FolderID from folderstructure where folderName ='" & Replace(arrOldFolder(intArrCount + 1), "'", "''") & "'  and folderHeader ='" & strParentFolderID & "' and folderdeleteflag='Y'")
                                    If strNewFolderID <> "-1" Then
                                        objDB.cmdExecuteNonQuery("Update FolderStructure set folderdeleteflag='Z',indexflg='N',CHECKOUTFLG='0',CHECKOUTBY=NULL,FOLDERHEADER= '" & strParentFolderID & "'  where FolderID= '" & strNewFolderID & "'")
                                        strParentFolderID = strNewFolderID
                                        strAddFolder = strAddFolder & "\" & strParentFolderID
                                    Else
                                        arrIDPath = arrPath(0).Split("\")
                                        objDB.cmdExecuteNonQuery("Update FolderStructure set folderdeleteflag='Z',indexflg='N',CHECKOUTFLG='0',CHECKOUTBY=NULL,FOLDERHEADER ='" & strParentFolderID & "' where FolderID= '" & arrIDPath(intArrCount + 1) & "'")
                                        strParentFolderID = arrIDPath(intArrCount + 1)
                                        strAddFolder = strAddFolder & "\" & strParentFolderID
                                    End If
                                Else
                                    ' A folder flagged 'N' or 'Z' exists. If a same-named folder
                                    ' flagged 'Y' also sits there, its recycle-bin rows are
                                    ' repointed to the existing folder, rewriting idpath where
                                    ' present. The existing folder is then marked 'Z' with
                                    ' SELFDELETEFLAG 'Y', and the 'Y' row is deleted.
                                    strNewFolderID = objDB.cmdExecuteScalar("Select FolderID from folderstructure where folderName ='" & Replace(arrOldFolder(intArrCount + 1), "'", "''") & "'  and folderHeader ='" & strParentFolderID & "' and folderdeleteflag='Y'")
                                    If strNewFolderID <> "-1" Then
                                        objDB.cmdExecuteNonQuery("Update recyclebin set  idpath ='" & strAddFolder & "\" & strLastFolderID & "',file_folderid ='" & strLastFolderID & "' where idpath is not Null and file_folderid='" & strNewFolderID & "'")
                                        objDB.cmdExecuteNonQuery("Update recyclebin set  file_folderid ='" & strLastFolderID & "' where idpath is null and file_folderid='" & strNewFolderID & "'")

                                        objDB.cmdExecuteNonQuery("Update folderstructure set folderdeleteflag='Z',indexflg='N',CHECKOUTFLG='0',CHECKOUTBY=NULL,selfdeleteflag='Y' where FOLDERID ='" & strLastFolderID & "'")
                                        objDB.cmdExecuteNonQuery("Delete from folderstructure where folderid='" & strNewFolderID & "'")
                                        UpdateModifyDate(strOldFileFolderID) 'update for Date Modified in File Property Page
                                    End If
                                    strParentFolderID = strLastFolderID
                                    strAddFolder = strAddFolder & "\" & strLastFolderID
                                End If
                            Next intArrCount
                            ' The file is placed in the last folder of strAddFolder. Its linked
                            ' rows are cleared of their delete flags but keep their own folder.
                            objDB.cmdExecuteNonQuery("update container set indexflg='N',CHECKOUTBY= NULL, filedeleteflag='N',checkoutflg='0',FOLDERID ='" & strAddFolder.Substring(strAddFolder.LastIndexOf("\") + 1) & "' where fileid='" & strOldFileFolderID & "'")
                            objDB.cmdExecuteNonQuery("update container set indexflg='N',CHECKOUTBY= NULL, filedeleteflag='N',checkoutflg='0' where linkto='" & strOldFileFolderID & "'")
                            UpdateModifyDate(strOldFileFolderID)
                            RemoveRecyclebin(strOldFileFolderID)
                            AddEvent(strOldFileFolderID, AuditEvent.RESTORED)
                        End If
                    ElseIf arrGroup.Length = 1 Then
                        XtraMessageBox.Show(Message("A68"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        blnTmp = True
                    End If
                Else        'file is a FD
                    ' Folder branch. The selection rules are the same as for files, but the clash
                    ' check looks for a folder of the same name flagged 'N' or 'Z'.
                    If IsFileFolderDeleted(strOldFileFolderID) Then
                        If CheckDuplicateFileFolderName(strParentFolderID, strFileFolderName, 1) Then
                            If strDupMsg = "" Then
                                Dim frmOW As New frmOverwrite(strOldFileFolderID, 1, 0, 0)
                                frmOW.ShowDialog()
                                frmOW.Dispose()
                            End If
                            ' strFolderDeletedFlag holds the parent ID at this point and is later
                            ' used to build the stored path that is deleted for the old folder.
                            strFolderDeletedFlag = strParentFolderID
                            Select Case strDupMsg
                                Case "Yes", "Yes All"
                                    ' Merges into the clashing folder. dr reads the old folder's
                                    ' rows with STATE "Y" and dr1 the existing folder's rows with
                                    ' STATE "N". dr1 is buffered into two arrays first: ID paths
                                    ' and name paths.
                                    strLastFolderID = GetExistID(strParentFolderID, strFileFolderName, 1)
                                    arrParam = New ArrayList
                                    arrValue = New ArrayList
                                    arrParam.Add("FID") : arrValue.Add(strOldFileFolderID)
                                    arrParam.Add("STATE") : arrValue.Add("Y")
                                    arrParam.Add("FOLDERFLAG") : arrValue.Add("N")
                                    dr = objDB.storeProcedureReader("GET_FOLDERS_FILES", arrParam, arrValue)
                                    arrParam = Nothing : arrValue = Nothing
                                    arrParam = New ArrayList
                                    arrValue = New ArrayList
                                    arrParam.Add("FID") : arrValue.Add(strLastFolderID)
                                    arrParam.Add("STATE") : arrValue.Add("N")
                                    arrParam.Add("FOLDERFLAG") : arrValue.Add("N")
                                    dr1 = objDB.storeProcedureReader("GET_FOLDERS_FILES", arrParam, arrValue)
                                    arrParam = Nothing : arrValue = Nothing
                                    ' ReDim Preserve grows both arrays by one element per row.
                                    ' With no rows they stay Nothing, and every old item takes the
                                    ' no-match path.
                                    intCount = 0
                                    While dr1.Read
                                        ReDim Preserve arrOldFolder1(intCount)
                                        ReDim Preserve arrNewFolder1(intCount)
                                        arrOldFolder1(intCount) = dr1(0)
                                        arrNewFolder1(intCount) = dr1(1)
                                        intCount = intCount + 1
                                    End While
                                    dr1.Close()
                                    While dr.Read
                                        blnRestored = False
                                        If Not arrNewFolder1 Is Nothing Then
                                            For intArrCount1 = 0 To (arrNewFolder1.Length - 1)
                                                ' A matching name path means the existing folder
                                                ' already has an item at that place. An old
                                                ' subfolder is deleted if flagged 'Y' and otherwise
                                                ' set to 'N'; an old file's container row is deleted
                                                ' so that the existing file is kept.
                                                If dr(1) = arrNewFolder1(intArrCount1) Then
                                                    If dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1, 2) = "FD" Then
                                                        If objDB.cmdExecuteScalar("Select FOLDERDELETEFLAG FROM FOLDERSTRUCTURE WHERE folderid ='" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'") = "Y" Then
                                                            objDB.cmdExecuteNonQuery("Delete from folderstructure where folderid='" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'")
                                                        Else
                                                            objDB.cmdExecuteNonQuery("Update folderstructure  set FOLDERDELETEFLAG ='N',CHECKOUTFLG='0',CHECKOUTBY=NULL WHERE  folderid='" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'")
                                                        End If
                                                        UpdateModifyDate(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1))
                                                    ElseIf dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1, 2) = "FL" Then
                                                        objDB.cmdExecuteNonQuery("Delete from container where fileid='" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'")
                                                        UpdateModifyDate(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1))
                                                    End If
                                                    blnRestored = True
                                                    Exit For
                                                Else
                                                    blnRestored = False
                                                End If
                                            Next intArrCount1
                                        Else
                                            blnRestored = False
                                        End If
                                        ' No match, so the old item is placed by walking its name
                                        ' path from the first 10 characters of its ID path.
                                        ' Folders flagged 'N' or 'Z' are reused by name, and the
                                        ' item is reattached at a level that is missing.
                                        If blnRestored = False Then
                                            If dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1, 2) = "FD" Then
                                                arrOldFolder = dr(1).ToString.Split("\")
                                                strParentFolderID = dr(0).ToString.Substring(0, 10)
                                                strAddFolder = strParentFolderID
                                                For intArrCount = 0 To (arrOldFolder.Length - 2)
                                                    strLastFolderID = objDB.cmdExecuteScalar("Select FolderID from folderstructure where folderName ='" & Replace(arrOldFolder(intArrCount + 1), "'", "''") & "'  and folderHeader ='" & strParentFolderID & "' and (folderdeleteflag='N' OR folderdeleteflag='Z')")
                                                    If strLastFolderID = "-1" Then
                                                        objDB.cmdExecuteNonQuery("Update FolderStructure set folderdeleteflag='N',CHECKOUTFLG='0',CHECKOUTBY=NULL, FolderHeader ='" & strAddFolder.ToString.Substring(strAddFolder.LastIndexOf("\") + 1) & "'  where FolderID= '" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'")
                                                        UpdateModifyDate(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1))
                                                        strParentFolderID = dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1)
                                                        strAddFolder = strAddFolder & "\" & strParentFolderID
                                                    Else
                                                        strParentFolderID = strLastFolderID
                                                        strAddFolder = strAddFolder & "\" & strLastFolderID
                                                    End If
                                                Next
                                            ElseIf dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1, 2) = "FL" Then
                                                arrOldFolder = dr(1).ToString.Split("\")
                                                strParentFolderID = dr(0).ToString.Substring(0, 10)
                                                strAddFolder = strParentFolderID
                                                For intCount = 0 To (arrOldFolder.Length - 3)
                                                    strLastFolderID = objDB.cmdExecuteScalar("Select FolderID from folderstructure where folderName ='" & Replace(arrOldFolder(intCount + 1), "'", "''") & "'  and folderHeader ='" & strParentFolderID & "' and (folderdeleteflag='N' OR folderdeleteflag='Z')")
                                                    If strLastFolderID = "-1" Then
                                                        objDB.cmdExecuteNonQuery("Update FolderStructure set folderdeleteflag='N',CHECKOUTFLG='0',CHECKOUTBY=NULL, FolderHeader ='" & strAddFolder.ToString.Substring(strAddFolder.LastIndexOf("\") + 1) & "'  where FolderID= '" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'")
                                                        If dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1).StartsWith("FL") Then
                                                            strParentFolderID = strLastFolderID
                                                            strParentFolderName = dr(0).ToString.Substring(0, dr(0).ToString.Length - 11)
                                                            strParentFolderName = strParentFolderName.Substring(strParentFolderName.LastIndexOf("\") + 1)
                                                            objFolderName = objDB.cmdExecuteScalar("select foldername from folderstructure where folderid = '" & strParentFolderName & "'")
                                                            objDB.cmdExecuteNonQuery("update folderstructure set foldername = '" & Replace(CStr(objFolderName), "'", "''") & "' where folderid = '" & strLastFolderID & "'")
                                                        Else
                                                            strParentFolderID = dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1)
                                                        End If
                                                        strAddFolder = strAddFolder & "\" & strParentFolderID
                                                        UpdateModifyDate(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1))
                                                    Else
                                                        strParentFolderID = strLastFolderID
                                                        strAddFolder = strAddFolder & "\" & strLastFolderID
                                                    End If
                                                Next intCount
                                                ' The old file and its linked rows are cleared of
                                                ' their delete and checkout flags and pointed at
                                                ' strParentFolderID, the folder reached by the walk.
                                                objDB.cmdExecuteNonQuery("Update container set FileDeleteFlag='N',indexflg='N',CHECKOUTBY= NULL,checkoutflg='0',FOLDERID='" & strParentFolderID & "'  where fileid='" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'")
                                                objDB.cmdExecuteNonQuery("update container set indexflg='N' ,checkoutflg='0',CHECKOUTBY= NULL, filedeleteflag='N',FOLDERID='" & strParentFolderID & "'   where linkto= '" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'")
                                                UpdateModifyDate(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1))
                                            End If
                                        End If
                                    End While
                                    dr.Close()
                                    If strOldFileFolderID.Substring(0, 2) = "FD" Then
                                        strDupFilename = objDB.cmdExecuteScalar("Select FolderId from folderstructure where folderdeleteflag='Z' and selfdeleteflag='Y'  and folderid= '" & strOldFileFolderID & "'")
                                        If Not strDupFilename Is Nothing AndAlso Len(strDupFilename) = 10 AndAlso strOldFileFolderID <> strDupFilename Then
                                            mySocket.FileDelete(strDocsPath & "\" & strFolderDeletedFlag & "\" & strOldFileFolderID)
                                        End If
                                        ' The existing folder's name is compared with the restored
                                        ' name case-insensitively. When strDupFilename has neither
                                        ' a folder row nor files, the existing folder takes the
                                        ' restored folder's name and description.
                                        strNewName = CStr(objDB.cmdExecuteScalar("select foldername from folderstructure where folderid = '" & strLastFolderID & "'"))
                                        If strFileFolderName.ToLower = strNewName.ToLower Then
                                            FolderExistence = CShort(objDB.cmdExecuteScalar("select count(folderid) from folderstructure where folderid = '" & strDupFilename & "'"))
                                            FileExistence = CShort(objDB.cmdExecuteScalar("select count(fileid) from container where folderid = '" & strDupFilename & "'"))
                                            If FolderExistence = 0 AndAlso FileExistence = 0 Then
                                                objDB.cmdExecuteNonQuery("update folderstructure set foldername= '" & Replace(strFileFolderName, "'", "''") & "',folderdesc = (Select folderdesc from folderstructure where folderid= '" & strOldFileFolderID & "') where folderid = '" & strLastFolderID & "'")
                                            End If
                                        End If
                                    ElseIf strOldFileFolderID.Substring(0, 2) = "FL" Then
                                        mySocket.FileDelete(strFolderDeletedFlag & "\" & strOldFileFolderID)
                                    End If
                                    ' Deletes the old folder's stored directory, built from the
                                    ' parent ID and the old ID, then removes its recycle-bin row.
                                    mySocket.FileDelete(strDocsPath & "\" & strFolderDeletedFlag & "\" & strOldFileFolderID)
                                    RemoveRecyclebin(strOldFileFolderID)
                                    ' The old folder row is deleted if it is still 'Y'; otherwise
                                    ' it is set back to 'N' with its checkout cleared.
                                    If objDB.cmdExecuteScalar("SELECT FOLDERDELETEFLAG FROM FOLDERSTRUCTURE WHERE FOLDERID ='" & strOldFileFolderID & "'") = "Y" Then
                                        objDB.cmdExecuteNonQuery("Delete from folderstructure where folderid ='" & strOldFileFolderID & "'")
                                    Else
                                        objDB.cmdExecuteNonQuery("UPDATE folderstructure SET FOLDERDELETEFLAG='N',CHECKOUTFLG='0',CHECKOUTBY=NULL where folderid ='" & strOldFileFolderID & "'")
                                    End If
                                    UpdateModifyDate(strOldFileFolderID)
                                    ' Only a single "Yes" is cleared here; "Yes All" persists for
                                    ' later folder clashes in this call.
                                    If strDupMsg = "Yes" Then strDupMsg = ""

                                ' Unlike the file branch, "No" is cleared here, so the next folder
                                ' clash asks again.
                                Case "No"
                                    strDupMsg = ""
                                Case "Cancel"
                                    strDupMsg = ""
                                    If blnTrans Then objDB.RollbackTran()
                                    Exit Sub
                            End Select
                        Else
                            ' No clash, so the folder is brought back along its NAMEPATH, starting
                            ' from the first 10 characters of IDPATH. Each level from index 1 up
                            ' to the folder's own name is matched to a folder flagged 'N' or 'Z'.
                            ' For a missing level, a 'Y' folder of that name is set to 'Z', and
                            ' the folder being restored is preferred when it is one of them.
                            blnDirectPath = True
                            arrOldFolder = strNewPath.Split("\")
                            strParentFolderID = strOldPath.Substring(0, 10)
                            strAddFolder = strParentFolderID
                            For intCount = 0 To (arrOldFolder.Length - 2)
                                strLastFolderID = objDB.cmdExecuteScalar("Select FolderID from folderstructure where folderName ='" & Replace(arrOldFolder(intCount + 1), "'", "''") & "'  and folderHeader ='" & strParentFolderID & "' and (folderdeleteflag='N' or folderdeleteflag='Z') ")
                                If strLastFolderID = "-1" Then
                                    strFolderDeletedFlag = objDB.cmdExecuteScalar("Select FolderID from folderstructure where folderName ='" & Replace(arrOldFolder(intCount + 1), "'", "''") & "'  and folderHeader ='" & strParentFolderID & "' and folderdeleteflag='Y'")

                                    ' The scalar query returns a single row even when several 'Y'
                                    ' folders share the name. The count check switches to the
                                    ' restored folder when it qualifies, so that folder is the one
                                    ' brought back.
                                    If strFolderDeletedFlag <> strOldFileFolderID Then
                                        If objDB.cmdExecuteScalar("Select count(FolderID) from folderstructure where folderName ='" & Replace(arrOldFolder(intCount + 1), "'", "''") & "'  and folderHeader ='" & strParentFolderID & "' and folderdeleteflag='Y' and folderid = '" & strOldFileFolderID & "'") > 0 Then
                                            strFolderDeletedFlag = strOldFileFolderID
                                        End If
                                    End If

                                    If strFolderDeletedFlag <> "-1" Then
                                        objDB.cmdExecuteNonQuery("Update FolderStructure set folderdeleteflag='Z',indexflg='N',CHECKOUTFLG='0',CHECKOUTBY=NULL where FolderID= '" & strFolderDeletedFlag & "'")
                                        strParentFolderID = strFolderDeletedFlag
                                        If strAddFolder Is Nothing Then
                                            strAddFolder = strParentFolderID
                                        Else
                                            strAddFolder = strAddFolder & "\" & strParentFolderID
                                        End If
                                        UpdateModifyDate(strFolderDeletedFlag)
                                    Else
                                        ' No 'Y' folder matched, so the restored folder itself is
                                        ' marked 'Z' and reattached under the current parent.
                                        objDB.cmdExecuteNonQuery("Update FolderStructure set folderdeleteflag='Z',indexflg='N',CHECKOUTFLG='0',CHECKOUTBY=NULL,FolderHeader='" & strParentFolderID & "'  where FolderID= '" & strOldFileFolderID & "'")
                                        UpdateModifyDate(strOldFileFolderID)
                                        strParentFolderID = strOldFileFolderID
                                        If strAddFolder Is Nothing Then
                                            strAddFolder = strParentFolderID
                                        Else
                                            strAddFolder = strAddFolder & "\" & strParentFolderID
                                        End If
                                    End If
                                Else
                                    strParentFolderID = strLastFolderID
                                    If strAddFolder Is Nothing Then
                                        strAddFolder = strParentFolderID
                                    Else
                                        strAddFolder = strAddFolder & "\" & strLastFolderID
                                    End If
                                End If
                            Next intCount
                            ' Restores the folder's contents while the folder still carries the
                            ' 'Z' set above, before the folder is set to 'N' below.
                            FindRestoreFolder(strOldFileFolderID)
                            ' Sets to 'N' the folder named by the last IDPATH segment, which is
                            ' the item's own ID.
                            objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE SET FOLDERDELETEFLAG='N',CHECKOUTFLG='0',CHECKOUTBY=NULL where  folderid ='" & strOldPath.Substring(strOldPath.LastIndexOf("\") + 1) & "'")
                            UpdateModifyDate(strOldPath.Substring(strOldPath.LastIndexOf("\") + 1))
                            ' Files directly in the folder that are flagged 'Y' but were not
                            ' deleted on their own (SELFDELETEFLAG 'N') have their flags cleared.
                            ' Files deleted individually keep their 'Y' flag.
                            fbReader = objDB.cmdExecuteReader("Select Fileid from container where folderid='" & strOldPath.Substring(strOldPath.LastIndexOf("\") + 1) & "' and FILEDELETEFLAG='Y'")
                            While fbReader.Read()
                                If strOldPath <> strAddFolder & "\" & fbReader("Fileid") Then
                                    dr = objDB.cmdExecuteReader("Select SelfDeleteFlag,FileDeleteFlag from CONTAINER where fileid='" & fbReader("Fileid") & "'")
                                    If dr.Read Then
                                        strSelfdelete = dr(0)
                                        strFileDeleteFlag = dr(1)
                                    End If
                                    dr.Close()
                                    If strSelfdelete IsNot Nothing AndAlso strFileDeleteFlag IsNot Nothing AndAlso strSelfdelete = "N" AndAlso strFileDeleteFlag = "Y" Then
                                        objDB.cmdExecuteNonQuery("Update container set FileDeleteFlag='N',indexflg='N',checkoutflg='0',CHECKOUTBY= NULL  where FOLDERID='" & strOldPath.Substring(strOldPath.LastIndexOf("\") + 1) & "' and Fileid='" & fbReader("Fileid") & "'")
                                        UpdateModifyDate(fbReader("Fileid"))
                                    End If
                                End If
                            End While
                            fbReader.Close()

                            RemoveRecyclebin(strOldFileFolderID)
                        End If
                    Else
                        If arrGroup.Length = 1 Then
                            XtraMessageBox.Show(Message("A68"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            blnTmp = True
                        End If
                    End If
                End If
                ' Commits the row's transaction when this call opened it, so each selected item
                ' succeeds or fails on its own.
                If blnTrans Then
                    objDB.CommitTran()
                End If
            Next
            If blnTmp = True Then
                XtraMessageBox.Show(Message("A67"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' ErrFile selects the path-not-found message for a missing IDPATH; other errors are
            ' shown only when Show_Error is set. In both cases the current row's transaction is
            ' rolled back.
            If (Show_Error Or ErrFile) Then
                If ErrFile Then
                    ErrFile = False
                    XtraMessageBox.Show("Path for file/folder name '" & strFileFolderName & "'  not found ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show(ex.ToString)
                End If
            End If
            If blnTrans Then
                objDB.RollbackTran()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recursively brings back the contents of a folder that IsFileFolderDeleted accepts, using the
    ''' child IDs listed by FILLFOLDERFILES with INTID 5. Files flagged 'Y' with SELFDELETEFLAG 'N',
    ''' and their linked rows, have their flags cleared, are logged as RESTORED and leave the
    ''' recycle bin. Child folders are recursed into and then set to 'N' when SELFDELETEFLAG is 'N'.
    ''' Errors are rethrown.
    ''' </summary>
    Private Sub FindRestoreFolder(ByVal FolderID As String)
        Dim tmp() As Byte = New Byte(512) {}
        Dim strSelfdelete As String
        Dim strFileDeleteFlag As String
        Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim dr1 As FirebirdSql.Data.FirebirdClient.FbDataReader
        Try
            If IsFileFolderDeleted(FolderID) Then
                arrParam = New ArrayList
                arrParam.Add("INTID")
                arrParam.Add("FFID")
                arrParam.Add("UID")
                arrValue = New ArrayList
                arrValue.Add(5)
                arrValue.Add(FolderID)
                arrValue.Add(strUserId)
                dr = objDB.storeProcedureReader("FILLFOLDERFILES", arrParam, arrValue)
                arrValue = Nothing
                arrParam = Nothing
                While dr.Read
                    ' Children come back as bare IDs, so the prefix is read from the start of
                    ' dr(0) rather than after a backslash.
                    If dr(0).ToString.Substring(0, 2) = "FL" Then
                        dr1 = objDB.cmdExecuteReader("Select SelfDeleteFlag,FileDeleteFlag from CONTAINER where fileid='" & dr(0) & "'")
                        If dr1.Read() Then
                            strSelfdelete = dr1("SelfDeleteFlag")
                            strFileDeleteFlag = dr1("FileDeleteFlag")
                            If strSelfdelete IsNot Nothing AndAlso strFileDeleteFlag IsNot Nothing AndAlso strSelfdelete = "N" AndAlso strFileDeleteFlag = "Y" Then
                                objDB.cmdExecuteNonQuery("update container set indexflg='N' , filedeleteflag='N',CHECKOUTBY= NULL,checkoutflg='0' where fileid='" & dr(0) & "'")
                                objDB.cmdExecuteNonQuery("update container set indexflg='N' , filedeleteflag='N',CHECKOUTBY= NULL,checkoutflg='0' where linkto='" & dr(0) & "'")
                                UpdateModifyDate(dr(0))
                                AddEvent(dr(0), AuditEvent.RESTORED)
                                RemoveRecyclebin(dr(0))
                            End If
                        End If
                        dr1.Close()
                    Else
                        ' The recursion comes before the child folder's own update below, so the
                        ' child is still flagged when its IsFileFolderDeleted check runs.
                        FindRestoreFolder(dr(0))
                    End If
                    If dr(0).ToString.Substring(0, 2) = "FD" Then
                        ' A child folder is set to 'N' only if its SELFDELETEFLAG is 'N'. A folder
                        ' deleted on its own keeps its flag and recycle-bin row, although its
                        ' contents were already visited.
                        If objDB.cmdExecuteScalar("Select SELFDELETEFLAG from folderstructure where folderid = '" & dr(0) & "'") = "N" Then
                            objDB.cmdExecuteNonQuery("update folderstructure set indexflg='N',folderdeleteflag='N',CHECKOUTFLG='0',CHECKOUTBY=NULL where folderid='" & dr(0) & "'")
                            RemoveRecyclebin(dr(0))
                        End If
                    End If
                End While
                dr.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' Rethrown so that the caller's Catch can roll back.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ID of a live item with the given name under a parent, or Nothing. Flag 0
    ''' searches files with FILEDELETEFLAG 'N' in the folder; any other flag searches folders
    ''' flagged 'N' or 'Z' under that header. Names are compared in upper case with quotes doubled,
    ''' so "it's" becomes 'IT''S'.
    ''' </summary>
    Private Function GetExistID(ByVal strFileFolderID As String, ByVal strName As String, ByVal flgFileFolder As Short) As String
        Try
            If flgFileFolder = 0 Then
                GetExistID = objDB.cmdExecuteScalar("select fileid from container where filedeleteflag='N' and folderid='" & strFileFolderID & "' and upper(filename)='" & Replace(strName.ToUpper, "'", "''") & "'")
            Else
                GetExistID = objDB.cmdExecuteScalar("select folderid from folderstructure where (folderdeleteflag='N' OR FOLDERDELETEFLAG='Z') and folderheader='" & strFileFolderID & "' and upper(foldername)='" & Replace(strName.ToUpper, "'", "''") & "'")
            End If
            ' Exit Try keeps the found ID as the return value. A "-1" from cmdExecuteScalar, like
            ' any exception, gives Nothing, which callers test for.
            If GetExistID <> "-1" Then Exit Try Else GetExistID = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filters as GetExistID, so the two agree on whether a clash exists. Any
    ''' exception gives False.
    ''' </summary>
    Private Function CheckDuplicateFileFolderName(ByVal strParentID As String, ByVal strName As String, ByVal intFileFolderFlg As Short) As Boolean
        Dim intCount As Short
        CheckDuplicateFileFolderName = False
        Try
            If intFileFolderFlg = 0 Then
                intCount = objDB.cmdExecuteScalar("select count(*) from container where folderid='" & strParentID & "' and filedeleteflag='N' and upper(filename)='" & Replace(strName.ToUpper, "'", "''") & "'")
            Else
                intCount = objDB.cmdExecuteScalar("select count(*) from folderstructure where folderheader='" & strParentID & "' and (folderdeleteflag='N' OR FOLDERDELETEFLAG='Z') and upper(foldername)='" & Replace(strName.ToUpper, "'", "''") & "'")
            End If
            If intCount > 0 Then Return True Else Return False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds a recycle-bin row for the ID through INSERTRECYCLEBIN. arrParam and arrValue are set to
    ''' Nothing in Finally, even after an error.
    ''' </summary>
    Private Sub InsertRecyclebin(ByVal strID As String)
        Try
            arrParam = New ArrayList
            arrParam.Add("FILE_FOLDERID")
            arrValue = New ArrayList
            arrValue.Add(strID)
            objDB.storeProcedureNonQuery("INSERTRECYCLEBIN", arrParam, arrValue)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            arrValue = Nothing
            arrParam = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every recycle-bin row for the ID; finding no matching row is not an error.
    ''' </summary>
    Private Sub RemoveRecyclebin(ByVal strID As String)
        Try
            objDB.cmdExecuteNonQuery("delete from recyclebin where file_folderid='" & strID & "'")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Soft-deletes one selected item. A 15-character "FL" ID takes the immediate path: its version
    ''' rows and stored file are removed. Any other file is flagged with its linked rows and given a
    ''' recycle-bin row in one transaction. Folders go through DelFileFolders, after which tabs are
    ''' closed and the tree is refreshed.
    ''' </summary>
    Public Sub Delete(ByVal FileFolderID As String)
        Dim blnTrans As Boolean
        Dim tmp() As Byte = New Byte(512) {}
        Dim strSQL As String
        Dim strExtension As String
        Dim PmtPath As String
        Dim arrPmtPath() As String
        Try
            DeletedID = ""
            If FileFolderID.Substring(0, 2) = "FL" Then
                If FileFolderID.Length = 15 Then       '  for Temp File Only
                    strSQL = "delete from fileversion where fileid='" & FileFolderID & "'"
                    objDB.cmdExecuteNonQuery(strSQL)
                    PmtPath = GetPath(FileFolderID, "N")
                    ' The extension is taken from the last dot of the whole GetPath string, which
                    ' lies in the name path after ">" when the file name has an extension.
                    strExtension = PmtPath.Substring(PmtPath.LastIndexOf("."))
                    arrPmtPath = PmtPath.Split((">"))
                    PmtPath = arrPmtPath(0)
                    ' Replaces the 10 characters after the last backslash of the ID path with the
                    ' full 15-character ID plus the extension. Example: "P\Q\ABCDEFGHIJ" with
                    ' ".doc" becomes "P\Q\" followed by FileFolderID and ".doc".
                    PmtPath = PmtPath.Remove(PmtPath.LastIndexOf("\") + 1, 10) & FileFolderID & strExtension
                    mySocket.FileDelete(PmtPath)
                    htSelectedRow(FileFolderID) = "T"
                Else
                    If Not objDB.blnTran Then
                        objDB.BeginTran()
                        blnTrans = True
                    End If
                    AddEvent(FileFolderID, AuditEvent.REMOVED)
                    ' The file itself gets SELFDELETEFLAG 'Y' and its linked rows get 'N';
                    ' FindRestoreFolder and PermenantDeleteNew choose what to process by this
                    ' flag. DELETEDDATE comes from the database clock here.
                    strSQL = "update container set indexflg='N',filedeleteflag='Y',deleteddate= CAST('NOW' AS TIMESTAMP),SELFDELETEFLAG='Y',DELETEBY='" & strUserId & "' where fileid='" & FileFolderID & "'"
                    objDB.cmdExecuteNonQuery(strSQL)
                    strSQL = "update container set indexflg='N',filedeleteflag='Y',deleteddate= CAST('NOW' AS TIMESTAMP),SELFDELETEFLAG='N',DELETEBY='" & strUserId & "' where  linkto= '" & FileFolderID & "'"
                    objDB.cmdExecuteNonQuery(strSQL)
                    InsertRecyclebin(FileFolderID)
                    ' htSelectedRow is marked only when this call opened and committed the
                    ' transaction.
                    If blnTrans Then
                        objDB.CommitTran()
                        htSelectedRow(FileFolderID) = "T"
                    End If
                    ' A copy checked out by the current user is also deleted from the local
                    ' checkout folder.
                    If IsCheckoutByMe(FileFolderID) Then
                        CheckOutFileToDeleteFromPhysicalLocation(FileFolderID)
                        Exit Try
                    End If
                End If
            Else
                ' Tabs are closed only if DelFileFolders returns True; the tree view is refreshed
                ' in every case.
                If DelFileFolders(FileFolderID) Then
                    CloseTab(FileFolderID)
                End If
                objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            ' Rolls back only a transaction this call opened that is still open.
            If (blnTrans And objDB.blnTran) Then objDB.RollbackTran()
        End Try
    End Sub

    ''' <summary>
    ''' Soft-deletes a folder tree in two phases. The live rows (STATE "N") are read first; the
    ''' folder then gets a recycle-bin row and is flagged 'Z' with SELFDELETEFLAG 'Y', and that is
    ''' committed. Each descendant is then flagged 'Y' with SELFDELETEFLAG 'N' in its own
    ''' transaction, and only after the loop is the folder set to 'Y'. A cancel or an error after
    ''' the first commit leaves the folder at 'Z' and returns False.
    ''' </summary>
    Private Function DelFileFolders(ByVal strFLFD As String) As Boolean
        Dim objDS As DataSet
        Dim intCtrl As Integer
        Dim blnTrans As Boolean
        Dim strMsg As String
        DelFileFolders = False
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("FID") : arrValue.Add(strFLFD)
            arrParam.Add("STATE") : arrValue.Add("N")
            arrParam.Add("FOLDERFLAG") : arrValue.Add("N")
            ' The descendants are read before any flag changes, so the list reflects the tree as
            ' it stood.
            objDS = objDB.storeProcedureDataset("GET_FOLDERS_FILES", arrParam, arrValue, Nothing)
            arrParam.Clear() : arrValue.Clear()
            If Not objDB.blnTran Then
                objDB.BeginTran()
                blnTrans = True
            End If
            InsertRecyclebin(strFLFD)
            objDB.cmdExecuteNonQuery("update folderstructure set folderdeleteflag='Z',indexflg='N',deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='Y',DELETEBY='" & strUserId & "' where folderid='" & strFLFD & "'")
            If blnTrans Then
                objDB.CommitTran()
            End If
            Dim strPath As String
            Dim strName As String
            ' Walks the rows from last to first. Items that IsFileFolderExist no longer finds are
            ' skipped, and ExistMessage is set.
            For intCtrl = objDS.Tables(0).Rows.Count - 1 To 0 Step -1
                strPath = CStr(objDS.Tables(0).Rows(intCtrl).Item(0))
                strName = strPath.Substring(strPath.LastIndexOf("\") + 1)
                If Not objDB.blnTran Then
                    objDB.BeginTran()
                    blnTrans = True
                End If
                Select Case strName.Substring(0, 2)
                    Case "FD"
                        If IsFileFolderExist(strName) Then
                            ' strMsg is empty here, so InStr returns 0 and every existing
                            ' subfolder is flagged.
                            If InStr(strMsg, strPath) <= 0 Then
                                objDB.cmdExecuteNonQuery("update folderstructure set folderdeleteflag='Y',indexflg='N',deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='N',DELETEBY='" & strUserId & "' where folderid='" & strName & "'")
                            End If
                        Else
                            ExistMessage = True
                        End If
                    Case "FL"
                        If IsFileFolderExist(strName) Then
                            AddEvent(strName, AuditEvent.REMOVED)
                            ' The file and every row linked to it are flagged together and any
                            ' checkout is cleared. Only the file gets a recycle-bin row, and
                            ' DELETEDDATE is the client clock formatted as MM-dd-yyyy HH:mm.
                            objDB.cmdExecuteNonQuery("update container set filedeleteflag='Y',indexflg='N',CHECKOUTBY= NULL,checkoutflg='0',deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='N',DELETEBY='" & strUserId & "' where fileid='" & strName & "' or linkto='" & strName & "'")
                            InsertRecyclebin(strName)
                        Else
                            ExistMessage = True
                        End If
                End Select
                If blnTrans Then
                    objDB.CommitTran()
                End If
                ' A cancel exits before the folder reaches 'Y'. Descendants flagged so far stay
                ' flagged, and the function returns False.
                If blnCancelProg Then
                    Exit Try
                End If
            Next
            If InStr(strMsg, strFLFD) <= 0 Then
                If Not objDB.blnTran Then
                    objDB.BeginTran()
                    blnTrans = True
                End If
                ' Final phase: the folder moves from 'Z' to 'Y' and the function reports success.
                objDB.cmdExecuteNonQuery("update folderstructure set folderdeleteflag='Y',indexflg='N',deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='Y',DELETEBY='" & strUserId & "' where folderid='" & strFLFD & "'")
                If blnTrans Then
                    objDB.CommitTran()
                End If
                DelFileFolders = True
                ' When the delete did not start from the grid, the folder's row is removed from
                ' the active grid view by matching the ID column. Otherwise its htSelectedRow
                ' entry is set to "T".
                If Not blnClickOnGrid Then
                    Dim i As Long
                    For i = 0 To objMain.gvActiveView.RowCount - 1
                        If Convert.ToString(objMain.gvActiveView.GetRowCellValue(i, objMain.gvActiveView.Columns("ID"))) = strFLFD Then
                            objMain.gvActiveView.DeleteRow(i)
                            Exit For
                        End If
                    Next
                Else
                    htSelectedRow(strFLFD) = "T"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            If (blnTrans AndAlso objDB.blnTran) Then
                objDB.RollbackTran()
            End If
        Finally
            ' Both cleanups run on every exit, including cancel and error.
            OptimizeMemory()
            objDB.MemoryRefresh()
        End Try
    End Function

    ''' <summary>
    ''' Closes every main tab whose Tag contains the deleted ID. When no tab without "&lt;" in its
    ''' Tag remains, it selects the last tab and makes sure the Explorer module is showing. Tabs
    ''' whose Tag contains "&lt;" are never closed here and do not count as remaining.
    ''' </summary>
    Private Sub CloseTab(ByVal strDeletedID As String)
        Dim intCtrl As Short
        Dim intTabCount As Short
        Try
            If Not strDeletedID Is Nothing And strDeletedID <> "" Then
                intTabCount = objMain.tcMain.TabPages.Count
                ' Walking backwards keeps the indexes of tabs not yet visited valid after
                ' RemoveAt. Example: tags "<Search>", "D1\F1" and "D1\F1\L2" with ID "F1" leave 3
                ' - 1 - 2 = 0 in intTabCount.
                For intCtrl = objMain.tcMain.TabPages.Count - 1 To 0 Step -1
                    If objMain.tcMain.TabPages(intCtrl).Tag.ToString.IndexOf("<") < 0 Then
                        ' The match is a substring test, so a tab whose tag path passes through
                        ' the deleted folder also closes. The file-name part of its tag is removed
                        ' from the hash table first.
                        If InStr(objMain.tcMain.TabPages(intCtrl).Tag, strDeletedID) > 0 Then
                            intTabCount = intTabCount - 1
                            RemoveHashTable((IO.Path.GetFileName(objMain.tcMain.TabPages(intCtrl).Tag.ToString)))
                            objMain.tcMain.TabPages.RemoveAt(intCtrl)
                        End If
                    Else
                        intTabCount = intTabCount - 1
                    End If
                Next
                If intTabCount = 0 Then
                    ' If the selected page is "<Search>", focus moves to the tree node whose Path
                    ' is "DV" and the tab page is refilled. Otherwise only the module context is
                    ' switched.
                    If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                        objMain.tcMain.SelectedTabPage = objMain.tcMain.TabPages(objMain.tcMain.TabPages.Count - 1)
                        If Not objMain.trvExplorer.Visible Then objMain.setModuleContext("Explorer")
                        objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FindNodeByFieldValue("Path", "DV"))
                        objMain.FillTabPage()
                    Else
                        objMain.tcMain.SelectedTabPage = objMain.tcMain.TabPages(objMain.tcMain.TabPages.Count - 1)
                        If Not objMain.trvExplorer.Visible Then objMain.setModuleContext("Explorer")
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recursively soft-deletes the children of a folder that IsFileFolderDeleted accepts, as
    ''' listed by FILLFOLDERFILES with INTID 4. Files go through FindFile, and folders are recursed
    ''' into first. Then each child gets FOLDERDELETEFLAG 'Y' with SELFDELETEFLAG 'N', a new modify
    ''' date and a recycle-bin row. Errors are rethrown.
    ''' </summary>
    Private Sub FindFolder(ByVal FolderID As String)
        Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim tmp() As Byte = New Byte(512) {}
        Try
            If IsFileFolderDeleted(FolderID) Then
                arrParam = New ArrayList
                arrParam.Add("INTID")
                arrParam.Add("FFID")
                arrParam.Add("UID")
                arrValue = New ArrayList
                arrValue.Add(4)
                arrValue.Add(FolderID)
                arrValue.Add(strUserId)
                dr = objDB.storeProcedureReader("FILLFOLDERFILES", arrParam, arrValue)
                arrValue = Nothing
                arrParam = Nothing
                While dr.Read
                    If dr(0).ToString.Substring(0, 2) = "FL" Then
                        FindFile(CStr(dr(0)))
                    ElseIf dr(0).ToString.Substring(0, 2) = "FD" Then
                        FindFolder(CStr(dr(0)))
                    End If
                    objDB.cmdExecuteNonQuery("update folderstructure set folderdeleteflag='Y',indexflg='N',CHECKOUTFLG=0,CHECKOUTBY=NULL,deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='N',DELETEBY='" & strUserId & "' where folderid='" & dr(0) & "'")
                    UpdateModifyDate(dr(0))
                    InsertRecyclebin(dr(0))
                End While
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Soft-deletes one file that still exists, together with every row linked to it. It logs
    ''' REMOVED, flags the rows 'Y' with SELFDELETEFLAG 'N', clears checkout, stamps the client
    ''' time, and adds a recycle-bin row for the file only. Errors are rethrown to the caller.
    ''' </summary>
    Private Sub FindFile(ByVal FileID As String)
        Dim tmp() As Byte = New Byte(512) {}
        Try
            If IsFileFolderExist(FileID) Then
                AddEvent(FileID, AuditEvent.REMOVED)
                objDB.cmdExecuteNonQuery("update container set filedeleteflag='Y',indexflg='N',CHECKOUTBY= NULL,checkoutflg='0',deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='N',DELETEBY='" & strUserId & "' where fileid='" & FileID & "' or linkto='" & FileID & "'")
                InsertRecyclebin(FileID)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Moves the deleted files of one folder into another folder; both are given as backslash paths
    ''' whose last segment is the folder ID. An old file whose name matches a live file in the
    ''' target, compared case-insensitively, replaces it: the live row, stored file and versions are
    ''' deleted and RESTORED is logged. Afterwards the old folder's recycle-bin row and folder row
    ''' are deleted.
    ''' </summary>
    Public Function RestoreDeletedFileFolder(ByVal StrOldFolderID As String, ByVal StrNewFolderID As String)
        Dim HtOldFileFolder As New Hashtable
        Dim HtNewFileFolder As New Hashtable
        Dim strNewFileFolderID As String
        Dim strOldFileFolderID As String
        Dim strOldFileFolderName As String

        Dim StrOldFolderName As String
        Dim StrNewFolderName As String
        Dim strDupFolderID As String
        Dim htOldFolder As Hashtable
        Dim htNewFolder As Hashtable
        Dim OldFolderEnum As IDictionaryEnumerator
        Dim newFolderEnum As IDictionaryEnumerator

        Dim strOldFile As String
        Try
            StrOldFolderName = StrOldFolderID.Substring(StrOldFolderID.LastIndexOf("\") + 1)
            StrNewFolderName = StrNewFolderID.Substring(StrNewFolderID.LastIndexOf("\") + 1)
            HtOldFileFolder = GetFile(StrOldFolderName, "Y")
            HtNewFileFolder = GetFile(StrNewFolderName, "N")
            Dim FileEnumer As IDictionaryEnumerator = HtOldFileFolder.GetEnumerator()
            Dim newFileEnumer As IDictionaryEnumerator = HtNewFileFolder.GetEnumerator()
            While FileEnumer.MoveNext()
                ' CheckDuplicateFile returns the key of the first live file with the same name, or
                ' Nothing when there is none.
                strNewFileFolderID = CheckDuplicateFile((Convert.ToString(FileEnumer.Value)), HtNewFileFolder)
                If Not strNewFileFolderID Is Nothing Then
                    strOldFileFolderID = Convert.ToString(FileEnumer.Key).Trim
                    objDB.cmdExecuteNonQuery("update container set indexflg='N' ,checkoutflg='0', filedeleteflag='N',FOLDERID = '" & StrNewFolderName & "' where fileid='" & strOldFileFolderID & "'")
                    objDB.cmdExecuteScalar("delete from CONTAINER where FILEID = '" & strNewFileFolderID & "'")
                    ' The replaced file's stored name is its ID plus the extension of its own
                    ' name, in the target folder path. Example: target "D1\F9", ID "L7" and name
                    ' "a.pdf" give "D1\F9\L7.pdf".
                    Dim strOldExt As String = System.IO.Path.GetExtension(Convert.ToString(HtNewFileFolder(strNewFileFolderID)))
                    strOldFile = StrNewFolderID & "\" & strNewFileFolderID & strOldExt
                    mySocket.FileDelete(strDocsPath & "\" & strOldFile)
                    DeleteFileVersion(strNewFileFolderID, strOldExt)
                    AddEvent(strOldFileFolderID, AuditEvent.RESTORED)
                Else
                    strOldFileFolderName = Convert.ToString(FileEnumer.Key)
                    objDB.cmdExecuteNonQuery("update CONTAINER set indexflg='N' ,checkoutflg='0', filedeleteflag='N',FOLDERID = '" & StrNewFolderName & "' where fileid= '" & strOldFileFolderName & "'")
                End If
            End While


            RemoveRecyclebin(StrOldFolderName)
            objDB.cmdExecuteNonQuery("delete from FOLDERSTRUCTURE where FOLDERID = '" & StrOldFolderName & "'")


            htNewFolder = New Hashtable
            htOldFolder = New Hashtable
            newFolderEnum = htNewFolder.GetEnumerator()
            OldFolderEnum = htOldFolder.GetEnumerator()
            htNewFolder = GetFolder(StrOldFolderName, "Y")
            htOldFolder = GetFolder(StrNewFolderName, "N")
            While newFolderEnum.MoveNext()
                strDupFolderID = CheckDuplicateFolder(newFolderEnum.Value, htOldFolder)
            End While
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Maps FILEID to FILENAME for the files in a folder with the given FILEDELETEFLAG.
    ''' Hashtable.Add throws on a repeated key; the Catch logs it and the function then returns
    ''' Nothing.
    ''' </summary>
    Public Function GetFile(ByVal strFolderID As String, ByVal FileDeletedFlag As String) As Hashtable
        Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim htFolder As New Hashtable
        Try
            dr = objDB.cmdExecuteReader("Select FILEID,FILENAME from CONTAINER where FILEDELETEFLAG = '" & FileDeletedFlag & "' AND FOLDERID = '" & strFolderID & "'")
            While dr.Read()
                htFolder.Add(dr(0), dr(1))
            End While
            dr.Close()
            Return htFolder
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns the key of the first entry whose value equals the name under CompareMethod.Text,
    ''' which ignores case, or Nothing. Hashtable enumeration order is unspecified, so when several
    ''' names are equal any one of them may be returned.
    ''' </summary>
    Public Function CheckDuplicateFile(ByVal strOldFileName As String, ByVal htNewFileTable As Hashtable) As String
        'Checks duplicate file names for restore of a restored folder
        Try
            Dim newenum As IDictionaryEnumerator = htNewFileTable.GetEnumerator()
            While newenum.MoveNext()
                If StrComp(Convert.ToString(newenum.Value), strOldFileName, CompareMethod.Text) = 0 Then
                    Return Convert.ToString(newenum.Key)
                End If
            End While
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Maps FOLDERID to FOLDERNAME for child folders of a parent whose flag equals the given value.
    ''' 'Z' folders are included whatever flag is passed.
    ''' </summary>
    Public Function GetFolder(ByVal strParentFolderID As String, ByVal FolderDeletedflag As String) As Hashtable
        Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim htFolder As New Hashtable
        Try
            dr = objDB.cmdExecuteReader("Select FOLDERID,FOLDERNAME from FOLDERSTRUCTURE WHERE FOLDERHEADER = '" & strParentFolderID & "' and (FOLDERDELETEFLAG = '" & FolderDeletedflag & "' OR FOLDERDELETEFLAG='Z')")
            While dr.Read()
                htFolder.Add(dr(0), dr(1))
            End While
            dr.Close()
            Return htFolder
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The same lookup as CheckDuplicateFile, applied to folder names: returns the first
    ''' case-insensitive match's key, or Nothing.
    ''' </summary>
    Public Function CheckDuplicateFolder(ByVal strOldFoldername As String, ByVal htNewFolder As Hashtable) As String
        'Checks for duplicate folder name at same hierarchy level for restore in restored folder
        Dim newEnum As IDictionaryEnumerator = htNewFolder.GetEnumerator()
        Try
            While newEnum.MoveNext()
                If (StrComp(strOldFoldername, Convert.ToString(newEnum.Value), CompareMethod.Text) = 0) Then
                    Return Convert.ToString(newEnum.Key)
                End If
            End While
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Permanently removes items chosen by SELFDELETEFLAG. For a folder, it reads the folder's rows
    ''' from GET_FOLDERS_FILES and, for each subfolder row, that subfolder's rows too, purging files
    ''' with SELFDELETEFLAG 'N'. If the folder itself was deleted on its own, a 'Z' flag is reset to
    ''' 'N', while a 'Y' folder is removed with its audit rows and recycle-bin row. A file is purged
    ''' only when its SELFDELETEFLAG is 'Y'. The stored object is then deleted under strDocsPath.
    ''' </summary>
    Public Function PermenantDeleteNew(ByVal strFileFolderID As String) As Boolean
        Dim arrParamFolder As New ArrayList
        Dim arrValueFolder As New ArrayList
        Dim RetVal As Boolean = False
        Dim strSQL As String
        Dim strFileName As String
        Dim strExtension As String
        Dim arrPath() As String
        Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim dr1 As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim strSubFolderPath As String
        Dim strSelf As String
        Dim strDrflag As String
        Try
            Dim strPath As String = GetPath(strFileFolderID.ToString, "Y")
            arrPath = strPath.Split((">"))
            strExtension = ""
            If strFileFolderID.Substring(0, 2) = "FD" Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                arrParam.Add("FID") : arrValue.Add(strFileFolderID)
                arrParam.Add("STATE") : arrValue.Add("Y")
                arrParam.Add("FOLDERFLAG") : arrValue.Add("N")
                dr = objDB.storeProcedureReader("GET_FOLDERS_FILES", arrParam, arrValue)
                arrParam = Nothing : arrValue = Nothing
                While dr.Read
                    If dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1, 2) = "FD" Then
                        strSubFolderPath = dr(0).ToString
                        arrParamFolder.Clear() : arrValueFolder.Clear()
                        arrParamFolder.Add("FID")
                        arrValueFolder.Add(strSubFolderPath)
                        arrParamFolder.Add("STATE")
                        arrValueFolder.Add("Y")
                        arrParamFolder.Add("FOLDERFLAG")
                        arrValueFolder.Add("N")
                        dr1 = objDB.storeProcedureReader("GET_FOLDERS_FILES", arrParamFolder, arrValueFolder)
                        While dr1.Read
                            If dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1, 2) = "FD" Then
                                ' Among a subfolder's folder rows, only a self-deleted one flagged
                                ' 'Z' is changed, back to 'N'.
                                strSelf = objDB.cmdExecuteScalar("Select Selfdeleteflag from folderstructure where folderid = '" & dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1) & "'")
                                If strSelf IsNot Nothing Then
                                    If strSelf = "Y" Then
                                        strDrflag = objDB.cmdExecuteScalar("Select FOLDERDELETEFLAG from FOLDERSTRUCTURE WHERE FOLDERID = '" & dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1) & "'")
                                        If strDrflag IsNot Nothing Then
                                            If strDrflag = "Z" Then
                                                objDB.cmdExecuteNonQuery("Update FolderStructure set FOLDERDELETEFLAG = 'N' where FOLDERID = '" & dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1) & "'")
                                            End If
                                        Else
                                            If strSelf = "N" Then
                                                strSQL = "delete from audittrail where Folderid='" & dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1) & "'"
                                                objDB.cmdExecuteNonQuery(strSQL)
                                                strSQL = "Delete from folderstructure where folderid='" & dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1) & "'"
                                                objDB.cmdExecuteNonQuery(strSQL)
                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1, 2) = "FL" Then
                                Dim SelfDelete As String
                                SelfDelete = objDB.cmdExecuteScalar("Select selfdeleteflag from container where fileid='" & dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1) & "'")
                                ' Files with SELFDELETEFLAG 'N' are purged: the event, audit
                                ' entries, container row and stored versions. The extension is
                                ' taken from the last dot of the name that GetFileName returns, if
                                ' the name has one.
                                If SelfDelete IsNot Nothing AndAlso SelfDelete = "N" Then
                                    strFileName = GetFileName(dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1))
                                    If (Not strFileName Is Nothing) Then
                                        If InStr(strFileName, ".", CompareMethod.Text) > 0 Then strExtension = strFileName.Substring(strFileName.LastIndexOf("."))
                                    End If
                                    AddEvent(dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1), AuditEvent.PERMANENTLY_DELETED)
                                    PermanentAuditEventDel(dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1), dr1(1).ToString)
                                    strSQL = "Delete from container where fileid='" & dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1) & "'"
                                    objDB.cmdExecuteNonQuery(strSQL)
                                    DeleteFileVersion(dr1(0).ToString.Substring(dr1(0).ToString.LastIndexOf("\") + 1), strExtension)
                                End If
                            End If
                        End While
                    ElseIf dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1, 2) = "FL" Then
                        Dim SelfDelete As String
                        SelfDelete = objDB.cmdExecuteScalar("Select selfdeleteflag from container where fileid='" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'")
                        If SelfDelete IsNot Nothing AndAlso SelfDelete = "N" Then
                            strFileName = GetFileName(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1))
                            If (Not strFileName Is Nothing) Then
                                If InStr(strFileName, ".", CompareMethod.Text) > 0 Then strExtension = strFileName.Substring(strFileName.LastIndexOf("."))
                            End If
                            AddEvent(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1), AuditEvent.PERMANENTLY_DELETED)
                            PermanentAuditEventDel(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1), dr(1).ToString)
                            strSQL = "Delete from container where fileid='" & dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1) & "'"
                            objDB.cmdExecuteNonQuery(strSQL)
                            DeleteFileVersion(dr(0).ToString.Substring(dr(0).ToString.LastIndexOf("\") + 1), strExtension)
                        End If
                    End If
                End While
                dr.Close()
                Dim SelfDeleteVal As String = objDB.cmdExecuteScalar("Select selfdeleteflag from folderstructure where folderid = '" & strFileFolderID & "'")
                If SelfDeleteVal IsNot Nothing Then
                    If SelfDeleteVal = "Y" Then
                        Dim DrFlag As String = objDB.cmdExecuteScalar("Select FOLDERDELETEFLAG from FOLDERSTRUCTURE WHERE FOLDERID = '" & strFileFolderID & "'")
                        If DrFlag IsNot Nothing Then
                            If DrFlag = "Z" Then
                                objDB.cmdExecuteNonQuery("Update FolderStructure set FOLDERDELETEFLAG = 'N' where FOLDERID = '" & strFileFolderID & "'")
                            ElseIf DrFlag = "Y" Then
                                strSQL = "delete from audittrail where Folderid='" & strFileFolderID & "'"
                                objDB.cmdExecuteNonQuery(strSQL)
                                strSQL = "Delete from folderstructure where folderid='" & strFileFolderID & "'"
                                objDB.cmdExecuteNonQuery(strSQL)
                                RemoveRecyclebin(strFileFolderID)
                                RetVal = True
                            End If
                        End If
                    End If
                End If
            ElseIf strFileFolderID.Substring(0, 2) = "FL" Then
                Dim SelfDeleteVal As String = objDB.cmdExecuteScalar("Select selfdeleteflag from container where fileid='" & strFileFolderID & "'")
                ' A file not deleted on its own returns False at once, before any row or stored
                ' file is touched.
                If SelfDeleteVal IsNot Nothing AndAlso SelfDeleteVal = "Y" Then
                    strFileName = GetFileName(strFileFolderID)
                    If (Not strFileName Is Nothing) Then
                        If InStr(strFileName, ".", CompareMethod.Text) > 0 Then strExtension = strFileName.Substring(strFileName.LastIndexOf("."))
                    End If
                    AddEvent(strFileFolderID, AuditEvent.PERMANENTLY_DELETED)
                    PermanentAuditEventDel(strFileFolderID, arrPath(1))
                    strSQL = "Delete from container where fileid='" & strFileFolderID & "'"
                    objDB.cmdExecuteNonQuery(strSQL)
                    RemoveRecyclebin(strFileFolderID)
                    DeleteFileVersion(strFileFolderID, strExtension)
                    ' The stored file is named by its ID path plus the extension, so the extension
                    ' is appended before the physical delete below.
                    arrPath(0) = arrPath(0).ToString & strExtension
                    RemoveRecyclebin(strFileFolderID)
                    RetVal = True
                Else
                    Return RetVal
                End If
            End If
            ' Every path that reaches this line without an exception returns True; the early file
            ' return above gives False.
            mySocket.FileDelete(strDocsPath & "\" & arrPath(0))
            RetVal = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Looks for another folder, live and not self-deleted, that shares the given folder's header
    ''' and name. Returns its ID, or Nothing when cmdExecuteScalar reports "-1" or an error occurs.
    ''' Restore uses it to send the old folder's self-deleted files into that folder.
    ''' </summary>
    Public Function CheckForDuplicateNewCreatedFolder(ByVal strOldFolderId As String) As String
        Dim strSqlNewFolder As String
        Try
            strSqlNewFolder = "Select folderid from folderstructure where selfdeleteflag='N' and folderdeleteflag='N' And folderheader =(select folderheader from folderstructure where folderid = '" & strOldFolderId & "') and foldername = (Select foldername from folderstructure where folderid = '" & strOldFolderId & "') and FolderId <> '" & strOldFolderId & "'"
            strSqlNewFolder = objDB.cmdExecuteScalar(strSqlNewFolder)
            If strSqlNewFolder <> "-1" Then
                Return strSqlNewFolder
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Moves the self-deleted files of strFolderIdOld into strFolderIdNew, both in CONTAINER and on
    ''' storage through mySocket.FileMove. strPath is an ID path ending in an item. Dropping that
    ''' item gives the source folder, and the folder above it plus the new ID gives the destination.
    ''' Example: "D1\F1\F2\L9" with new ID "F5" moves files from "D1\F1\F2" to "D1\F1\F5".
    ''' </summary>
    Public Function MoveFileToNewLocation(ByVal strPath As String, ByVal strFolderIdOld As String, ByVal strFolderIdNew As String)
        Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim arrFilesOfFolder As Object
        Dim tempPath As String
        Try
            strPath = strPath.Substring(0, strPath.LastIndexOf("\"))
            tempPath = strPath.Substring(0, strPath.LastIndexOf("\"))
            tempPath = tempPath & "\" & strFolderIdNew
            arrFilesOfFolder = "Select Fileid,filename from container where folderid = '" & strFolderIdOld & "' and selfdeleteflag= 'Y'"
            dr = objDB.cmdExecuteReader(arrFilesOfFolder)
            While dr.Read
                objDB.cmdExecuteNonQuery("update container set indexflg='N' ,checkoutflg='0',CHECKOUTBY= NULL,folderid = '" & strFolderIdNew & "' where folderid= '" & strFolderIdOld & "' and fileid='" & dr(0) & "'")
                ' Each stored file is named by its ID plus the extension of its file name, and the
                ' move keeps that naming.
                mySocket.FileMove(strPath & "\" & dr(0).ToString & IO.Path.GetExtension(dr(1).ToString), tempPath & "\" & dr(0).ToString & IO.Path.GetExtension(dr(1)))
            End While
            dr.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the item is flagged 'Y' and also self-deleted. Any other prefix, a
    ''' missing row or an error gives False.
    ''' </summary>
    Private Function CheckForFileFolderDeletionStatus(ByVal strFileFolder As String) As Boolean
        Dim flagDeleted As Short
        Try
            If strFileFolder.Substring(0, 2) = "FL" Then
                flagDeleted = objDB.cmdExecuteScalar("select count(fileid) from container where fileid='" & strFileFolder & "' and selfdeleteflag='Y' and filedeleteflag='Y'")
                If flagDeleted > 0 Then
                    Return True
                Else
                    Return False
                End If
            ElseIf strFileFolder.Substring(0, 2) = "FD" Then
                flagDeleted = objDB.cmdExecuteScalar("Select count(folderid) from folderstructure where folderid = '" & strFileFolder & "' and folderdeleteflag='Y' and selfdeleteflag='Y'")
                If flagDeleted > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function


    ''' <summary>
    ''' Soft-deletes one item using the variant that recurses through FindFolderNew, after resetting
    ''' arrFolderIdColl. A folder gets its recycle-bin row, is flagged 'Y' with SELFDELETEFLAG 'Y'
    ''' and is removed from the grid. Its contents are then flagged through FindFolderNew.
    ''' </summary>
    Private Sub GetFileFoldersForDelete(ByVal strFLFD As String)
        arrFolderIdColl = Nothing
        Try
            If strFLFD.Substring(0, 2) = "FL" Then
                FindFile(strFLFD)
            ElseIf strFLFD.Substring(0, 2) = "FD" Then
                InsertRecyclebin(strFLFD)
                objDB.cmdExecuteNonQuery("update folderstructure set folderdeleteflag='Y',indexflg='N',deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='Y',DELETEBY='" & strUserId & "' where folderid='" & strFLFD & "'")
                UpdateModifyDate(strFLFD)
                deleteRow(strFLFD)
                ' Runs after the folder's own update, so the IsFileFolderDeleted check at the
                ' start of FindFolderNew sees the new flag.
                FindFolderNew(strFLFD)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes a folder's row from the active grid view by ID, removing only the first matching
    ''' row. It does nothing while any grid rows are selected, and it searches only when the tree's
    ''' focused node has a Tag.
    ''' </summary>
    Public Sub deleteRow(ByVal strFolderID As String)
        Dim i As Long
        Dim arrSelectedList() As Integer
        arrSelectedList = objMain.gvActiveView.GetSelectedRows()
        Try
            If arrSelectedList.Length > 0 Then
                Exit Sub
            ElseIf Not objMain.trvExplorer.FocusedNode.Tag Is Nothing Then
                For i = 0 To objMain.gvActiveView.RowCount - 1
                    If Convert.ToString(objMain.gvActiveView.GetRowCellValue(i, objMain.gvActiveView.Columns("ID"))) = strFolderID Then
                        objMain.gvActiveView.DeleteRow(i)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends folder IDs to arrFolderIdColl by following FOLDERHEADER upward. It stops at a header
    ''' starting with "DR", at no row ("-1") or at Nothing. A file starts from strParentFolderID and
    ''' a folder from its own ID. Example: F3 under F2 under F1 under DR1 appends F3, F2, F1 to
    ''' whatever the list already holds. blnUpdate is set when the list is not empty.
    ''' </summary>
    Private Function GetPathFileFolders(ByVal strFileFolderID As String, Optional ByVal strParentFolderID As String = "") As String
        Dim strFolderDetail As String = ""
        Dim intBoolean As Short
        Dim intCtrl As Short
        Dim strgetFolderPath As String = ""
        Try
            intBoolean = 1
            intCtrl = 0
            If strFileFolderID.Substring(0, 2) = "FL" Then
                If arrFolderIdColl Is Nothing Then arrFolderIdColl = New ArrayList
                arrFolderIdColl.Add(strParentFolderID)
                While intBoolean = 1
                    strFolderDetail = objDB.cmdExecuteScalar("Select FolderHeader from FolderStructure where folderid = '" & strParentFolderID & "'")
                    If Not strFolderDetail Is Nothing AndAlso strFolderDetail <> "-1" Then
                        If strFolderDetail.Substring(0, 2) = "DR" Then
                            intBoolean = 0
                            Exit While
                        End If
                        arrFolderIdColl.Add(strFolderDetail)
                        strParentFolderID = strFolderDetail
                    Else
                        intBoolean = 0
                    End If
                End While
            ElseIf strFileFolderID.Substring(0, 2) = "FD" Then
                intBoolean = 1
                strFolderDetail = ""
                If arrFolderIdColl Is Nothing Then arrFolderIdColl = New ArrayList
                arrFolderIdColl.Add(strFileFolderID)
                strParentFolderID = ""
                strParentFolderID = strFileFolderID
                While intBoolean = 1
                    strFolderDetail = objDB.cmdExecuteScalar("Select folderheader from folderstructure where folderid='" & strParentFolderID & "'")
                    If Not strFolderDetail Is Nothing AndAlso strFolderDetail <> "-1" Then
                        If strFolderDetail.Substring(0, 2) = "DR" Then
                            intBoolean = 0
                            Exit While
                        End If
                        arrFolderIdColl.Add(strFolderDetail)
                        strParentFolderID = strFolderDetail
                    Else
                        intBoolean = 0
                    End If
                End While
            End If

            If arrFolderIdColl.Count > 0 Then blnUpdate = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' For a folder that IsFileFolderDeleted accepts, flags the rows GET_FOLDERS_FILES returns with
    ''' STATE "Y". Files go through FindFile. Subfolders are set to 'Y' with SELFDELETEFLAG 'N',
    ''' given a recycle-bin row and recursed into through FindFolderNew using the bare ID. Errors
    ''' are rethrown.
    ''' </summary>
    Public Sub FindFoldersToDelete(ByVal FolderID As String)
        Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim tmp() As Byte = New Byte(512) {}
        Try
            If IsFileFolderDeleted(FolderID) Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                arrParam.Add("FID") : arrValue.Add(FolderID)
                arrParam.Add("STATE") : arrValue.Add("Y")
                arrParam.Add("FOLDERFLAG") : arrValue.Add("N")
                dr = objDB.storeProcedureReader("GET_FOLDERS_FILES", arrParam, arrValue)
                arrValue = Nothing : arrParam = Nothing
                While dr.Read
                    Dim strName As String = dr(0).ToString
                    ' Only the last path segment is tested for the prefix; dr(0) still holds the
                    ' full path.
                    strName = strName.Substring(strName.LastIndexOf("\") + 1)
                    If strName.Substring(0, 2) = "FL" Then
                        FindFile(dr(0))
                    ElseIf strName.Substring(0, 2) = "FD" Then
                        objDB.cmdExecuteNonQuery("update folderstructure set folderdeleteflag='Y',indexflg='N',CHECKOUTFLG=0,CHECKOUTBY=NULL,deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='N',DELETEBY='" & strUserId & "' where folderid='" & dr(0) & "'")
                        UpdateModifyDate(dr(0))
                        InsertRecyclebin(dr(0))
                        FindFolderNew(strName)
                    End If
                End While
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets each folder in arrFolderIdColl to 'Z' when its FOLDERDELETEFLAG/SELFDELETEFLAG pair is
    ''' Y/Y, Y/N or N/N, and leaves other pairs alone. If the list is Nothing, the resulting
    ''' exception is logged.
    ''' </summary>
    Private Sub updateFolderStructure()
        Dim strIsFolder As String
        Dim strIsChildFolder As String
        Dim intCtrl As Long
        Try
            For intCtrl = 0 To arrFolderIdColl.Count - 1
                strIsFolder = objDB.cmdExecuteScalar("select folderdeleteflag from folderstructure where folderid = '" & arrFolderIdColl(intCtrl).ToString & "'")
                strIsChildFolder = objDB.cmdExecuteScalar("select selfdeleteflag from folderstructure where folderid = '" & arrFolderIdColl(intCtrl).ToString & "'")
                If strIsFolder = "Y" And strIsChildFolder = "Y" Then
                    objDB.cmdExecuteNonQuery("update folderstructure set indexflg='N' , folderdeleteflag='Z',CHECKOUTFLG='0',CHECKOUTBY=NULL where folderid='" & arrFolderIdColl(intCtrl).ToString & "'")
                ElseIf strIsFolder = "Y" And strIsChildFolder = "N" Then
                    objDB.cmdExecuteNonQuery("update folderstructure set indexflg='N' , folderdeleteflag='Z',CHECKOUTFLG='0',CHECKOUTBY=NULL where folderid='" & arrFolderIdColl(intCtrl).ToString & "'")
                ElseIf strIsFolder = "N" And strIsChildFolder = "N" Then
                    objDB.cmdExecuteNonQuery("update folderstructure set indexflg='N' , folderdeleteflag='Z',CHECKOUTFLG='0',CHECKOUTBY=NULL where folderid='" & arrFolderIdColl(intCtrl).ToString & "'")
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recursive soft delete of a folder's children listed by FILLFOLDERFILES with INTID 4. Files
    ''' go through FindFile, which adds their recycle-bin rows. Subfolders are flagged 'Y' with
    ''' SELFDELETEFLAG 'N' and get a new modify date but no recycle-bin row. The recursion follows
    ''' that update, so the child's IsFileFolderDeleted check sees the new flag.
    ''' </summary>
    Private Sub FindFolderNew(ByVal FolderID As String)
        Try
            If IsFileFolderDeleted(FolderID) Then
                arrParam = New ArrayList
                arrParam.Add("INTID")
                arrParam.Add("FFID")
                arrParam.Add("UID")
                arrValue = New ArrayList
                arrValue.Add(4)
                arrValue.Add(FolderID)
                arrValue.Add(strUserId)
                Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader = objDB.storeProcedureReader("FILLFOLDERFILES", arrParam, arrValue)
                arrValue = Nothing
                arrParam = Nothing
                While dr.Read
                    If dr(0).ToString.Substring(0, 2) = "FL" Then
                        FindFile(CStr(dr(0)))
                    ElseIf dr(0).ToString.Substring(0, 2) = "FD" Then
                        objDB.cmdExecuteNonQuery("update folderstructure set folderdeleteflag='Y',indexflg='N',CHECKOUTFLG=0,CHECKOUTBY=NULL,deleteddate='" & Format(Now, "MM-dd-yyyy HH:mm") & "',SELFDELETEFLAG='N',DELETEBY='" & strUserId & "' where folderid='" & dr(0) & "'")
                        UpdateModifyDate(dr(0))
                        FindFolderNew(dr(0))
                    End If
                End While
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a non-null ID starting with "FD" has a FOLDERSTRUCTURE row. Nothing, other
    ''' prefixes and errors give False.
    ''' </summary>
    Private Function CheckFolderExistence(ByVal strFolderID As String) As Boolean
        Try
            If Not strFolderID Is Nothing AndAlso strFolderID.Substring(0, 2) = "FD" Then
                If objDB.cmdExecuteScalar("Select count(*) from folderstructure where folderid = '" & strFolderID & "'") > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Deletes the local checked-out copy of a file. The path is the value getXml returns for
    ''' "checkoutpath" joined with the name path from GetPath, for example "C:\co\" plus
    ''' "Docs\a.txt". Nothing happens when no such file exists.
    ''' </summary>
    Private Function CheckOutFileToDeleteFromPhysicalLocation(ByVal strfilefolder As String)
        Dim filename As String
        Dim arrActualFilePath() As String
        Dim strFilePath As String
        Try
            filename = objDB.cmdExecuteScalar("select filename from container where fileid = '" & filename & "'")
            arrActualFilePath = GetPath(strfilefolder.ToString, "N").Split((">"))
            strFilePath = getXml("checkoutpath") & arrActualFilePath(1).ToString
            If IO.File.Exists(strFilePath) Then
                IO.File.Delete(strFilePath)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Finds the largest file name that contains strfilename and parses a number from it: the text
    ''' from 8 characters past its last underscore up to its last dot, plus one, returned as a
    ''' string. An empty number gives the text "Nothing"; no match or an error gives Nothing.
    ''' </summary>
    Private Function CheckFor_ResoreFileVersion(ByVal strfilename As String) As String
        Dim strresult As String
        Dim strMaxversion As String
        Try
            strresult = objDB.cmdExecuteScalar("Select max(filename) from container where filename like '%" & Replace(strfilename, "'", "''") & "%'")
            If strresult.Length > 0 And strresult <> "-1" Then
                strMaxversion = strresult.Substring(strresult.LastIndexOf("_") + 8)
                strMaxversion = strMaxversion.Substring(0, strMaxversion.LastIndexOf("."))
                If strMaxversion.Length > 0 Then
                    Return Convert.ToInt16(strMaxversion) + 1
                Else
                    Return "Nothing"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
#End Region

End Class
End Namespace
