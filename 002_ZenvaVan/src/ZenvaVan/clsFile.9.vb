' Uploads each row of the "Container" table by running InsertFolder, then InsertFile, inside a
' database transaction, while showing progress in a frmProgress window. Shared fields steer the
' loop: cancel flags, bypass mode, and the prompt answer in strPPMsg. For each file that is
' accepted, the transaction is committed, objDB.MemoryRefresh runs, then Socket, then
' DELETE_UPLOADFILE. A failed row is rolled back and skipped, while a cancel stops the loop. After
' a full pass the source folder may be deleted, depending on the import, scan, drag and cut flags.
' Rows in dsNotDoneFileFolders are then listed in a dialog, and Finally releases that dataset.
Option Explicit On

Imports System.IO
Imports GalbeRio
Imports ZenvaVan
Imports DevExpress.XtraEditors
Imports Microsoft.SqlServer.Management.Smo
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Namespace ZenvaVan
Partial Public Class clsFile
#Region "Declaration"

#End Region

#Region "Upload Modules"

    Private Shared Function UploadFile() As Boolean
        Dim intLoop As Integer
        Dim blnTran As Boolean
        Dim blnCancelUpload As Boolean
        Dim colimportpath As String()
        Dim arrPath As String

        objProg = New frmProgress(True)
        Try
            ' The bar's maximum is the row count, and each row that reaches NextRow adds one, so a
            ' run with no early exit fills the bar exactly.
            objProg.pbcFile.Properties.Maximum = dsFile.Tables("Container").Rows.Count()

            objProg.Owner = objMain
            objProg.Show()

            'Just to init the process
            If (dsFile.Tables("Container").Rows.Count > 0) Then
                'Hold the hash table in memory 
                EditHashTable(Path.GetFileName(dsFile.Tables("Container").Rows(0).Item("DestinationFilePath")), True)
                ' When importing, the import form is activated and then hidden, and DoEvents lets
                ' the screen repaint before the long loop starts.
                If blnImport Then
                    If frmImport IsNot Nothing Then
                        If Not frmImport.IsDisposed Then
                            frmImport.Activate()
                            frmImport.Select()
                            frmImport.Visible = False
                        End If
                    End If

                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
            NotDoneFileFolderTable()

            blnGlbCheckRights = True
            For intLoop = 0 To dsFile.Tables("Container").Rows.Count - 1
                ' The cancel request is consumed here and remembered in blnCancelUpload, so the
                ' check after the loop keeps the source files.
                If blnCancelProg Then
                    blnCancelProg = False
                    blnCancelUpload = True
                    Exit For
                End If
                ' After a "No" answer, later rows under the same declined parent (strParPath) are
                ' skipped. The first row with another parent reaches the next line and clears
                ' strParPath.
                If strPPMsg = "No" Then
                    If dsFile.Tables("Container").Rows(intLoop).Item("ParentFolderPath") = strParPath Then
                        GoTo NextRow
                    End If
                End If
                strParPath = String.Empty
                ' Ampersands are doubled so the label shows them literally rather than as
                ' access-key markers.
                objProg.lblMsg.Text = "Importing files...  " + Replace(CStr(dsFile.Tables("Container").Rows(intLoop).Item("filename")), "&", "&&")
                objProg.lblMsg.Update()
                If blnCancel Then
                    Exit For
                End If
                If (blnBypass) Then
                    ' In bypass mode, any row not directly under "\File" has the directory part of
                    ' SFilepath searched case-insensitively in strBypassFolderList. For example,
                    ' "C:\A\B\x.txt" tests "C:\A\B", and a hit skips the row.
                    If (dsFile.Tables("Container").Rows(intLoop).Item("ParentFolderPath") <> "\File") Then
                        If (InStr(dsFile.Tables("Container").Rows(intLoop).Item("SFilepath").ToString().Substring(0, dsFile.Tables("Container").Rows(intLoop).Item("SFilepath").ToString.LastIndexOf( _
                                        "\")), strBypassFolderList, CompareMethod.Text) > 0) Then
                            GoTo NextRow
                        End If
                    End If
                End If

                ' A transaction is opened only if none is active. blnTran records whether this
                ' method owns it, so only an owned transaction is committed or rolled back here.
                If objDB.blnTran = False Then
                    objDB.BeginTran()
                    blnTran = True
                Else
                    blnTran = False
                End If

                'InsertFolder
                If InsertFolder(intLoop) = False Then
                    If blnTran Then objDB.RollbackTran()
                    GoTo NextRow
                Else
                    ' A cancel raised during InsertFolder undoes the owned transaction before the
                    ' loop ends.
                    If blnCancel Then
                        If blnTran = False Then
                            Exit For
                        Else
                            objDB.RollbackTran()
                            Exit For
                        End If
                    End If
                    ' A declined prompt (blnNo, "No" or "No All") discards the folder work that
                    ' was just done.
                    If blnNo Or strPPMsg = "No" Or strPPMsg = "No All" Then
                        If blnTran Then
                            If objDB.blnTran Then
                                objDB.RollbackTran()
                            End If
                        End If
                    End If


                    ' An empty strPPMsg counts as acceptance, the same as "Yes" or "Yes All".
                    If Not blnNo And (strPPMsg = "Yes" Or strPPMsg = "Yes All" Or strPPMsg = "") Then
                        If InsertFile(intLoop) = False Then
                            If blnTran Then
                                objDB.RollbackTran()
                            End If
                            GoTo NextRow
                        Else
                            If blnCancel Then
                                If blnTran = False Then
                                    Exit For
                                Else
                                    objDB.RollbackTran()
                                    Exit For
                                End If
                            End If
                            ' A decline or bypass after InsertFile rolls back. Only one flag is
                            ' reset per row: blnBypass if it is set, otherwise blnNo.
                            If blnNo Or strPPMsg = "No" Or strPPMsg = "No All" Or blnBypass Then
                                If blnTran Then
                                    If objDB.blnTran Then
                                        objDB.RollbackTran()
                                    End If
                                End If

                                If blnBypass = True Then
                                    blnBypass = False
                                Else
                                    blnNo = False
                                End If

                                'arrNotDeleted

                                arrPath = Path.GetDirectoryName(dsFile.Tables("Container").Rows(intLoop).Item("SFilepath").ToString) & "\" & _
                                  Path.GetFileNameWithoutExtension(dsFile.Tables("Container").Rows(intLoop).Item("SFilepath").ToString)


                                ' Every path segment of the skipped file, without its extension,
                                ' is added once to arrNotDeleted. For example, "C:\A\B\x.txt" adds
                                ' "C:", "A", "B" and "x".
                                colimportpath = arrPath.Split("\"c)

                                For Each lst As String In colimportpath
                                    If arrNotDeleted.Contains(lst) = False Then
                                        arrNotDeleted.Add(lst)
                                    End If
                                Next

                            Else
                                If Not blnNo And (strPPMsg = "Yes" Or strPPMsg = "Yes All" Or strPPMsg = "") Then
                                    If blnTran Then
                                        If objDB.blnTran Then
                                            objDB.CommitTran()
                                        End If
                                    End If

                                    ' The commit happens before Socket, so a Socket failure cannot
                                    ' roll back the inserted rows.
                                    objDB.MemoryRefresh()
                                    If Socket(intLoop) = False Then
                                        If blnDupFile Then
                                            GoTo StatusVersion
                                        Else
                                            ' If Socket fails and the file is not a duplicate, the
                                            ' container row for strMaxFileID is deleted, with its
                                            ' quotes doubled, and the whole upload stops. A
                                            ' duplicate instead jumps to StatusVersion and carries
                                            ' on.
                                            objDB.cmdExecuteNonQuery("Delete from container where  fileid ='" + Replace(strMaxFileID.ToString, "'", "''") + "'", Nothing, Nothing, Nothing, Nothing)
                                            Exit For
                                        End If
                                    Else
                                        DELETE_UPLOADFILE(intLoop)
                                    End If
                                End If

                            End If
                        End If
' For rows directly under "\File", a one-off "Yes" or "No" is cleared so the next file prompts
' again. "Yes All" and "No All" stay in force.
StatusVersion:
                        'File version, if the Parent folder is File, then we need to reset the Insert Property to ''
                        If dsFile.Tables("Container").Rows(intLoop).Item("ParentFolderPath") = "\File" Then
                            If strPPMsg = "Yes" Or strPPMsg = "No" Then
                                strPPMsg = ""
                            End If
                        End If
                    End If
                End If
NextRow:
                ' Every skipped or finished row lands here. DoEvents keeps the form responsive
                ' between rows.
                objProg.pbcFile.Increment(1)
                objProg.pbcFile.Update()
                System.Windows.Forms.Application.DoEvents()
            Next

            ' The source is deleted only when the loop ran through every row. Any early exit
            ' from the loop keeps the source.
            If Not blnCancelUpload AndAlso intLoop >= dsFile.Tables("Container").Rows.Count Then
                'Okay, delete the folder after the upload is complete, only if settings is false
                If Not blnImport AndAlso _
                 Not blnScan AndAlso _
                blnDragOrCopy AndAlso _
                Not blnFlagDragCopy Then
                    ' The source is deleted after a drag or copy without blnFlagDragCopy, or after
                    ' a "Cut". It is never deleted for import, scan or blnOuttoIn.
                    If Not blnOuttoIn Then
                        DeleteFolderFromSouce()
                    End If
                Else
                    If Not blnImport AndAlso _
                    Not blnScan AndAlso _
                    strCutorCopy = "Cut" Then
                        If Not blnOuttoIn Then
                            DeleteFolderFromSouce()
                        End If
                    End If

                End If
            Else
                ' The flag is reset so it does not carry into the next upload.
                blnCancelUpload = False
            End If
            ' Items that could not be uploaded are shown in a modal window that stays on top of
            ' other windows.
            If dsNotDoneFileFolders.Tables(0).Rows.Count > 0 Then
                Dim frm = New frmErrorFileList(dsNotDoneFileFolders.Tables(0), True)
                frm.TopMost = True
                frm.ShowDialog()
            End If

            ' Focus returns to the main window once, and the request flag is then cleared.
            If blnActivate Then
                objMain.Activate()
                objMain.Select()
                blnActivate = False
            End If

            Return True
        Catch ex As Exception
            ' The error is always logged but shown only when show_error is set. Only a transaction
            ' this method opened is rolled back before it returns False.
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
            If blnTran Then
                If objDB.blnTran Then
                    objDB.RollbackTran()
                End If
            End If
            Return False
        Finally
            ' Runs on success and on error alike: it clears blnImportDelete, closes the progress
            ' form and empties and disposes dsNotDoneFileFolders.
            blnImportDelete = False
            objProg.Close()
            If Not dsNotDoneFileFolders Is Nothing Then
                dsNotDoneFileFolders.Tables.Clear()
                dsNotDoneFileFolders.Clear()
                dsNotDoneFileFolders.Dispose()
            End If
        End Try
    End Function

#End Region

End Class
End Namespace
