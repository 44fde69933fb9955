' Copies a batch of rows from dsFile's Container table into the document store, showing a progress
' window owned by objMain while it runs. UploadFile takes each row in order: it inserts the folder
' structure, then the file record, writes the thumbnail and version fields into CONTAINER, and
' transfers the bytes through Socket. After that it deletes, recycles or marks the source,
' depending on whether the job is a move, a cut or an import with delete. A row gets its own
' transaction only when none is already open, and shared answer flags such as blnNo, blnCancel and
' strPPMsg decide whether a row goes ahead. Failed paths are gathered and listed in
' frmFailFileList at the end.
Imports Microsoft.Win32
Imports System.IO

Namespace DranoLia
Partial Public Class clsFile

    ''' <summary>
    ''' Shared with the rest of the class and read throughout UploadFile. When True, the import/scan
    ''' path adds a version to strMaxFileID, while other paths run the arrDestination/arrSource
    ''' socket operations.
    ''' </summary>
    Private Shared blnDupFile As Boolean '  This flag is true if the folder contains File with same name.

    ''' <summary>
    ''' When True, UploadFile rolls back the folder insert and skips the file insert for that row.
    ''' </summary>
    Private Shared blnNo As Boolean
    ''' <summary>
    ''' Checked after InsertFolder and InsertFile. When set, the loop stops, rolling back only a
    ''' transaction it opened itself.
    ''' </summary>
    Private Shared blnCancel As Boolean
    Private Shared clsVer As clsVer_Audit
    ''' <summary>
    ''' Each entry is two store-relative paths joined by "&gt;". It is not filled in this method;
    ''' UploadFile only reads it in the duplicate branch.
    ''' </summary>
    Private Shared arrSource As ArrayList
    ''' <summary>
    ''' Store-relative paths deleted through mySocket in the duplicate branch before the arrSource
    ''' transfers run.
    ''' </summary>
    Private Shared arrDestination As ArrayList
    ''' <summary>
    ''' Passed as the notes argument to clsVer_Audit.Addversion when a duplicate import creates a
    ''' new version.
    ''' </summary>
    Private Shared CurrentVnotes As String


    Public Function Restore(ByVal strFileID As String) As Boolean
        Try
            Return True
        Catch objExp As Exception
            WriteLog(objExp.ToString())
            Return False

        End Try
    End Function

    'Import Module
    Private Shared Function UploadFile() As Boolean
        ' intcntI indexes Container rows, and intcntJ indexes arrDestination/arrSource in the
        ' duplicate branch.
        Dim intcntI, intcntJ As Integer
        Dim strDestFilePath As String
        Dim photo As Byte()
        Dim intFileSize As Double
        ' True only when this call opened the transaction for the current row. Every rollback and
        ' commit checks it, so a transaction the caller opened is never ended here.
        Dim blnTransSuccess As Boolean
        Dim strProcessType As String

        ' Collects folder paths (deduplicated), file paths and file IDs that failed, shown in one
        ' dialog after the loop.
        Dim arrFailPath As ArrayList
        Dim arrDestfile() As String
        Dim arrSqlParam As ArrayList
        Dim arrSqlValue As ArrayList
        ' Created before the Try so that the Finally block can always close it.
        objProg = New frmProgress(True)
        arrFailPath = New ArrayList
        Try

            arrPPFolder = New ArrayList
            ' Started here too, since a first row whose upload fails never reaches DeleteFileFromSource,
            ' which starts the list at row 0.
            arrDeleteFolderList = New ArrayList
            ' The maximum is one step per row, and the NextFor label adds exactly one step for
            ' each row the loop visits.
            objProg.pbcFile.Properties.Maximum = dsFile.Tables("Container").Rows.Count
            objProg.Owner = objMain
            objProg.Show()

            If dsFile.Tables("Container").Rows.Count > 0 Then
                ' Called once with the last path segment of the first row's DestinationFilePath.
                ' All rows are treated as going to one destination folder, and the same segment is
                ' used as folder_id after the loop.
                EditHashTable(System.IO.Path.GetFileName(dsFile.Tables("Container").Rows(0).Item("DestinationFilePath")), True)

                ' For an import, the import form is brought forward and then hidden, and DoEvents
                ' lets the UI repaint before the long loop starts.
                If Not blnImport = True Then
                Else

                    If Not frmImport Is Nothing Then
                        frmImport.Activate()
                        frmImport.Select()
                        frmImport.Visible = False
                    End If
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If


            For intcntI = 0 To dsFile.Tables("Container").Rows.Count - 1
                ' The cancel flag is reset before leaving, so the next call starts uncancelled.
                If blnCancelProg Then
                    blnCancelProg = False
                    Exit For
                End If

                ' After a "No" answer, any row under the same parent path (strParPath) is skipped
                ' without touching the database, but the progress bar still advances. Any other
                ' row clears strParPath.
                If (strPPMsg = "No") AndAlso (dsFile.Tables("Container").Rows(intcntI)("ParentFolderPath") = strParPath) Then
                Else

                    strParPath = String.Empty
                    objProg.lblMsg.Text = "Importing files...  " & Replace(dsFile.Tables("Container").Rows(intcntI).Item("filename"), "&", "&&")
                    objProg.lblMsg.Update()

                    If blnCancel = True Then
                        Exit For
                    End If
                    ' objDB.blnTran reports an open transaction. Only when none exists does this
                    ' row start one and take ownership of it.
                    If objDB.blnTran = False Then
                        objDB.BeginTran()
                        blnTransSuccess = True
                    Else
                        blnTransSuccess = False
                    End If
                    'INSERT FOLDER STRUCTURE
                    If InsertFolder(intcntI) = False Then
                        If blnTransSuccess = True Then
                            objDB.RollbackTran()
                        End If
                        ' A folder failure records the file's parent directory, only once per
                        ' directory. For example, three failing files in C:\Src\A add a single
                        ' entry, C:\Src\A.
                        If arrFailPath.Contains(System.IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(intcntI).Item("SFilePath"))) = False Then
                            arrFailPath.Add(System.IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(intcntI).Item("SFilePath")))
                        End If
                    Else
                        ' If blnCancel is set after the folder insert, the loop stops. It rolls
                        ' back only when it owns the transaction, otherwise it leaves the caller's
                        ' transaction as is.
                        If blnCancel = True Then
                            If blnTransSuccess = False Then
                                Exit For
                            End If

                            objDB.RollbackTran()
                            Exit For
                        ElseIf blnNo = True Or strPPMsg = "No" Or strPPMsg = "No All" Then
                            If blnTransSuccess = True Then
                                objDB.RollbackTran()
                            End If
                        End If

                        If Not blnNo = True And (strPPMsg = "Yes" Or strPPMsg = "Yes All" Or strPPMsg = "") Then

                            ' A failed file insert records the full source path and jumps to
                            ' NextFor, so this row is never committed.
                            If InsertFile(intcntI) = False Then 'INSERT INTO FILESTRUCTURE AND CONTAINER
                                If blnTransSuccess = True Then
                                    objDB.RollbackTran()
                                End If
                                arrFailPath.Add(dsFile.Tables("Container").Rows(intcntI).Item("SFilePath"))
                                GoTo NextFor
                            Else
                                If blnCancel = True Then
                                    If blnTransSuccess = False Then
                                        Exit For
                                    End If
                                    objDB.RollbackTran()
                                    Exit For
                                ElseIf strPPMsg = "No" Or strPPMsg = "No All" Then
                                    If blnTransSuccess = True Then
                                        objDB.RollbackTran()
                                    End If
                                End If
                            End If

                            If Not blnNo = True And (strPPMsg = "Yes" Or strPPMsg = "Yes All" Or strPPMsg = "") Then


                                'START Store into THE CONTAINER
                                If dsFile.Tables("Container").Rows(intcntI).Item("SFilePath") <> "" Then
                                    ' Either way, photo ends up holding the row's Thumbnail bytes,
                                    ' or Nothing when the column is DBNull.
                                    If dsFile.Tables("Container").Rows(intcntI).Item("SFilePath").ToString.Substring(0, 2) = "FD" Or dsFile.Tables("Container").Rows(intcntI).Item("SFilePath").ToString.Substring(0, 2) = "FL" Then
                                        If Not IsDBNull(dsFile.Tables("Container").Rows(intcntI).Item("Thumbnail")) Then
                                            photo = dsFile.Tables("Container").Rows(intcntI).Item("Thumbnail")


                                        Else
                                            photo = Nothing
                                        End If

                                    Else

                                        If Not IsDBNull(dsFile.Tables("Container").Rows(intcntI).Item("Thumbnail")) Then
                                            photo = dsFile.Tables("Container").Rows(intcntI).Item("Thumbnail")
                                        Else
                                            photo = Nothing
                                        End If

                                    End If

                                    'UPDATE  CONTAINER SET
                                    arrParam = New ArrayList()
                                    arrValue = New ArrayList
                                    arrParam.Add("blob_field")
                                    arrValue.Add(photo)


                                    ' A duplicate name during import or scan with versioning on
                                    ' keeps the existing file ID strMaxFileID and records a new
                                    ' version instead of a new file.
                                    If blnCreateVersion And (blnImport Or blnScan) And blnDupFile = True Then

                                        clsVer = New clsVer_Audit
                                        ' The old FileSize is read before the update below
                                        ' overwrites it, so Addversion receives the size of the
                                        ' version being replaced.
                                        intFileSize = CDbl(objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & strMaxFileID & "'", False))

                                        ' The returned name becomes the file name in the second
                                        ' path passed to mySocket.uploadfile below. Both paths
                                        ' keep the extension of the row's filename.
                                        strDestFilePath = clsVer.Addversion(strMaxFileID, strDestPath & "\" & strMaxFileID & System.IO.Path.GetExtension(dsFile.Tables("Container").Rows(intcntI).Item("filename").ToString), intFileSize, GetServerDateTime(), False, CurrentVnotes, "")

                                        AddEvent(strMaxFileID, AuditEvent.CheckIn, False)

                                        arrSqlParam = New ArrayList
                                        arrSqlValue = New ArrayList
                                        arrSqlParam.Add("file_id")
                                        arrSqlValue.Add(strMaxFileID.ToString.Trim)
                                        ' Sets the stored size to the incoming row's FILESIZE
                                        ' after the old size has been handed to the version
                                        ' record.
                                        objDB.cmdExecuteNonQuery("Update Container set FILESIZE =" & dsFile.Tables("Container").Rows(intcntI).Item("FILESIZE").ToString & " where FileID=@file_id", arrSqlParam, arrSqlValue)

                                        arrSqlParam = New ArrayList(arrParam)
                                        arrSqlValue = New ArrayList(arrValue)
                                        arrSqlParam.Add("file_desc")
                                        arrSqlValue.Add(CStr(dsFile.Tables("Container").Rows(intcntI).Item("fileDesc")))
                                        arrSqlParam.Add("version_note")
                                        arrSqlValue.Add(strVersionNote & "")
                                        arrSqlParam.Add("version_owner")
                                        arrSqlValue.Add(strUserId & " ")
                                        arrSqlParam.Add("file_id")
                                        arrSqlValue.Add(strMaxFileID)
                                        ' Created, modified and accessed dates all get the server
                                        ' time formatted MM-dd-yyyy HH:mm:ss. INDEXFLG is reset to
                                        ' N, and OCR_FLAG and PageCount come from the row.
                                        objDB.cmdExecuteNonQuery("Update CONTAINER set  FILECREATEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy HH:mm:ss") & "', FILEMODIFIEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy HH:mm:ss") & "', FILEACCESSEDDATE = '" & Format(GetServerDateTime, "MM-dd-yyyy HH:mm:ss") & "'," & " filedesc=@file_desc,VERSIONNOTE =@version_note," & " VERSIONOWNER = @version_owner, " & " INDEXFLG='N',OCR_FLAG =" & dsFile.Tables("Container").Rows(intcntI).Item("OCR_FLAG") & ", PageCount = " & dsFile.Tables("Container").Rows(intcntI).Item("PageCount") & ",thumbnail= @blob_field " & " where fileid = @file_id", arrSqlParam, arrSqlValue)

                                        mySocket.uploadfile(strDocsPath & "\" & strDestPath & "\" & strMaxFileID & System.IO.Path.GetExtension(dsFile.Tables("Container").Rows(intcntI).Item("filename").ToString), strDocsPath & "\" & strDestPath & "\" & strDestFilePath & System.IO.Path.GetExtension(dsFile.Tables("Container").Rows(intcntI).Item("filename").ToString))

                                    ElseIf blnCreateVersion = True Then
                                        ' Without the import/scan duplicate case, only rows whose
                                        ' Fileid starts with "FL" get their metadata and FileSize
                                        ' refreshed in one update.
                                        If dsFile.Tables("Container").Rows(intcntI).Item("Fileid").ToString.StartsWith("FL") = True Then
                                            arrSqlParam = New ArrayList(arrParam)
                                            arrSqlValue = New ArrayList(arrValue)
                                            arrSqlParam.Add("file_desc")
                                            arrSqlValue.Add(CStr(dsFile.Tables("Container").Rows(intcntI).Item("fileDesc")))
                                            arrSqlParam.Add("version_note")
                                            arrSqlValue.Add(strVersionNote & "")
                                            arrSqlParam.Add("version_owner")
                                            arrSqlValue.Add(strUserId & " ")
                                            arrSqlParam.Add("file_id")
                                            arrSqlValue.Add(strMaxFileID)
                                            objDB.cmdExecuteNonQuery("Update CONTAINER set  FILECREATEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy HH:mm:ss") & "', FILEMODIFIEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy HH:mm:ss") & "', FILEACCESSEDDATE = '" & Format(GetServerDateTime, "MM-dd-yyyy HH:mm:ss") & "'," & " filedesc=@file_desc,VERSIONNOTE =@version_note," & " VERSIONOWNER = @version_owner, FileSize =" & dsFile.Tables("Container").Rows(intcntI).Item("FILESIZE").ToString & "," & " INDEXFLG='N',OCR_FLAG =" & dsFile.Tables("Container").Rows(intcntI).Item("OCR_FLAG") & ", PageCount = " & dsFile.Tables("Container").Rows(intcntI).Item("PageCount") & ",thumbnail= @blob_field " & " where fileid = @file_id", arrSqlParam, arrSqlValue)

                                        End If

                                    End If

                                End If
                                'END Store into THE CONTAINER

                                If Not Socket(intcntI) Then
                                    ' A failed transfer rolls back only an owned, still-open
                                    ' transaction, and the Fileid is recorded only in that case.
                                    ' The row is then skipped without commit.
                                    If blnTransSuccess = True And objDB.blnTran = True Then

                                        objDB.RollbackTran()
                                        arrFailPath.Add(dsFile.Tables("Container").Rows(intcntI).Item("Fileid"))
                                    End If
                                    GoTo NextFor
                                End If
                                ' The shared parameter lists are emptied after each transferred
                                ' row.
                                arrParam.Clear()
                                arrValue.Clear()

                                ' Sources are removed for a drag without the copy flag, or for
                                ' "Cut". Nothing is removed when blnOuttoIn is True.
                                If blnDragOrCopy = True And blnFlagDragCopy = False Then 'If Drag & Move
                                    If blnOuttoIn = False Then
                                        DeleteFileFromSource(intcntI)
                                    End If
                                ElseIf strCutorCopy = "Cut" Then
                                    If blnOuttoIn = False Then
                                        DeleteFileFromSource(intcntI)
                                    End If
                                End If

                                If blnImport = True Then

                                    ' frmImport.arrImpFilesFolders is consumed from the front in
                                    ' step with the rows, so its first item must be the top-level
                                    ' file or folder that the current row came from.
                                    If blnImportDelete = True Then

                                        ' A row whose ParentFolderPath is "\File" is a single
                                        ' selected file. It is recycled right away if it still
                                        ' exists, and its entry is removed.
                                        If dsFile.Tables("Container").Rows(intcntI).Item("ParentFolderPath") = "\File" Then
                                            If System.IO.File.Exists(dsFile.Tables("Container").Rows(intcntI).Item("SFilepath")) = True Then
                                                SHFileOperation.MoveToRecycleBinSuppress(dsFile.Tables("Container").Rows(intcntI).Item("SFilepath"))
                                            End If
                                            frmImport.arrImpFilesFolders.RemoveAt(0)
                                        Else
                                            ' A selected folder is recycled only once its last row
                                            ' has been handled, which is when the next row no
                                            ' longer lies under it or when this is the final row.
                                            If (intcntI + 1) < (dsFile.Tables("Container").Rows.Count) Then

                                                ' InStr with CompareMethod.Text is a
                                                ' case-insensitive substring test. A result of zero
                                                ' means the next row does not lie under the current folder.
                                                If InStr(dsFile.Tables("Container").Rows(intcntI + 1).Item("SFilePath"), frmImport.arrImpFilesFolders.Item(0).ToString.TrimEnd("\"c) & "\", CompareMethod.Text) <= 0 Then

                                                    ' When the next row's SFilePath is blank, the folder
                                                    ' entry is neither recycled nor removed.
                                                    If Not dsFile.Tables("Container").Rows(intcntI + 1).Item("SFilePath").ToString.Trim = "" Then
                                                        If System.IO.Directory.Exists(frmImport.arrImpFilesFolders.Item(0)) = True Then
                                                            SHFileOperation.MoveToRecycleBinSuppress(frmImport.arrImpFilesFolders.Item(0))
                                                        End If
                                                        frmImport.arrImpFilesFolders.RemoveAt(0)
                                                    End If
                                                End If
                                            Else
                                                If System.IO.Directory.Exists(frmImport.arrImpFilesFolders.Item(0)) = True Then
                                                    SHFileOperation.MoveToRecycleBinSuppress(frmImport.arrImpFilesFolders.Item(0))
                                                End If
                                                frmImport.arrImpFilesFolders.RemoveAt(0)
                                            End If
                                        End If

                                    End If
                                End If

                                ' This duplicate handling runs only outside import and scan. Each
                                ' arrDestination path is deleted first, then each arrSource pair
                                ' is transferred.
                                If blnDupFile = True And blnImport = False And blnScan = False Then
                                    If Not arrDestination Is Nothing AndAlso arrDestination.Count > 0 Then
                                        For intcntJ = 0 To arrDestination.Count - 1
                                            mySocket.FileDelete(strDocsPath & "\" & arrDestination.Item(intcntJ))
                                        Next
                                    End If
                                    If Not arrSource Is Nothing AndAlso arrSource.Count > 0 Then
                                        For intcntJ = 0 To arrSource.Count - 1
                                            ' For example, "X>Y" gives arrDestfile(0) = "X" as the
                                            ' first path and arrDestfile(1) = "Y" as the second.
                                            ' For a move or cut, the first path is deleted after
                                            ' the transfer.
                                            arrDestfile = Split(arrSource.Item(intcntJ).ToString, ">")

                                            mySocket.uploadfile(strDocsPath & "\" & arrDestfile(0), strDocsPath & "\" & arrDestfile(1))
                                            If blnDragOrCopy = True And blnFlagDragCopy = False Then 'If Drag & Move
                                                mySocket.FileDelete(strDocsPath & "\" & arrDestfile(0))
                                            ElseIf strCutorCopy IsNot Nothing AndAlso strCutorCopy.ToUpper = "CUT" Then
                                                mySocket.FileDelete(strDocsPath & "\" & arrDestfile(0))
                                            End If

                                        Next
                                    End If

                                End If

                                If blnDragOrCopy = True Then
                                    If blnDragOrCopy = True And blnFlagDragCopy = False Then 'If Drag & Move
                                        ' The key is the name of the source file's parent folder.
                                        ' For example, C:\Src\Reports\a.pdf gives Reports. A
                                        ' matching entry in htTabCollection is set to "TRUE".
                                        If htTabCollection.ContainsKey(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(CStr(dsFile.Tables("Container").Rows(intcntI).Item("SFilePath"))))) = True Then
                                            htTabCollection.Item(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(CStr(dsFile.Tables("Container").Rows(intcntI).Item("SFilePath"))))) = "TRUE"
                                        End If
                                        ' DeleteFolderFromSouce runs once, and only when the final
                                        ' row reaches this point.
                                        If intcntI = dsFile.Tables("Container").Rows.Count - 1 Then
                                            If blnOuttoIn = False Then
                                                DeleteFolderFromSouce()
                                            End If
                                        End If
                                    End If
                                Else

                                    If strCutorCopy = "Cut" Then
                                        If Not (dsFile.Tables("Container").Rows(intcntI).Item("SFilePath") = "") Then
                                            If htTabCollection.ContainsKey(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(CStr(dsFile.Tables("Container").Rows(intcntI).Item("SFilePath"))))) = True Then
                                                htTabCollection.Item(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(CStr(dsFile.Tables("Container").Rows(intcntI).Item("SFilePath"))))) = "TRUE"
                                            End If
                                        End If
                                        If intcntI = dsFile.Tables("Container").Rows.Count - 1 Then
                                            If blnOuttoIn = False Then
                                                DeleteFolderFromSouce()
                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf blnNo = True Then
                                If blnTransSuccess = True And objDB.blnTran = True Then
                                    objDB.RollbackTran()
                                End If
                            End If
                            ' After a top-level file row, a single "Yes"/"No" answer is cleared so
                            ' the next item asks again. "Yes All" and "No All" stay in force.
                            If dsFile.Tables("Container").Rows(intcntI).Item("ParentFolderPath") = "\File" Then


                                If (strPPMsg = "Yes") Or (strPPMsg = "No") Then
                                    strPPMsg = ""
                                End If
                            End If
                        End If

                        ' Commits only a transaction this row opened that is still open. Earlier
                        ' rollbacks leave nothing to commit.
                        If blnTransSuccess = True And objDB.blnTran = True Then
                            objDB.CommitTran()
                        End If
                        objDB.MemoryRefresh()
                    End If
                End If
' Reached normally and from each GoTo, so failed and skipped rows still advance the bar. DoEvents
' keeps the cancel button responsive.
NextFor:
                objProg.pbcFile.Increment(1)
                objProg.pbcFile.Update()
                System.Windows.Forms.Application.DoEvents()
            Next

            If dsFile.Tables("Container").Rows.Count > 0 Then
                arrSqlParam = New ArrayList
                arrSqlValue = New ArrayList
                arrSqlParam.Add("folder_id")
                arrSqlValue.Add(System.IO.Path.GetFileName(CStr(dsFile.Tables("Container").Rows(0).Item("DestinationFilePath"))))
                ' The destination folder's modified date is stamped once after the loop. This
                ' format uses H, so hour nine appears as 9:05:00.
                objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERMODIFIEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FOLDERID =@folder_id", arrSqlParam, arrSqlValue)
            End If

            If blnActivate = True Then
                objMain.Activate()
                objMain.Select()
                blnActivate = False
            End If


            If Not arrFailPath Is Nothing Then
                If arrFailPath.Count > 0 Then

                    ' Chooses the verb for the failure dialog. It stays Nothing if none of import,
                    ' drag or Cut/Copy applies.
                    If blnImport = True Then
                        strProcessType = "imported"

                    ElseIf blnDragOrCopy = True Then
                        If blnFlagDragCopy = True Then
                            strProcessType = "copied"
                        Else
                            strProcessType = "moved"
                        End If
                    Else
                        If strCutorCopy = "Cut" Then
                            strProcessType = "moved"

                        ElseIf strCutorCopy = "Copy" Then
                            strProcessType = "copied"
                        End If
                    End If
                    Dim objFrmFails As New frmFailFileList(arrFailPath, strProcessType)
                    objFrmFails.ShowDialog()
                    objFrmFails.Dispose()
                End If
                arrFailPath.Clear()
                arrFailPath = Nothing
            End If
            ' Returns True once the loop finishes, even if rows failed or the user cancelled.
            ' Failures are reported only through the dialog.
            UploadFile = True

        Catch objExp As Exception

            WriteLog(objExp.ToString())
            If Show_Error = True Then
                MsgBox(objExp.ToString())
            End If
            ' On an exception, only an owned and still-open transaction is rolled back.
            If blnTransSuccess = True Then
                If objDB.blnTran = True Then
                    objDB.RollbackTran()
                End If
            End If
            Return False

        Finally
            ' Runs on every exit path, so the import-delete option never carries into the next
            ' call and the progress window always closes.
            blnImportDelete = False

            'progress window
            'progress window

            objProg.Close()
        End Try
    End Function
End Class
End Namespace
