' Handles the version tab and some navigation actions of the main form: making a stored version
' the current file, editing a version note, copying or deleting a version, and moving up one
' folder level. Version actions read the focused row of gvVersion, check rights through
' FileFolderRight, find the file location with GetPath, and change stored files by sending command
' strings over mySocket before or after changing the database through objDB. SetasCurrent keeps
' its database work inside a transaction that it opens only when none is active, so a cancel or a
' failed file step can roll back. Up-folder navigation switches on the tags of the focused tree
' node and refreshes the grid through FillTabPage.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid.Views.Tile
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports DevExpress
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Version Properties"
    ''' <summary>
    ''' Replaces the current file with the version focused in gvVersion. The existing file is kept
    ''' as a new version, the chosen version's stored file is copied over it, and the container row
    ''' takes the version's size, dates, page count, thumbnail and note. Returns at once when the
    ''' version grid has no rows.
    ''' </summary>
    Private Sub SetasCurrent()
        If Me.gvVersion.RowCount <= 0 Then
            Exit Sub
        End If

        Dim strFileName As String
        Dim strFileID As String
        Dim strExtension As String
        Dim strPath As String()
        Dim dtDetail As DataTable
        Dim strNewId As String
        Dim strAuditComment As String = ""
        Dim strCommand As String
        ' The base file id is the first ten characters of the version's FILEID. strNewId below
        ' keeps the full value.
        strFileID = Me.gvVersion.GetRowCellValue(Me.gvVersion.FocusedRowHandle, "FILEID").ToString.Substring(0, 10)

        'Check whether the user is allowed to create a version of this file.
        If Not FileFolderRight("", "", MainModule.RIGHT.CREATEVERSION, strFileID, Nothing) Then
            ' Without the create-version right the method stops with message A49, before any
            ' transaction is opened.
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim Cur As Cursor
        Dim blnTran As Boolean
        Try
            ' Cur holds the cursor to restore on the exit paths.
            Cur = Cursor.Current
            Me.Cursor = Cursors.WaitCursor
            ' The file name comes from the main grid's focused row. Only its extension is used, to
            ' build the stored file names below.
            strFileName = CStr(Me.gvActiveView.GetRowCellValue(Me.gvActiveView.FocusedRowHandle, "Name"))
            strNewId = Me.gvVersion.GetRowCellValue(Me.gvVersion.FocusedRowHandle, Me.gvVersion.Columns("FILEID"))
            ' GetPath returns a string separated by '>'. Its first part is the stored path of the
            ' file, and its directory is where both the current file and its versions are renamed
            ' and copied.
            strPath = GetPath(strFileID, "N").Split(">")

            Dim strNewPath As String
            strNewPath = IO.Path.GetDirectoryName(strPath(0))
            strExtension = System.IO.Path.GetExtension(strFileName)
            Dim strVerName As String

            Dim AuditObj As New clsVer_Audit
            ' blnTran records whether this method owns the transaction. The method commits or
            ' rolls back only when it opened the transaction itself, so an outer caller's
            ' transaction is left alone.
            If Not objDB.blnTran Then
                blnTran = True
                objDB.BeginTran()
            End If
            ' Addversion4 registers the current file as a new version and returns the name under
            ' which it will be kept. It runs before the comment dialog, so every later exit has to
            ' roll back to discard this record.
            strVerName = AuditObj.Addversion4("0"c, IO.Path.GetFileName(strPath(0)), strPath(0) & System.IO.Path.GetExtension(strExtension), "")

            Dim frm As frmMakeCurrent
            frm = New frmMakeCurrent
            frm.tbxSavesearch.Focus()
            ' Only OK continues. Any other result disposes the dialog, restores the cursor and
            ' rolls back.
            If frm.ShowDialog = DialogResult.OK Then
                strAuditComment = CType(frm.tbxSavesearch.Text.Trim(), String)
            Else
                frm.Dispose()
                Me.Cursor = Cur
                If blnTran = True Then
                    objDB.RollbackTran()
                End If
                Exit Sub
            End If
            frm.Dispose()

            ' A comment longer than 250 characters is refused with message A308, and the new
            ' version record is rolled back.
            If strAuditComment.Length > 250 Then
                XtraMessageBox.Show(Message("A308"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Me.Cursor = Cur
                If blnTran = True Then
                    objDB.RollbackTran()
                End If
                Exit Sub
            End If

            'rename
            If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                ' Renames the current stored file, named by file id plus extension, to the new
                ' version name. This frees the file id name for the copy that follows.
                mySocket.SendMessage(mySocket.clientsocket, "REN5" & strNewPath & "\" & strFileID & strExtension & ">" & strNewPath & "\" & strVerName & strExtension & ">")
                If Not mySocket.RecevieMessage() Then
                    XtraMessageBox.Show(Message("A66"), strDVTitleClient, MessageBoxButtons.OK)
                    If blnTran Then
                        objDB.RollbackTran()
                    End If
                    Exit Sub
                End If
                'copy
                mySocket.SendMessage(mySocket.clientsocket, "COP5" & strNewPath & "\" & strNewId & strExtension & ">" & strNewPath & "\" & strFileID & strExtension & ">")
                If Not mySocket.RecevieMessage() Then
                    ' When the copy fails, the earlier rename is reversed so the current file gets
                    ' its file id name back before the rollback.
                    mySocket.SendMessage(mySocket.clientsocket, "REN5" & strNewPath & "\" & strVerName & strExtension & ">" & strNewPath & "\" & strFileID & strExtension & ">")
                    mySocket.RecevieMessage()
                    XtraMessageBox.Show(Message("A66"), strDVTitleClient, MessageBoxButtons.OK)
                    If blnTran Then
                        objDB.RollbackTran()
                    End If
                    Exit Sub
                End If
            Else
                If blnTran Then
                    objDB.RollbackTran()
                End If
                XtraMessageBox.Show(Message("A66"), strDVTitleClient, MessageBoxButtons.OK)
                Exit Sub
            End If

            Dim IMAGE As Object
            Dim paramSql As New ArrayList
            Dim param As New ArrayList
            Dim paramType As New ArrayList
            Dim paramSize As New ArrayList

            ' Size, page count, thumbnail and creation date come from the chosen version's row in
            ' fileversion. Single quotes in the id are doubled before it is put into the query
            ' text.
            dtDetail = objDB.cmdDataTable("select thumbnail,pagecount,filesize,filecreatedate from fileversion where fileid='" + Replace(strNewId, "'", "''") + "'")

            ' Size and page count are joined into the SQL text. The version's creation date
            ' becomes the file's modified date, and server time becomes its accessed date.
            strCommand = "update container set filesize='" & dtDetail.Rows(0)("filesize") & "',"
            strCommand = strCommand + "filemodifieddate = '" & Format(dtDetail.Rows(0)("filecreatedate"), "MM-dd-yyyy H:mm:ss") & "',fileaccesseddate='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "',"
            strCommand = strCommand + "versionnote = @versionnote,versionowner = @versionowner"

            strCommand = strCommand + " ,PAGECOUNT = " & dtDetail.Rows(0)("pagecount") & ", thumbnail = @blob_field where fileid = @fileid"

            ' The four lists work as parallel columns, with one parameter per index: name, value,
            ' SqlDbType and size. Every Add must be made to all four lists in the same order.
            paramSql.Add("blob_field")
            ' When there is no thumbnail value, DBNull is sent with size -1.
            If IMAGE Is Nothing Then
                param.Add(DBNull.Value)
                paramSize.Add(-1)
            Else
                param.Add(IMAGE)
                paramSize.Add(IMAGE.Length)
            End If
            paramType.Add(SqlDbType.VarBinary)

            paramSql.Add("versionnote")
            param.Add(strAuditComment)
            paramType.Add(SqlDbType.VarChar)
            paramSize.Add(strAuditComment.Length)

            ' The current user becomes the owner recorded with the version note.
            Dim strOwner As String = CStr(strUserId)
            paramSql.Add("versionowner")
            param.Add(strOwner)
            paramType.Add(SqlDbType.VarChar)
            paramSize.Add(strOwner.Length)

            paramSql.Add("fileid")
            param.Add(strFileID)
            paramType.Add(SqlDbType.VarChar)
            paramSize.Add(strFileID.Length)

            objDB.cmdExecuteNonQuery(strCommand, paramSql, param, paramType, paramSize)

            ' The audit event is written inside the same transaction, so it is committed or rolled
            ' back together with the container update.
            AddEvent(strFileID, AuditEvent.VersionChanged, AuditEventType.Version)
            If blnTran = True Then
                objDB.CommitTran()
            End If

            Me.Cursor = Cur
            EditHashTable(System.IO.Path.GetFileName(strNewPath), True)
            Dim drNewRow2 As System.Data.DataRow
            drNewRow2 = dsInfo.Tables("VERSION").NewRow
            ' While the bottom panel is visible, the cached Version table is dropped from dsInfo
            ' and TabInformation reloads the selected info tab page so it shows the new state.
            If objMain.PnlBottom.Visible = True Then
                If objMain.dsInfo.Tables.Contains("Version") Then
                    objMain.dsInfo.Tables.Remove("Version")
                End If
                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
            End If

        Catch ex As Exception
            ' Any exception is logged and shown only when show_error is set. It also rolls back
            ' the transaction if this method opened it.
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
            Me.Cursor = Cur
            If blnTran = True Then
                objDB.RollbackTran()
            End If
        Finally
            ' The version grid is redrawn whether or not the change succeeded.
            Me.gdVersion.Refresh()
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Puts the focused version's note into edit mode. Admins may always edit it. Other users may
    ''' edit only if they own the file focused in the main grid or their id matches the version's
    ''' USERID. Acts only while the version tab page is selected and a row is selected.
    ''' </summary>
    Private Sub popbtmEditVerNt_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmEditVerNt.ItemClick
        Try
            Dim strFileID As String
            Dim indexcount As Integer
            If (Me.TabInfo.SelectedTabPage.Name.ToUpper = "TPVERSION") And (Me.gvVersion.SelectedRowsCount > 0) Then
                strFileID = Me.gvVersion.GetRowCellValue(Me.gvVersion.FocusedRowHandle, "FILEID")

                If blnIsAdmin = False Then
                    If (strUserId = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")) Then
                        ' The file owner skips the USERID check by jumping straight to the edit
                        ' setup.
                        GoTo test
                    End If

                    If strUserId <> Me.gvVersion.GetRowCellValue(Me.gvVersion.FocusedRowHandle, Me.gvVersion.Columns("USERID")) Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If
test:
                Me.gvVersion.OptionsBehavior.Editable = True
                ' Every column except VERSIONNOTE is locked, so only the note can change while the
                ' view is editable.
                For indexcount = 0 To Me.gvVersion.Columns.Count - 1
                    If Me.gvVersion.Columns(indexcount).FieldName = "VERSIONNOTE" Then
                        Me.gvVersion.Columns(indexcount).OptionsColumn.AllowEdit = True
                    Else
                        Me.gvVersion.Columns(indexcount).OptionsColumn.AllowEdit = False
                    End If
                Next
                Me.gvVersion.FocusRectStyle = DrawFocusRectStyle.RowFocus
                Me.gvVersion.FocusedColumn = Me.gvVersion.Columns("VERSIONNOTE")
                ' Queues an Enter keystroke for the active control and then gives focus to the
                ' version grid, with VERSIONNOTE as its focused column.
                System.Windows.Forms.SendKeys.Send("{ENTER}")
                Me.gdVersion.Focus()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub

#Region "Version Properties"
    ''' <summary>
    ''' Records the focused version's stored file as the copy source. Requires the read right on the
    ''' version's FILEID, clears the clipboard by setting an empty DataObject, and puts a single
    ''' path in the form-level arrCutCopyList with strCutorCopy set to Copy.
    ''' </summary>
    Private Sub popbtmCopyVer_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmCopyVer.ItemClick
        Try
            If (Me.TabInfo.SelectedTabPage.Name.ToUpper = "TPVERSION") And (Me.gvVersion.SelectedRowsCount > 0) Then
                Dim strFileId As String
                Dim strPath() As String
                strFileId = Me.gvVersion.GetRowCellValue(Me.gvVersion.FocusedRowHandle, Me.gvVersion.Columns("FILEID"))
                strPath = GetPath(strFileId, "N").Split(">")
                If Not FileFolderRight("", "", MainModule.RIGHT.READ, strFileId, Nothing) Then
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    If Me.gvVersion.RowCount < 0 Then
                        Exit Sub
                    End If

                End If
                Dim obj As System.Windows.Forms.DataObject = New DataObject()
                System.Windows.Forms.Clipboard.SetDataObject(obj)
                arrCutCopyList = New ArrayList
                ' The path is the directory of the stored file path joined with the version's
                ' trimmed FILEID. No extension is added.
                arrCutCopyList.Add(System.IO.Path.GetDirectoryName(strPath(0)) + "\" & Me.gvVersion.GetRowCellValue(Me.gvVersion.FocusedRowHandle, Me.gvVersion.Columns("FILEID")).trim)
                strCutorCopy = "Copy"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
#End Region

#Region "version Properties"
    ''' <summary>
    ''' Deletes the focused version. It needs the overwrite-and-delete right, and a denial exits
    ''' without a message. It also needs a Yes to message A106, where the default button is No.
    ''' </summary>
    Private Sub popbtmDel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmDel.ItemClick
        Try
            If (Me.TabInfo.SelectedTabPage.Name.ToUpper = "TPVERSION") Then
                Dim strFilePath As String
                Dim strCommand As String
                Dim strFileID As String
                Dim strExtension As String
                Dim strPath As String()
                Dim drSelectRow As DataRow
                strFileID = Me.gvVersion.GetRowCellValue(Me.gvVersion.FocusedRowHandle, "FILEID")
                strPath = GetPath(strFileID, "N").Split(">")
                strFilePath = IO.Path.GetDirectoryName(strPath(0))
                strExtension = IO.Path.GetExtension(strPath(1))
                If Not FileFolderRight("", "", MainModule.RIGHT.OVERWRITEANDDELETE, strFileID.ToString, Nothing) Then
                    Exit Sub
                Else
                    If XtraMessageBox.Show(Message("A106"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                End If
                ' The fileversion row is deleted first. The stored file and the grid row are
                ' removed only when the socket is connected.
                strCommand = "delete from fileversion where fileid = @fileid"
                Dim delParamSql As New ArrayList
                Dim delParam As New ArrayList
                Dim delParamType As New ArrayList
                Dim delParamSize As New ArrayList
                delParamSql.Add("fileid")
                delParam.Add(strFileID)
                delParamType.Add(SqlDbType.VarChar)
                delParamSize.Add(strFileID.Length)
                objDB.cmdExecuteNonQuery(strCommand, delParamSql, delParam, delParamType, delParamSize)
                If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                    ' The delete message names the stored file as directory plus file id plus the
                    ' extension taken from the second part of GetPath's result.
                    mySocket.SendMessage(mySocket.clientsocket, "DEL5" & strFilePath & "\" & strFileID & strExtension & ">")
                    mySocket.RecevieMessage()
                    ' The focused row is removed from the grid's DataTable. AcceptChanges then
                    ' commits any pending changes in that table.
                    drSelectRow = TryCast(Me.gvVersion.GetRow(Me.gvVersion.FocusedRowHandle), DataRowView).Row
                    CType(Me.gdVersion.DataSource, DataTable).Rows.Remove(drSelectRow)
                    CType(Me.gdVersion.DataSource, DataTable).AcceptChanges()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
#End Region


#Region "Document Alert"
    ''' <summary>
    ''' Clicking a document alert runs the note-count menu action with no sender or arguments, then
    ''' hides the alert window.
    ''' </summary>
    Private Sub AlertControl1_AlertClick(ByVal sender As Object, ByVal e As AlertClickEventArgs) Handles AlertControl1.AlertClick
        Try
            mnuNoteCounts_ItemClick(Nothing, Nothing)
            e.AlertForm.Hide()

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
#End Region

    Private Sub lkpBatSection_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkpBatSection.EditValueChanged
        Try
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub


    Private Sub tbtnUpfolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnUpfolder.ItemClick
        Try
            upfolder_click()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Moves one level up from the focused explorer node. The path taken depends on the tag of the
    ''' node's root and, under LC, on the node's own tag. For several tags the focused grid row
    ''' decides between going to the parent node and opening a folder.
    ''' </summary>
    Public Sub upfolder_click()
        Try
            Dim nodecu As TreeListNode
            Dim strPath As String
            Dim objGrid As clsGrid
            nodecu = objMain.trvExplorer.FocusedNode

            Select Case nodecu.RootNode.Tag
                Case "LC"
                    Select Case nodecu.Tag
                        Case "LC"
                            FolderOpenByPath(nodecu, strPath)
                        Case "DT", "MD"
                            ' With row 0 focused, the tree moves to the parent node and the tab
                            ' page refills. Any other row is opened through FolderOpenByPath.
                            If objMain.gvActiveView.FocusedRowHandle = 0 Then
                                objMain.trvExplorer.SetFocusedNode(nodecu.ParentNode)
                                objMain.FillTabPage()
                            Else
                                FolderOpenByPath(nodecu, strPath)
                            End If
                        Case "MC"
                            If objMain.gvActiveView.FocusedRowHandle = 0 Then
                                objMain.trvExplorer.SetFocusedNode(nodecu.ParentNode)
                                objMain.FillTabPage()
                            Else
                                FolderOpenByPath(nodecu, strPath)
                            End If
                        Case "MN", "MWN"
                            ' For these tags the Name of the focused row decides. A value of '..'
                            ' goes to the parent node, and any other name opens the matching child
                            ' folder.
                            strPath = CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name")))
                            If strPath = ".." Then
                                objMain.trvExplorer.SetFocusedNode(nodecu.ParentNode)
                                objMain.FillTabPage()
                            Else
                                FolderOpenByName(nodecu, strPath)
                            End If
                    End Select
                Case "WF"
                    Dim objParent As DevExpress.XtraTab.XtraTabPage = Nothing
                    objGrid = New clsGrid(objParent)
                    ' Under WF the first column of the focused row picks the target. Server Watch
                    ' Folders refills in place, Collect Folders also moves tree focus to that
                    ' node, and any other value goes to the parent node.
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns(0)) = "Server Watch Folders" Then
                        objGrid.fillserverWF(Nothing)
                    ElseIf objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns(0)) = "Collect Folders" Then
                        objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FindNodeByFieldValue("Folder", "Collect Folders"))
                        objGrid.FillLocalWF(Nothing)
                    Else
                        objMain.trvExplorer.SetFocusedNode(nodecu.ParentNode)
                        objMain.FillTabPage()
                    End If

                Case "DV"
                    ' Under DV the tree always moves to the parent node and the tab page refills.
                    objMain.trvExplorer.SetFocusedNode(nodecu.ParentNode)
                    objMain.FillTabPage()
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Expands the node and opens the first child whose Folder value matches strPath under StrComp,
    ''' then stamps that folder's FOLDERACCESSEDDATE with server time. If no child matches, the tree
    ''' focus and the database are left unchanged.
    ''' </summary>
    Public Sub FolderOpenByName(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal strPath As String)
        Dim nodes As DevExpress.XtraTreeList.Nodes.TreeListNodes
        Dim ChildNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            node.Expanded = True
            nodes = node.Nodes
            For Each ChildNode In nodes
                If StrComp(ChildNode("Folder").ToString, strPath) = 0 Then
                    objMain.trvExplorer.SetFocusedNode(ChildNode)
                    FillTabPage()
                    ' The folder id is the last path segment of the child's Folder value.
                    Dim strFolderId As String = System.IO.Path.GetFileName(ChildNode("Folder").ToString)
                    Dim folderParamSql As New ArrayList
                    Dim folderParam As New ArrayList
                    Dim folderParamType As New ArrayList
                    Dim folderParamSize As New ArrayList
                    folderParamSql.Add("folderid")
                    folderParam.Add(strFolderId)
                    folderParamType.Add(SqlDbType.VarChar)
                    folderParamSize.Add(strFolderId.Length)
                    ' The date is formatted into the SQL text as month-day-year with 24-hour time.
                    ' Only the folder id is passed as a parameter.
                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "' where FOLDERID = @folderid", folderParamSql, folderParam, folderParamType, folderParamSize)
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub

#Region "TabInfo"
    ''' <summary>
    ''' Closing the info tab hides the bottom panel and its splitter after confirmation with message
    ''' A144. blnshowbtmpnl and the menu check are cleared to match the hidden panel.
    ''' </summary>
    Private Sub TabInfo_CloseButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabInfo.CloseButtonClick
        Try
            If XtraMessageBox.Show(Message("A144"), _
                strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = _
                Windows.Forms.DialogResult.OK Then
                Me.PnlBottom.Visible = False
                Me.mnuBtmPnl.Checked = False
                blnshowbtmpnl = False
                Me.spiltInfotab.Visible = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Shows or hides the bottom info panel and its splitter to match the menu item's checked
    ''' state, and keeps blnshowbtmpnl in step. This happens only when the focused tree node's root
    ''' tag is DV; under other roots the click changes nothing.
    ''' </summary>
    Private Sub mnuBtmPnl_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuBtmPnl.ItemClick
        Try
            If Me.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                'show info panel
                If mnuBtmPnl.Checked Then
                    Me.PnlBottom.Visible = True
                    blnshowbtmpnl = True
                    Me.spiltInfotab.Visible = True
                Else
                    Me.PnlBottom.Visible = False
                    blnshowbtmpnl = False
                    Me.spiltInfotab.Visible = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString())
        End Try
    End Sub

End Class
End Namespace
