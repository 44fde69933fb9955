' Removes or relocates the source side of one transferred entry, given as row i of the Container
' table in dsFile, and picks the path from shared flags. In import mode, blnImportDelete passes
' files and queued folders to SHFileOperation.MoveToRecycleBinSuppress, blnWFBackup moves them
' under a backup folder, and blnServerWF runs a stored procedure. Folders queued in
' frmImport.arrImpFilesFolders are handled only once the rows have moved past them. Outside import
' mode, socket messages delete or copy the recorded destination and source entries, then cut or
' drag moves delete the source and flag a tab entry. Errors are written to the log and shown only
' when show_error is set.
Imports System.Web
Imports System.Net.Mail
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Collections
Imports System.Data.DataRowExtensions
Imports System.Collections.Generic
Imports System.Linq
Imports DevExpress.XtraPrinting

Namespace ZenvaVan
Partial Public Class clsFile

    ''' <summary>
    ''' Delete the uploaded file
    ''' </summary>
    ''' <param name="i">Index of the record of the deleted file or Folder</param>
    ''' <remarks></remarks>
    Public Shared Sub DELETE_UPLOADFILE(ByVal i As Integer)
        Try
            ' Every import path ends at the Exit Sub below, so the socket, source-delete and
            ' tab-flag steps further down run only when blnImport is False.
            If blnImport = True Then
                If (blnImportDelete = True) Then
                    ' A row whose ParentFolderPath is exactly "\File" is treated as a file, and
                    ' any other value takes the folder branch.
                    If dsFile.Tables("Container").Rows(i)("ParentFolderPath") = "\File" Then
                        ' Checking for the file first keeps a missing file from reaching the
                        ' recycle call, but the queue head is still removed below in either case.
                        If System.IO.File.Exists(dsFile.Tables("Container").Rows(i)("SFilepath")) Then

                            SHFileOperation.MoveToRecycleBinSuppress(dsFile.Tables("Container").Rows(i)("SFilepath"))

                        End If
                        ' The queue is consumed from the front, one entry for each file row, so it
                        ' must be kept in the same order as the Container rows or later folder
                        ' rows will test the wrong head.
                        frmImport.arrImpFilesFolders.RemoveAt(0)
                        Try
                            ' The cached FileDetails and Properties rows are pruned only when the
                            ' focused tree node's root is tagged "WF" and its Notes value is 0, so
                            ' other trees keep their cache.
                            If (objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF") Then
                                If objMain.trvExplorer.FocusedNode("Notes") = 0 Then
                                    ' Matched on the full path, as the folder branch does, so
                                    ' files with the same name in other folders are kept.
                                    Dim dRs() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails") Where s.Field(Of String)("FPath") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray

                                    ' Matched rows are collected into an array first, so removing
                                    ' them from the table does not disturb the query being
                                    ' enumerated.
                                    For ind As Int16 = dRs.Count - 1 To 0 Step -1
                                        objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").Rows.Remove(dRs(ind))
                                    Next
                                    objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                                    ' The Properties table keys on its FPATH column, which is
                                    ' compared with the same SFilePath value used for FileDetails.
                                    Dim dRWFl() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("Properties") Where s.Field(Of String)("FPATH") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray
                                    If Not dRWFl Is Nothing Then
                                        For ind As Int16 = dRWFl.Count - 1 To 0 Step -1
                                            objMain.ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dRWFl(ind))
                                        Next
                                    End If
                                    objMain.ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()
                                End If
                            End If
                        Catch ex As Exception
                            ' Pruning failures are caught here, so a file already recycled stays
                            ' recycled and the method still reaches the Exit Sub rather than the
                            ' outer handler.
                            WriteLog(ex.ToString)
                            If show_error = True Then
                                MsgBox(ex.ToString)
                            End If
                        End Try
                    Else

                        ' A folder row only recycles the folder at the head of the queue once the
                        ' next row's path no longer lies under it, compared case-insensitively.
                        ' Example: with head "C:\In\A", a next row "C:\In\A\x.txt" keeps it queued
                        ' and "C:\In\B\y.txt" recycles it. A blank next path also keeps it queued.
                        If (i + 1) < dsFile.Tables("Container").Rows.Count Then
                            If InStr(dsFile.Tables("Container").Rows(i + 1)("SFilePath"), frmImport.arrImpFilesFolders.Item(0).ToString.TrimEnd("\"c) & "\", CompareMethod.Text) <= 0 Then
                                If (dsFile.Tables("Container").Rows(i + 1)("SFilePath").ToString.Trim <> "") Then
                                    If System.IO.Directory.Exists(frmImport.arrImpFilesFolders.Item(0)) Then
                                        SHFileOperation.MoveToRecycleBinSuppress(frmImport.arrImpFilesFolders.Item(0))
                                    End If
                                    frmImport.arrImpFilesFolders.RemoveAt(0)
                                End If
                            End If
                        Else
                            ' On the last row nothing can still lie under the queued folder, so it
                            ' is recycled if it exists and dequeued even when it is already gone.
                            If System.IO.Directory.Exists(frmImport.arrImpFilesFolders.Item(0)) Then
                                SHFileOperation.MoveToRecycleBinSuppress(frmImport.arrImpFilesFolders.Item(0))
                            End If
                            frmImport.arrImpFilesFolders.RemoveAt(0)


                        End If
                        ' Folder rows prune the cache by their own SFilePath under the same
                        ' WF-root and Notes checks as file rows, whether or not the head folder
                        ' was dequeued above.
                        Try
                            If (objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF") Then

                                If objMain.trvExplorer.FocusedNode("Notes") = 0 Then


                                    Dim dRWFl() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails") Where s.Field(Of String)("FPath") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray

                                    For ind As Int16 = dRWFl.Count - 1 To 0 Step -1
                                        objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").Rows.Remove(dRWFl(ind))
                                    Next
                                    objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                                    Dim dRWFlProp() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("Properties") Where s.Field(Of String)("FPATH") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray
                                    If Not dRWFlProp Is Nothing Then
                                        For ind As Int16 = dRWFlProp.Count - 1 To 0 Step -1
                                            objMain.ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dRWFlProp(ind))
                                        Next
                                    End If
                                    objMain.ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()


                                End If
                            End If
                        Catch ex As Exception
                            WriteLog(ex.ToString)
                            If show_error = True Then
                                MsgBox(ex.ToString)
                            End If
                        End Try

                    End If
                ElseIf (blnWFBackup = True) Then
                    If dsFile.Tables("Container").Rows(i)("ParentFolderPath") = "\File" Then
                        ' The source path must start with strWFBackupPath and one separator, and
                        ' the backup folder name is inserted right after them so the rest of the
                        ' relative path is kept. Example: with strWFBackupPath "D:\WF" (5
                        ' characters) and source "D:\WF\Docs\a.pdf", the insert at index 6 gives
                        ' "D:\WF\\BackupData_Melranex\Docs\a.pdf".
                        Dim strTrgtFile As String = dsFile.Tables("Container").Rows(i)("SFilepath").ToString.Insert(strWFBackupPath.Length + 1, "\BackupData_Melranex\")
                        If System.IO.Directory.Exists(strWFBackupPath & "\BackupData_Melranex") = False Then
                            System.IO.Directory.CreateDirectory(strWFBackupPath & "\BackupData_Melranex")
                        End If
                        ' This creates any subfolders of the relative path under the backup root,
                        ' so the move below has an existing parent folder.
                        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strTrgtFile)) = False Then
                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strTrgtFile))
                        End If
                        Dim strTempFile As String
                        ' File.Move throws if the target already exists, so a clashing target is
                        ' replaced with the name returned by getFilename in the same folder.
                        If System.IO.File.Exists(strTrgtFile) = True Then
                            strTempFile = getFilename(strTrgtFile)
                            strTrgtFile = System.IO.Path.GetDirectoryName(strTrgtFile) & "\" & strTempFile
                        End If
                        ' If this move throws, the outer handler catches it and the cache and grid
                        ' below are left as they were.
                        System.IO.File.Move(dsFile.Tables("Container").Rows(i)("SFilepath"), strTrgtFile)

                        ' In backup mode the cache is pruned without the WF-root and Notes checks
                        ' used in the delete path.
                        Dim dRWFl() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails") Where s.Field(Of String)("FPath") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray

                        For ind As Int16 = dRWFl.Count - 1 To 0 Step -1
                            objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").Rows.Remove(dRWFl(ind))
                        Next
                        objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                        Dim dRWFlProp() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("Properties") Where s.Field(Of String)("FPATH") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray
                        If Not dRWFlProp Is Nothing Then
                            For ind As Int16 = dRWFlProp.Count - 1 To 0 Step -1
                                objMain.ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dRWFlProp(ind))
                            Next
                        End If
                        objMain.ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()

                        ' dtProp is emptied before the grid row goes, so no property rows remain
                        ' for the removed entry.
                        objMain.ProfPropWF.dtProp.Clear()
                        ' Only the currently selected grid rows are searched, and the first one
                        ' whose Name matches case-insensitively is deleted.
                        Dim row() As Int32 = objMain.gvActiveView.GetSelectedRows
                        Dim intCount As Int32
                        For intCount = 0 To row.Length - 1 Step 1
                            ' Compares against the source name, which the grid shows even when
                            ' getFilename renamed the backup target.
                            If objMain.gvActiveView.GetRowCellValue(row(intCount), "Name").ToString.ToUpper() = System.IO.Path.GetFileName(dsFile.Tables("Container").Rows(i)("SFilepath").ToString).ToUpper Then
                                objMain.gvActiveView.DeleteRow(row(intCount))
                                Exit For
                            End If
                        Next
                    Else

                        ' Folder rows in backup mode use the same rule as the delete path for
                        ' deciding when the queued folder is finished, and they touch neither the
                        ' property tables nor the grid.
                        If (i + 1) < dsFile.Tables("Container").Rows.Count Then
                            If InStr(dsFile.Tables("Container").Rows(i + 1)("SFilePath"), frmImport.arrImpFilesFolders.Item(0).ToString.TrimEnd("\"c) & "\", CompareMethod.Text) <= 0 Then
                                If (dsFile.Tables("Container").Rows(i + 1)("SFilePath").ToString.Trim <> "") Then
                                    If System.IO.Directory.Exists(frmImport.arrImpFilesFolders.Item(0)) Then
                                        Dim name As String = System.IO.Path.GetFileName(frmImport.arrImpFilesFolders.Item(0))
                                        ' Unlike the last-row case, this backs the folder up into
                                        ' a BackupData_Melranex folder beside it, not under
                                        ' strWFBackupPath. MoveDirectory merges into the existing
                                        ' target and throws on a clashing file.
                                        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(frmImport.arrImpFilesFolders.Item(0).ToString) & "\BackupData_Melranex\" & name) = False Then
                                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(frmImport.arrImpFilesFolders.Item(0).ToString) & "\BackupData_Melranex\" & name)
                                        End If
                                        My.Computer.FileSystem.MoveDirectory(frmImport.arrImpFilesFolders.Item(0), System.IO.Path.GetDirectoryName(frmImport.arrImpFilesFolders.Item(0).ToString) & "\BackupData_Melranex\" & name)
                                    End If
                                    frmImport.arrImpFilesFolders.RemoveAt(0)
                                End If
                            End If
                        Else
                            If System.IO.Directory.Exists(frmImport.arrImpFilesFolders.Item(0)) Then
                                ' For the last row, the folder goes under strWFBackupPath by the
                                ' same insert as files. Example: queued "D:\WF\Docs" becomes
                                ' "D:\WF\\BackupData_Melranex\Docs".
                                Dim strTrgtFolder As String = frmImport.arrImpFilesFolders.Item(0).ToString.Insert(strWFBackupPath.Length + 1, "\BackupData_Melranex\")
                                If System.IO.Directory.Exists(strWFBackupPath & "\BackupData_Melranex") = False Then
                                    System.IO.Directory.CreateDirectory(strWFBackupPath & "\BackupData_Melranex")
                                End If
                                If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strTrgtFolder)) = False Then
                                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strTrgtFolder))
                                End If

                                ' MoveDirectory moves the whole tree to the computed target, and
                                ' any exception here reaches the outer handler before the dequeue
                                ' below runs.
                                My.Computer.FileSystem.MoveDirectory(frmImport.arrImpFilesFolders.Item(0), strTrgtFolder)

                            End If
                            ' The head is dequeued even when the folder no longer exists, so the
                            ' queue still advances with the rows.
                            frmImport.arrImpFilesFolders.RemoveAt(0)


                        End If
                    End If
                ElseIf (blnServerWF = True) Then
                    If dsFile.Tables("Container").Rows(i)("ParentFolderPath") = "\File" Then
                        ' The path is copied before any row is touched, and the grid match and the
                        ' server call both use this copy.
                        Dim strTempPath As String = dsFile.Tables("Container").Rows(i)("SFilepath").ToString
                        Dim dRWFl() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails") Where s.Field(Of String)("FPath") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray

                        For ind As Int16 = dRWFl.Count - 1 To 0 Step -1
                            objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").Rows.Remove(dRWFl(ind))
                        Next
                        objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                        Dim dRWFlProp() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("Properties") Where s.Field(Of String)("FPATH") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray
                        If Not dRWFlProp Is Nothing Then
                            For ind As Int16 = dRWFlProp.Count - 1 To 0 Step -1
                                objMain.ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dRWFlProp(ind))
                            Next
                        End If
                        objMain.ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()

                        objMain.ProfPropWF.dtProp.Clear()
                        Dim row() As Int32 = objMain.gvActiveView.GetSelectedRows
                        Dim intCount As Int32
                        For intCount = 0 To row.Length - 1 Step 1
                            ' The Name cell is compared with the file-name part of the path in
                            ' upper case. Example: "\\srv\wf\Docs\A.txt" matches a Name of
                            ' "a.TXT".
                            If objMain.gvActiveView.GetRowCellValue(row(intCount), "Name").ToString.ToUpper() = System.IO.Path.GetFileName(strTempPath).ToUpper Then
                                objMain.gvActiveView.DeleteRow(row(intCount))
                                Exit For
                            End If
                        Next
                        ' Parameter names and values are paired by position, so the two lists must
                        ' be filled in the same order.
                        Dim arrInParam As ArrayList
                        Dim arrValues As ArrayList
                        arrInParam = New ArrayList
                        arrValues = New ArrayList

                        arrInParam.Add("FILEPATH")
                        arrInParam.Add("FLDRPATH")

                        arrValues.Add(strTempPath)
                        ' FLDRPATH is the parent directory of the entry. Example:
                        ' "\\srv\wf\Docs\a.txt" gives "\\srv\wf\Docs".
                        arrValues.Add(System.IO.Path.GetDirectoryName(strTempPath))
                        ' The stored procedure runs after local pruning, so if it throws, the
                        ' outer handler is reached with the cache and grid already changed.
                        objDB.storeProcedureNonQuery("DELETEFILEFOLDER_WFSERVER", arrInParam, arrValues)
                    Else

                        ' Folder rows in server mode follow the file-row steps exactly and do no
                        ' queue handling, so arrImpFilesFolders is left untouched here.
                        Dim strTempPath As String = dsFile.Tables("Container").Rows(i)("SFilepath").ToString

                        Dim dRWFl() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails") Where s.Field(Of String)("FPath") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray

                        For ind As Int16 = dRWFl.Count - 1 To 0 Step -1
                            objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").Rows.Remove(dRWFl(ind))
                        Next
                        objMain.ProfPropWF.dsFl_Prof.Tables("FileDetails").AcceptChanges()
                        Dim dRWFlProp() As DataRow = (From s In objMain.ProfPropWF.dsFl_Prof.Tables("Properties") Where s.Field(Of String)("FPATH") = dsFile.Tables("Container").Rows(i)("SFilePath").ToString Select s).ToArray
                        If Not dRWFlProp Is Nothing Then
                            For ind As Int16 = dRWFlProp.Count - 1 To 0 Step -1
                                objMain.ProfPropWF.dsFl_Prof.Tables("Properties").Rows.Remove(dRWFlProp(ind))
                            Next
                        End If
                        objMain.ProfPropWF.dsFl_Prof.Tables("Properties").AcceptChanges()

                        objMain.ProfPropWF.dtProp.Clear()
                        Dim row() As Int32 = objMain.gvActiveView.GetSelectedRows
                        Dim intCount As Int32
                        For intCount = 0 To row.Length - 1 Step 1
                            If objMain.gvActiveView.GetRowCellValue(row(intCount), "Name").ToString.ToUpper() = System.IO.Path.GetFileName(strTempPath).ToUpper Then
                                objMain.gvActiveView.DeleteRow(row(intCount))
                                ' Only one row is deleted, as in the file branch;
                                ' DELETEFILEFOLDER_WFSERVER below still runs.
                                Exit For
                            End If
                        Next
                        Dim strCase As String = ""

                        strCase = dsFile.Tables("Container").Rows(i)("sFilepath").ToString

                        Dim arrInParam As New ArrayList
                        Dim arrValues As New ArrayList
                        arrInParam.Add("FILEPATH")
                        arrInParam.Add("FLDRPATH")

                        arrValues.Add(strTempPath)
                        arrValues.Add(System.IO.Path.GetDirectoryName(strTempPath))
                        ' The same procedure is used for folders, with FLDRPATH taken from the
                        ' folder's own parent directory.
                        objDB.storeProcedureNonQuery("DELETEFILEFOLDER_WFSERVER", arrInParam, arrValues)

                    End If

                End If
                ' Leaving here skips the non-import steps below for every import sub-mode,
                ' including when none of the three import flags is set.
                Exit Sub
            ElseIf blnImport = False Then

                ' When blnScan is set, no socket messages are sent, but the source delete and tab
                ' flag below still run.
                If blnScan = False Then
                    If Not arrDestination Is Nothing AndAlso arrDestination.Count > 0 Then
                        For i1 As Int32 = 0 To arrDestination.Count - 1 Step 1
                            ' Each destination entry gets its own "DEL5" message ending in ">",
                            ' and a failed reply shows message A80 without stopping the loop.
                            mySocket.SendMessage(mySocket.clientsocket, "DEL5" & arrDestination.Item(i1) & ">")
                            If mySocket.RecevieMessage() = False Then
                                XtraMessageBox.Show(Message("A80"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Next
                    End If
                    If Not arrSource Is Nothing AndAlso arrSource.Count > 0 Then
                        For i1 As Int32 = 0 To arrSource.Count - 1
                            ' Source entries are stored as "source>target", and the first two
                            ' parts make up the "COP5" message. An entry without ">" leaves strT
                            ' with one element, and the outer handler catches the resulting index
                            ' error.
                            Dim strT() As String = Split(arrSource.Item(i1).ToString, ">")
                            mySocket.SendMessage(mySocket.clientsocket, "COP5" & strT(0) & ">" & strT(1) & ">")
                            If mySocket.RecevieMessage() = False Then
                                XtraMessageBox.Show(Message("A80"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            ' After the copy, the source is deleted for a drag move (blnDragOrCopy
                            ' without blnFlagDragCopy) or for a cut, and the cut check here
                            ' ignores case.
                            If (blnDragOrCopy = True And blnFlagDragCopy = False) OrElse (strCutorCopy IsNot Nothing AndAlso strCutorCopy.ToUpper = "CUT") Then
                                mySocket.SendMessage(mySocket.clientsocket, "DEL5" & strT(0) & ">")
                                If mySocket.RecevieMessage() = False Then
                                    XtraMessageBox.Show(Message("A80"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If


                        Next
                    End If
                End If

            End If
            ' The local source is deleted only when blnOuttoIn is False. The cut test here matches
            ' "Cut" exactly, unlike the case-insensitive test above.
            If (blnDragOrCopy = True And blnFlagDragCopy = False) Then
                If blnOuttoIn = False Then
                    DeleteFileFromSource(i)
                End If
            Else
                If strCutorCopy = "Cut" And blnOuttoIn = False Then
                    DeleteFileFromSource(i)
                End If
            End If
            ' Tab entries are keyed by the name of the row's parent folder and set to "TRUE" only
            ' if already present. Example: "C:\Data\Reports\q1.xls" gives the key "Reports".
            If blnDragOrCopy = True Then
                If (blnDragOrCopy = True And blnFlagDragCopy = False) Then
                    If htTabCollection.ContainsKey(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(i)("SFilePath")))) Then
                        htTabCollection(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(i)("SFilePath")))) = "TRUE"
                    End If
                End If
            Else
                ' In the cut case a blank SFilePath is skipped before the parent-folder key is
                ' derived, and the drag case makes no such check.
                If strCutorCopy = "Cut" AndAlso Not dsFile.Tables("Container").Rows(i)("SFilePath") = "" Then
                    If htTabCollection.ContainsKey(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(i)("SFilePath")))) Then
                        htTabCollection(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(i)("SFilePath")))) = "TRUE"
                    End If
                End If
            End If


        Catch ex As Exception
            ' Any exception not caught by the pruning handlers ends the method here, so steps
            ' after the failing one are skipped for this row.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
