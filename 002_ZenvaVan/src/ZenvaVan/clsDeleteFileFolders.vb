' Moves files and folders to a recycle bin by flagging their database rows, deletes them
' permanently through stored procedures and socket requests for their physical copies, and
' restores rows selected in the recycle-bin grid. Each method that changes data begins a
' transaction only when objDB.blnTran shows none is active, and commits or rolls back only a
' transaction it began itself. This lets calls nest: DeleteDrawer calls PermanentDelete, which
' calls DeleteFileVersion inside PermanentDelete's transaction. Deleted IDs are marked by setting
' htSelectedRow(id) to "T", and CloseTab removes open tabs for them. Errors are logged, and shown
' only when show_error is set; they are never rethrown.
#Region " Imports "
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base

#End Region

Namespace ZenvaVan
    Public Class clsDeleteFileFolders
#Region "Deleting Drawer from Audit Trail Module "

        ''' <summary>
        ''' Deletes a drawer from the audit trail. If the drawer has any flagged child folder in
        ''' folderstructure or any flagged file in container, it flags the drawer and hands it to
        ''' PermanentDelete. Otherwise it removes the drawer's trail and its folderstructure row in
        ''' one transaction. Either way, tabs for DrID are closed and the recycle-bin icon is
        ''' refreshed.
        ''' </summary>
        Public Sub DeleteDrawer(ByVal DrID As String)

            Dim blnTransaction As Boolean
            Dim strBasePath(), strupdate As String
            Dim intcount As Int16
            Try
                WaitCursor()
                ' Single quotes in the ID are doubled before it goes into the SQL literal. Every
                ' concatenated query in this class escapes its values the same way.
                intcount = objDB.cmdExecuteScalar("select count(*) from folderstructure where folderheader='" & Replace(DrID, "'", "''") & "' and folderdeleteflag='Y'", False)
                If intcount = 0 Then
                    ' Runs only when no flagged child folders were found. A count above zero from
                    ' either query selects the permanent-delete branch.
                    intcount = objDB.cmdExecuteScalar("select count(*) from container where folderid='" & Replace(DrID, "'", "''") & "' and filedeleteflag='Y'", False)
                End If
                If intcount > 0 Then
                    ' When no outer transaction is active, this update is not part of the
                    ' transaction PermanentDelete begins, so the flag stays even if
                    ' PermanentDelete rolls back.
                    strupdate = "UPDATE folderstructure  SET FOLDERDELETEFLAG='Y' where folderid='" & Replace(DrID, "'", "''") & "'"
                    objDB.cmdExecuteNonQuery(strupdate, Nothing, Nothing, Nothing, Nothing)
                    If PermanentDelete(DrID) Then
                        ' Marked only when PermanentDelete returns True, which requires the socket
                        ' delete request to have been sent.
                        htSelectedRow(DrID) = "T"
                    End If
                Else

                    ' blnTransaction records that this method owns the transaction, so the commit
                    ' and the rollback in Catch only touch a transaction begun here.
                    If Not objDB.blnTran Then
                        objDB.BeginTran()
                        blnTransaction = True
                    End If
                    AddEvent(DrID, AuditEvent.PermanentDeleted, 3)
                    ' GetPath with "X" returns parts separated by ">", and part 1 is passed as
                    ' FILEPATH. A result with no ">" makes the index throw, and the Catch then
                    ' rolls back.
                    strBasePath = GetPath(DrID.ToString, "X").Split(">")
                    arrParam = New ArrayList : arrValue = New ArrayList
                    arrParam.Add("FILEID") : arrValue.Add(DrID)
                    arrParam.Add("FILEPATH") : arrValue.Add(strBasePath(1))
                    objDB.storeProcedureNonQuery("PERMANENT_DELTRAIL", arrParam, arrValue)
                    ' Audit events are removed after PERMANENT_DELTRAIL runs and before the
                    ' folderstructure row. All three steps share one transaction.
                    strupdate = "DELETE FROM AUDITEVENT WHERE FILEID='" & Replace(DrID, "'", "''") & "'"
                    objDB.cmdExecuteNonQuery(strupdate, Nothing, Nothing, Nothing, Nothing)
                    strupdate = "Delete from folderstructure where folderid='" & Replace(DrID, "'", "''") & "'"
                    objDB.cmdExecuteNonQuery(strupdate, Nothing, Nothing, Nothing, Nothing)
                    If blnTransaction Then
                        objDB.CommitTran()
                    End If
                    htSelectedRow(DrID) = "T"
                    ' blnDeleteFailed is reset only in this branch.
                    blnDeleteFailed = False
                End If
                CloseTab(DrID)
                objMain.SetRecyclebinIcon()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If blnTransaction And objDB.blnTran Then objDB.RollbackTran()
                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                DefaultCursorSB()
            End Try
        End Sub

        ''' <summary>
        ''' Deletes every stored version of a file. Each FileVersion row whose fileid begins with
        ''' the 10-character FileID yields a physical path, and a delete request for it goes over
        ''' the socket; afterwards all matching rows are deleted. For example, filepath "A\B\x.doc",
        ''' fileid "V1" and extension "doc" give "A\B\V1.doc".
        ''' </summary>
        Private Sub DeleteFileVersion(ByVal FileID As String, ByVal StrFileExtension As String)

            Dim dt As New DataTable
            Dim intI As Integer
            Dim strAllVrfullPath As String
            Try
                ' Normalises the extension to start with a dot: "pdf" becomes ".pdf", while ".pdf"
                ' is left unchanged.
                If Not StrFileExtension.Contains(".") Then
                    StrFileExtension = "." & StrFileExtension
                End If
                dt = objDB.cmdDataTable("select fileid, filepath from FileVersion where substring(fileid, 1,10)='" & Replace(FileID, "'", "''") & "'")
                For intI = 0 To dt.Rows.Count - 1
                    ' Keeps the stored path up to its last backslash. If the path has no
                    ' backslash, its first ten characters are used instead; a path shorter than
                    ' ten characters then throws, which ends the loop and skips the row delete
                    ' below.
                    strAllVrfullPath = dt.Rows(intI).Item("filepath").ToString.Substring(0, IIf(InStr(dt.Rows(intI).Item("filepath").ToString, "\") > 0, dt.Rows(intI).Item("filepath").ToString.LastIndexOf("\"), 10)) & "\" & dt.Rows(intI).Item("fileid") & StrFileExtension
                    ' When either socket check fails, the physical file is skipped silently but
                    ' the rows are still deleted afterwards.
                    If mySocket.clientsocket.Connected Then
                        If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                            mySocket.SendMessage(mySocket.clientsocket, "DEL5" + strAllVrfullPath + ">")
                            mySocket.RecevieMessage()
                        End If
                    End If
                Next
                ' Runs after the loop whatever happened on the socket, and is part of any
                ' transaction the caller has open.
                objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid,1,10)='" & Replace(FileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                dt.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Permanently deletes a file or folder. PERMANENT_DELETEFILEFOLDER returns two
        ''' comma-separated output lists of version IDs and extensions, paired by position, which
        ''' are passed to DeleteFileVersion. After the commit, a socket request deletes the physical
        ''' item. Returns True only when that request was sent.
        ''' </summary>
        Public Function PermanentDelete(ByVal strFileFolderID As String) As Boolean

            Dim arrValues, arrDirection, arrDbTypes, arrSize As ArrayList
            Dim blnTransaction, blnResults As Boolean
            Dim strFullPath() As String
            Dim arrAllVrFullPath(), arrStrFileExtension() As String
            Dim intloop As Integer
            Try
                ' The path is read before the stored procedure runs. Part 0 is the physical path
                ' sent over the socket, and part 1 supplies the file name.
                strFullPath = GetPath(strFileFolderID.ToString, "X").Split(">")
                arrParam = New ArrayList : arrValue = New ArrayList
                arrDirection = New ArrayList : arrValues = New ArrayList
                arrDbTypes = New ArrayList : arrSize = New ArrayList
                ' Five parallel lists describe each parameter by index: name, value, direction (1
                ' is Input and 2 is Output in ParameterDirection), SQL type and size. All five
                ' must stay in the same order.
                arrParam.Add("FILEFOLDERID") : arrValue.Add(strFileFolderID) : arrDirection.Add(1) : arrDbTypes.Add(SqlDbType.Char) : arrSize.Add(10)
                arrParam.Add("UID") : arrValue.Add(strUserId) : arrDirection.Add(1) : arrDbTypes.Add(SqlDbType.Char) : arrSize.Add(6)
                arrParam.Add("STATE") : arrValue.Add("Y") : arrDirection.Add(1) : arrDbTypes.Add(SqlDbType.Char) : arrSize.Add(1)
                arrParam.Add("VERID") : arrValue.Add(DBNull.Value) : arrDirection.Add(2) : arrDbTypes.Add(SqlDbType.NVarChar) : arrSize.Add(4000)
                arrParam.Add("FEXTN") : arrValue.Add(DBNull.Value) : arrDirection.Add(2) : arrDbTypes.Add(SqlDbType.NVarChar) : arrSize.Add(4000)
                ' In a single-line VB If, every statement after Then is conditional, so
                ' blnTransaction is set only when BeginTran runs here.
                If Not objDB.blnTran Then objDB.BeginTran() : blnTransaction = True
                objDB.storeProcedureNonQuery("PERMANENT_DELETEFILEFOLDER", arrParam, arrValue, arrDirection, arrValues, arrDbTypes, arrSize)
                ' Output values arrive in arrValues in the order the output parameters were
                ' declared, VERID then FEXTN. For example, "A,B" with "doc,pdf" deletes the
                ' versions of A with ".doc" and those of B with ".pdf". Empty IDs are skipped.
                arrAllVrFullPath = arrValues.Item(0).ToString.Split(",")
                arrStrFileExtension = arrValues.Item(1).ToString.Split(",")
                For intloop = 0 To arrAllVrFullPath.Length - 1
                    If Not arrAllVrFullPath(intloop) = "" Then
                        DeleteFileVersion(arrAllVrFullPath(intloop), arrStrFileExtension(intloop)) 'delete all versions of ID
                    End If
                Next
                If blnTransaction Then objDB.CommitTran()
                ' A part 0 of "False" means no physical deletion is requested.
                If strFullPath(0) <> "False" Then ''Delete Dynamically
                    ' For "FL" IDs, the extension from part 1's file name is appended to part 0.
                    ' For example, "X\ID" with "Y\report.pdf" becomes "X\ID.pdf".
                    If strFileFolderID.StartsWith("FL") AndAlso Not Path.GetFileName(strFullPath(1)) Is Nothing Then
                        strFullPath(0) = strFullPath(0).ToString & Path.GetExtension(Path.GetFileName(strFullPath(1)))
                    End If
                    If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                        mySocket.SendMessage(mySocket.clientsocket, "DEL5" + strFullPath(0) + ">")
                        ' The result becomes True as soon as the request is sent, before the reply
                        ' is read.
                        blnResults = True
                        mySocket.RecevieMessage()
                    Else
                        ' The database changes are already committed at this point, so the warning
                        ' is the only sign that the physical item remains. The result stays False.
                        XtraMessageBox.Show(Message("A66"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
                If Not objProg Is Nothing Then
                    objProg.lblMsg.Text = "Deleting files...  "
                    objProg.Update()
                    objProg.lblMsg.Update()
                    ' DoEvents lets pending UI events run before blnCancelProg is checked below.
                    Application.DoEvents()
                End If
                ' The flag is reset so the next call starts uncancelled. This path returns the
                ' same result as the normal one.
                If blnCancelProg Then
                    blnCancelProg = False
                    Return blnResults
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If blnTransaction And objDB.blnTran Then objDB.RollbackTran()
                If show_error Then MessageBox.Show(ex.ToString)
                blnResults = False
            Finally
                ' MemoryRefresh runs only when this method owned the transaction, while
                ' OptimizeMemory runs on every exit.
                If blnTransaction Then
                    objDB.MemoryRefresh()
                End If
                OptimizeMemory()
            End Try
            Return blnResults
        End Function
#End Region

#Region "Move File /Folder to RecycleBin"

        ''' <summary>
        ''' Moves an item to the recycle bin. A 15-character "FL" ID is a version entry: its row and
        ''' physical file are removed at once, and the method returns. Other "FL" IDs get an audit
        ''' event, and their container row and the rows linking to them are flagged. Folders,
        ''' segments and drawers go through DelFileFolders, and the tree is then refreshed.
        ''' </summary>
        Public Sub Delete(ByVal FileFolderID As String)

            Dim blnTransaction As Boolean
            Dim byImage(512) As Byte
            Try
                If FileFolderID.Substring(0, 2) = "FL" Then  'if file
                    If FileFolderID.Length = 15 Then
                        objDB.cmdExecuteNonQuery("delete from fileversion where fileid='" & Replace(FileFolderID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                            Dim strfileversionfullpath, strextension As String
                            ' Builds the version file's path. For example, if GetPath returns
                            ' "D\0123456789>E\a.txt", the extension is ".txt", part 0 is
                            ' "D\0123456789", the ten characters after the last backslash are
                            ' removed, and the ID plus ".txt" is appended.
                            strfileversionfullpath = GetPath(FileFolderID, "N")
                            strextension = strfileversionfullpath.Substring(strfileversionfullpath.LastIndexOf("."))
                            strfileversionfullpath = strfileversionfullpath.Split(">")(0)
                            strfileversionfullpath = strfileversionfullpath.Remove(strfileversionfullpath.LastIndexOf("\") + 1, 10)
                            strfileversionfullpath = strfileversionfullpath & FileFolderID & strextension
                            mySocket.SendMessage(mySocket.clientsocket, "DEL5" + strfileversionfullpath + ">")
                            mySocket.RecevieMessage()
                        End If
                        ' Marked even when the socket was not connected and no physical delete was
                        ' requested.
                        htSelectedRow(FileFolderID) = "T"
                        Exit Sub
                    End If
                    If Not objDB.blnTran Then objDB.BeginTran() : blnTransaction = True
                    AddEvent(FileFolderID, AuditEvent.Delete, 2)
                    ' The file's own row gets SELFDELETEFLAG 'Y', while rows whose linkto points
                    ' at it are flagged with 'N'. Both updates commit together.
                    objDB.cmdExecuteNonQuery("update container set filedeleteflag='Y',deleteddate= getdate(),SELFDELETEFLAG='Y',DELETEBY='" & Replace(strUserId, "'", "''") & "' where fileid='" & Replace(FileFolderID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    objDB.cmdExecuteNonQuery("update container set filedeleteflag='Y',deleteddate= getdate(),SELFDELETEFLAG='N',DELETEBY='" & Replace(strUserId, "'", "''") & "' where  linkto= '" & Replace(FileFolderID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    If blnTransaction Then
                        objDB.CommitTran()
                        ' Marked only when this method owned the transaction; under an outer
                        ' transaction the row is left unmarked here.
                        htSelectedRow(FileFolderID) = "T"
                    End If
                    ' Runs after the commit, so a failure while removing the checked-out copy no
                    ' longer affects the database flags.
                    If IsCheckoutByMe(FileFolderID) Then
                        CheckOutFileToDeleteFromPhysicalLocation(FileFolderID) 'not helpful when file is shared or already open 
                    End If
                Else ' if segment or drawer or folders
                    ' Tabs close only when DelFileFolders reports success, but the focused tree
                    ' node is refreshed either way.
                    If Me.DelFileFolders(FileFolderID) Then CloseTab(FileFolderID) 'If focused file is being deleted  
                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                End If

            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
                If blnTransaction And objDB.blnTran Then objDB.RollbackTran()
            End Try
        End Sub

        ''' <summary>
        ''' Calls DELETEFILEFOLDER and reads its ISRIGHT bit output into blnGlbCheckRights. When
        ''' that flag is set, the method returns True and either removes the item's row from the
        ''' active grid view (if the delete did not start from the grid) or marks it in
        ''' htSelectedRow.
        ''' </summary>
        Private Function DelFileFolders(ByVal strFLFD As String) As Boolean

            Dim arrValues, arrDirection, arrDbTypes, arrSize As ArrayList

            Dim blnTransaction, blnResults As Boolean
            Try
                arrParam = New ArrayList : arrValue = New ArrayList
                arrDirection = New ArrayList : arrValues = New ArrayList
                arrDbTypes = New ArrayList : arrSize = New ArrayList
                arrParam.Add("FILEFOLDERID") : arrValue.Add(strFLFD) : arrDirection.Add(1) : arrDbTypes.Add(SqlDbType.Char) : arrSize.Add(10)
                arrParam.Add("UID") : arrValue.Add(strUserId) : arrDirection.Add(1) : arrDbTypes.Add(SqlDbType.Char) : arrSize.Add(6)
                arrParam.Add("ISRIGHT") : arrValue.Add(DBNull.Value) : arrDirection.Add(2) : arrDbTypes.Add(SqlDbType.Bit) : arrSize.Add(1)
                If Not objDB.blnTran Then objDB.BeginTran() : blnTransaction = True
                objDB.storeProcedureNonQuery("DELETEFILEFOLDER", arrParam, arrValue, arrDirection, arrValues, arrDbTypes, arrSize)
                ' The output value is converted from its string form to Boolean through the global
                ' flag. A failed conversion lands in Catch and leaves the result False.
                blnGlbCheckRights = arrValues(0).ToString
                ExistMessage = False
                If blnTransaction Then objDB.CommitTran()
                If blnGlbCheckRights Then
                    blnResults = True ' File deleted sucessful 
                    If Not blnClickOnGrid Then ' delete row from grid 
                        ' Removes only the first row whose ID matches, then stops.
                        For intRowHandle As Long = 0 To objMain.gvActiveView.RowCount - 1
                            If objMain.gvActiveView.GetRowCellValue(intRowHandle, objMain.gvActiveView.Columns("ID")) = strFLFD Then
                                objMain.gvActiveView.DeleteRow(intRowHandle)
                                Exit For
                            End If
                        Next
                    Else
                        htSelectedRow(strFLFD) = "T"
                    End If
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MsgBox(ex.ToString)
                If blnTransaction Then
                    If objDB.blnTran Then objDB.RollbackTran()
                End If
            Finally
                OptimizeMemory()
                objDB.MemoryRefresh()
            End Try
            Return blnResults
        End Function

        ''' <summary>
        ''' Closes every ordinary tab whose Tag contains the deleted ID, scanning from the last tab
        ''' down so that RemoveAt does not shift tabs not yet visited. Tabs whose Tag contains
        ''' "&lt;" are never removed. intTemp starts at the tab count and loses one for each removed
        ''' tab and each "&lt;" tab. For example, with three tabs, one "&lt;Search&gt;" and one
        ''' match, it ends at 1 and nothing more happens. At 0, the last tab is selected and the
        ''' Explorer context is shown.
        ''' </summary>
        Private Sub CloseTab(ByVal strDeletedID As String)
            Dim intCounter, intTemp As Short
            Try
                If Not strDeletedID Is Nothing And strDeletedID <> "" Then
                    intCounter = objMain.tcmain.TabPages.Count - 1
                    intTemp = intCounter + 1
                    While intCounter >= 0
                        If objMain.tcmain.TabPages(intCounter).Tag.ToString.IndexOf("<") < 0 Then
                            If InStr(objMain.tcmain.TabPages(intCounter).Tag, strDeletedID) > 0 Then
                                intTemp = intTemp - 1
                                ' The hash-table entry is removed by the tag's file name before
                                ' the tab itself is removed.
                                RemoveHashTable(Path.GetFileName(objMain.tcmain.TabPages(intCounter).Tag.ToString))
                                objMain.tcmain.TabPages.RemoveAt(intCounter)
                            End If
                        Else
                            intTemp = intTemp - 1
                        End If
                        intCounter = intCounter - 1
                    End While
                    If intTemp = 0 Then 'If all tabpages are closed 
                        ' When the selected tab was the search tab, the tree also focuses the node
                        ' whose Path is "DV" and the tab page is refilled.
                        If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                            objMain.tcmain.SelectedTabPage = objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 1)
                            If Not objMain.trvExplorer.Visible Then
                                objMain.setModuleContext("Explorer")
                            End If
                            objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FindNodeByFieldValue("Path", "DV"))
                            objMain.FillTabPage()
                        Else
                            objMain.tcmain.SelectedTabPage = objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 1)
                            If Not objMain.trvExplorer.Visible Then
                                objMain.setModuleContext("Explorer")
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Deletes the local checked-out copy at the configured checkoutpath followed by part 1 of
        ''' GetPath's "N" result, and only when that file exists.
        ''' </summary>
        Private Function CheckOutFileToDeleteFromPhysicalLocation(ByVal strfilefolder As String)
            Dim strFileNAme As String
            Dim strFullPath() As String
            Dim strFilePath As String
            Try
                strFileNAme = objDB.cmdExecuteScalar("select filename from container where fileid = '" & Replace(strFileNAme, "'", "''") & "'", False)
                strFullPath = GetPath(strfilefolder.ToString, "N").Split(">")
                strFilePath = getXml("checkoutpath") & strFullPath(1).ToString
                If File.Exists(strFilePath) Then
                    File.Delete(strFilePath)
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Function
#End Region

#Region "Restore Files / Folders From RecycleBin"
        ''' <summary>
        ''' Restores each selected recycle-bin row. Rows without IDPATH are skipped and reported
        ''' after the loop; only the last such name appears in the message. Rows still marked
        ''' deleted are restored through RESTOREFILEFOLDER. Other rows produce a message at once for
        ''' a single selection, or one summary message for several.
        ''' </summary>
        Public Sub Restore(ByRef gViewRecyclebin As DevExpress.XtraGrid.Views.Grid.GridView)

            Dim arrFLF() As Integer
            Dim intI As Int16
            Dim blnTransaction As Boolean
            Dim strCurrID As String
            Dim strName As String
            Dim strNoPathName As String
            Dim strParentID As String
            Dim isError As Boolean = False
            Dim isDeleted As Boolean = False
            Try
                arrFLF = gViewRecyclebin.GetSelectedRows()
                For intI = 0 To arrFLF.Length - 1
                    ' A new transaction begins for each row whenever none is active. Each row
                    ' commits separately, so earlier rows stay restored if a later row fails.
                    If Not objDB.blnTran Then
                        objDB.BeginTran() : blnTransaction = True
                    End If
                    If gViewRecyclebin.GetRowCellValue(arrFLF(intI), gViewRecyclebin.Columns("IDPATH")) Is DBNull.Value Then
                        isError = True
                        strNoPathName = gViewRecyclebin.GetRowCellValue(arrFLF(intI), gViewRecyclebin.Columns("FILEFOLDERNAME"))
                        If blnTransaction And objDB.blnTran Then objDB.CommitTran()
                        Continue For
                    Else
                        strCurrID = gViewRecyclebin.GetRowCellValue(arrFLF(intI), gViewRecyclebin.Columns("FILE_FOLDERID"))
                        strName = gViewRecyclebin.GetRowCellValue(arrFLF(intI), gViewRecyclebin.Columns("FILEFOLDERNAME"))
                        strParentID = gViewRecyclebin.GetRowCellValue(arrFLF(intI), gViewRecyclebin.Columns("PARENTID"))
                        If IsFileFolderDeleted(strCurrID) Then
                            arrParam = New ArrayList : arrValue = New ArrayList
                            arrParam.Add("FILEFOLDERID") : arrValue.Add(strCurrID)
                            arrParam.Add("PARENTID") : arrValue.Add(strParentID)
                            arrParam.Add("UID") : arrValue.Add(strUserId)
                            objDB.storeProcedureNonQuery("RESTOREFILEFOLDER", arrParam, arrValue)
                        Else
                            ' A single selection reports at once. With several selected rows the
                            ' notice is deferred, so one message covers them all.
                            If arrFLF.Length = 1 Then
                                XtraMessageBox.Show(Message("A68"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                isDeleted = True
                            End If
                        End If
                        If blnTransaction Then
                            objDB.CommitTran()
                        End If
                    End If
                Next
                If isError Then
                    isError = False
                    XtraMessageBox.Show("Path for file/folder name '" & strNoPathName & "'  not found ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                If isDeleted Then
                    XtraMessageBox.Show(Message("A67"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
                ' Rolls back only the work of the row that failed, since earlier rows are already
                ' committed.
                If blnTransaction Then
                    objDB.RollbackTran()
                End If
            End Try
        End Sub
#End Region

    End Class
End Namespace
