' Creates or reuses database folder records for one row of the in-memory "Container" table,
' rebuilding that row's parent folder chain under the row's destination folder in FOLDERSTRUCTURE.
' Each segment of ParentFolderPath is looked up by name under the current header folder. A missing
' segment is inserted through the NEWFOLDER stored procedure. An existing one may trigger the
' overwrite dialog, after which its description, flags and profiles are refreshed. Shared class
' state (strDupMsg, strPPMsg, blnNo, blnSkip, blnDupFolder, arrFolderList, arrPPFolder, blnCancel)
' carries the user's answers from one row to the next, so callers are expected to pass rows in
' table order starting at index 0.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.IO
Imports System.Management
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports FirebirdSql.Data.FirebirdClient
Imports System.Windows.Forms
Imports System.Windows
Imports System.Windows.Forms.TreeNode
Imports Microsoft.VisualBasic
Imports DranoLia.clsEncryptionDecryption
Imports Microsoft.Office.Interop
Imports DevExpress.XtraTreeList.Nodes

Namespace DranoLia
Partial Public Class clsFile

    ''' <summary>
    ''' Returns False only when the row's source folder cannot be found. Every other path, including
    ''' cancel and skip, returns True, and cancellation is reported through blnCancel instead.
    ''' </summary>
    Private Overloads Shared Function InsertFolder(ByVal intFolderIndex As Int32) As Boolean
        Dim blnSkip As Boolean
        Dim strsour As String
        Dim arrColNames, arrColValue As ArrayList
        Try
            Dim strFolderDesc, strFolmstr As String
            Dim objFldDel As frmOverwrite
            Dim dsFlag As DataSet
            Dim i As Short
            Dim j As Integer
            Dim intRow As Short
            Dim arrpar() As String
            Dim strPar As String
            Dim strFlagID As String
            Dim strFlag As String

            ' strDestPath starts as the destination folder path and is extended with each folder
            ' ID as the loop descends. Its last segment is always the header (parent folder ID)
            ' used for the next lookup.
            strDestPath = dsFile.Tables("Container").Rows(intFolderIndex)("DestinationFilePath")

            ' The destination folder's ID is the last path segment and must exist and not be
            ' deleted. Otherwise control falls through to the A103 message below.
            If objDB.cmdExecuteScalar("SELECT COUNT(FOLDERID) from FOLDERSTRUCTURE Where FOLDERID='" + Replace(Path.GetFileName(strDestPath), "'", "''") + "' and FOLDERDELETEFLAG <> 'Y'", False) > 0 Then

                ' For rows after the first, a row may be skipped entirely. This happens when the
                ' user answered No (blnNo) for a top-level folder and this row's parent path still
                ' lies under it. Example: parent "\Sales\North" becomes "Sales\North" after the
                ' first backslash, and it is skipped when arrFolderList(0) is "Sales".
                If intFolderIndex > 0 Then
                    If blnNo = True Then
                        If dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath") <> "\File" Then
                            If dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath").substring(dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath").ToString.IndexOf("\") + 1).ToString.StartsWith(arrFolderList(0)) Then
                                Return True
                            End If
                        End If
                    End If
                    ' Once a row falls outside the remembered top-level folder, the No answer and
                    ' the folder list are reset so the next tree is prompted afresh.
                    Try
                        If arrFolderList IsNot Nothing Then
                            If dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath") <> "\File" Then
                                If Not dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath").substring(dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath").ToString.IndexOf("\") + 1).ToString.StartsWith(arrFolderList(0)) Then
                                    blnNo = False
                                    arrFolderList.Clear()
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' An empty arrFolderList makes arrFolderList(0) throw. That case also just
                        ' clears the No state.
                        blnNo = False
                    End Try
                End If
                ' Rows whose parent is "\File" are plain files and build no folders. They only
                ' reset the per-tree prompt state in the Else branch further down.
                If dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath") <> "\File" Then
                    ' The source is verified before anything is written. Import and scan check the
                    ' physical directory that holds SFilepath. In-application moves and copies
                    ' instead check that the source FolderID still exists in the database.
                    If dsFile.Tables("Container").Rows(intFolderIndex)("SFilepath").ToString = "" = False Then
                        If blnImport Or blnScan Then
                            If IsFileFolderPhysicallyExist(dsFile.Tables("Container").Rows(intFolderIndex)("SFilepath").ToString.Substring(0, dsFile.Tables("Container").Rows(intFolderIndex)("SFilepath").ToString.LastIndexOf("\"))) = False Then
                                Return False
                            End If
                        End If
                        If blnImport = False And blnScan = False Then
                            If IsFileFolderExist(dsFile.Tables("Container").Rows(intFolderIndex)("FolderID")) = False Then
                                Return False
                            End If
                        End If
                    End If
                    ' A leading backslash makes element 0 empty, so the loop starts at 1. Example:
                    ' "\Sales\North" splits into "", "Sales" and "North", giving iterations i=1
                    ' and i=2.
                    arrpar = dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath").ToString.Split("\")
                    For i = 1 To arrpar.Length - 1
                        If InStr(strDestPath, "\") Then
                            ' Names are matched case-insensitively under the current header
                            ' folder, ignoring deleted rows. The code treats the result "-1" as no
                            ' match.
                            strFlagID = objDB.cmdExecuteScalar("select FOLDERID from FOLDERSTRUCTURE where upper(FOLDERNAME) ='" & UCase(Replace(arrpar(i).ToString, "'", "''")) & "' and FOLDERHEADER ='" & Replace(strDestPath.ToString.Substring(strDestPath.LastIndexOf("\") + 1), "'", "''") & "' AND FOLDERDELETEFLAG='N'", False)
                        Else
                            strFlagID = objDB.cmdExecuteScalar("select FOLDERID from FOLDERSTRUCTURE where upper(FOLDERNAME) ='" & UCase(Replace(arrpar(i).ToString, "'", "''")) & "' and FOLDERHEADER ='" & Replace(strDestPath, "'", "''") & "' AND FOLDERDELETEFLAG='N'", False)
                        End If
                        ' A single Yes or No on profile properties applies only within one
                        ' top-level folder. When i=1 names a top-level folder not seen before,
                        ' strPPMsg is cleared so CheckProfileProperty asks again.
                        If strPPMsg = "No" Or strPPMsg = "Yes" Then
                            If arrPPFolder.Count <> 0 AndAlso i = 1 AndAlso Not arrPPFolder.Contains(arrpar(i)) Then
                                strPPMsg = ""
                            End If
                            blnSkip = False
                        End If
                        If strPPMsg = "" Then
                            CheckProfileProperty(intFolderIndex)
                        End If
                        ' CheckProfileProperty's answer is read back from strPPMsg. Cancel aborts
                        ' the whole operation but still returns True.
                        If strPPMsg = "Cancel" Then
                            blnCancel = True
                            Return True
                        End If
                        ' No or No All suppresses updates to existing folders for this row and
                        ' remembers the parent path in strParPath.
                        If strPPMsg = "No" Or strPPMsg = "No All" Then
                            blnSkip = True
                            strParPath = dsFile.Tables("Container").Rows(intFolderIndex)("ParentFolderPath")
                        End If

                        ' Missing folder branch. The top-level name is recorded in arrPPFolder so
                        ' later rows of the same tree keep the current profile answer.
                        If strFlagID = "-1" Then
                            If i = 1 Then
                                arrPPFolder.Add(arrpar(i).ToString.Trim())
                            End If
                            ' A new folder is created only when profile updates are allowed or the
                            ' user accepted them. Otherwise the segment is left uncreated and
                            ' strDestPath is not advanced.
                            If blnPPUpdate = True Or (strPPMsg = "Yes" Or strPPMsg = "Yes All") Then
                                arrFolderList.Add(arrpar(i).ToString.Trim())
                                If i = 1 Then
                                    If strDupMsg = "No" Then
                                        strDupMsg = ""
                                        blnNo = False
                                    End If
                                End If

                                ' A new folder ID is generated from the current maximum in
                                ' FOLDERSTRUCTURE, using prefix "FD" and width 10.
                                strFolmstr = GetMaxNo("FOLDERID", "FOLDERSTRUCTURE", "FD", 10)
                                arrColNames = New ArrayList
                                arrColValue = New ArrayList
                                ' Parameter names and values are added in matching order, because
                                ' NEWFOLDER receives them as two parallel lists.
                                arrColNames.Add("PRF")
                                arrColValue.Add(2)
                                arrColNames.Add("SEC")
                                arrColValue.Add(2)
                                arrColNames.Add("INTID")
                                arrColValue.Add(1)
                                arrColNames.Add("UID")
                                arrColValue.Add(strUserId)
                                arrColNames.Add("FID")
                                arrColValue.Add(strFolmstr.Trim)
                                arrColNames.Add("FHEAD")
                                ' FHEAD is the parent folder ID, which is the last segment of
                                ' strDestPath, or the whole value when it has no backslash.
                                If InStr(strDestPath, "\") Then
                                    arrColValue.Add(strDestPath.Substring(strDestPath.LastIndexOf("\") + 1))
                                Else
                                    arrColValue.Add(strDestPath)
                                End If
                                arrColNames.Add("FNAME")
                                arrColValue.Add(arrpar(i))
                                arrColNames.Add("FDELFLG")
                                arrColValue.Add(0)
                                arrColNames.Add("FDESC")
                                ' For drag, copy or cut, the description is copied from the source
                                ' folder of the same name. Import and scan without those modes use
                                ' the row's fileDesc.
                                If (blnImport Or blnScan) OrElse blnDragOrCopy = True OrElse strCutorCopy Is Nothing = False Then
                                    If blnDragOrCopy = True OrElse (strCutorCopy Is Nothing = False And blnImport = False) Then
                                        strsour = dsFile.Tables("Container").Rows(intFolderIndex)("SFilepath")
                                        If strsour.LastIndexOf("\") <> -1 Then
                                            ' The source folder ID is the 10 characters just
                                            ' before the last backslash of SFilepath. Example:
                                            ' "\Root\ABCDEFGHIJ\x.doc" has its last backslash at
                                            ' index 16, so Mid starts at 1-based position 7 and
                                            ' yields "ABCDEFGHIJ". This matches the Substring form
                                            ' used in the Else branch.
                                            strsour = Mid(strsour.ToString, strsour.LastIndexOf("\") - 10 + 1, 10)
                                        End If
                                        strFolderDesc = objDB.cmdExecuteScalar("select FOLDERDESC from FOLDERSTRUCTURE where upper(FOLDERNAME) ='" & UCase(Replace(arrpar(i).ToString, "'", "''")) & "' and FOLDERID ='" & Replace(strsour.Trim, "'", "''") & "' AND FOLDERDELETEFLAG='N'", False)
                                        ' If the source has no such folder and the row has no
                                        ' description, the value becomes "". The comparison below
                                        ' then falls back to fileDesc, which is also "".
                                        If strFolderDesc = "-1" Then
                                            If dsFile.Tables("Container").Rows(intFolderIndex)("fileDesc") = "" Then strFolderDesc = ""
                                        End If
                                        ' The source folder's description wins only when one was
                                        ' found and it differs from fileDesc. Otherwise fileDesc
                                        ' is stored.
                                        If strFolderDesc.Trim <> "-1" And strFolderDesc.Trim <> dsFile.Tables("Container").Rows(intFolderIndex)("fileDesc") Then
                                            arrColValue.Add(strFolderDesc)
                                        Else
                                            arrColValue.Add(dsFile.Tables("Container").Rows(intFolderIndex)("fileDesc"))
                                        End If
                                    Else
                                        arrColValue.Add(dsFile.Tables("Container").Rows(intFolderIndex)("fileDesc"))
                                    End If
                                Else
                                    If blnImport = False And blnScan = False Then
                                        strsour = dsFile.Tables("Container").Rows(intFolderIndex)("SFilepath")
                                        If strsour.LastIndexOf("\") <> -1 Then
                                            strsour = strsour.Substring(strsour.LastIndexOf("\") - 10, 10)
                                        End If
                                        strFolderDesc = objDB.cmdExecuteScalar("select FOLDERDESC from FOLDERSTRUCTURE where upper(FOLDERNAME) ='" & UCase(Replace(arrpar(i).ToString, "'", "''")) & "' and FOLDERID ='" & Replace(strsour.Trim, "'", "''") & "' AND FOLDERDELETEFLAG='N'", False)
                                        If strFolderDesc = "-1" Then
                                            If dsFile.Tables("Container").Rows(intFolderIndex)("fileDesc") = "" Then strFolderDesc = ""
                                        End If
                                        If strFolderDesc.Trim <> "-1" And strFolderDesc.Trim <> dsFile.Tables("Container").Rows(intFolderIndex)("fileDesc") Then
                                            arrColValue.Add(strFolderDesc)
                                        Else
                                            arrColValue.Add(dsFile.Tables("Container").Rows(intFolderIndex)("fileDesc"))
                                        End If
                                    End If
                                End If
                                ' NEWFOLDER is called, then the modified date is stamped. After
                                ' that the new ID is appended to strDestPath, so the next path
                                ' segment is created beneath this folder.
                                objDB.storeProcedureNonQuery("NEWFOLDER", arrColNames, arrColValue)
                                UpdateModifyDate(strFolmstr.Trim())
                                strDestPath = strDestPath + "\" + strFolmstr.ToString
                                arrColNames.Clear()
                                arrColValue.Clear()

                                ' For a fresh, non-duplicate tree, every flag assigned to the
                                ' source folder (strsour) is copied onto the new folder.
                                If blnDupFolder = False Then
                                    dsFlag = New DataSet
                                    objDB.cmdDataset("Select * from FlagAssign where FOLDERID = '" & Replace(strsour, "'", "''") & "'", dsFlag, "Flag")
                                    For j = 0 To dsFlag.Tables(0).Rows.Count - 1
                                        objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & Replace(dsFlag.Tables(0).Rows(j).Item(0).ToString, "'", "''") & "','" & Replace(strFolmstr.Trim, "'", "''") & "',Null)", Nothing, Nothing)
                                    Next
                                End If
                            End If
                        Else
                            ' Existing folder branch. The folder is reused rather than created,
                            ' and only its contents may be overwritten.
                            If i = 1 Then
                                arrPPFolder.Add(arrpar(i).ToString.Trim())
                            End If
                            If blnPPUpdate = True Or (strPPMsg = "Yes" Or strPPMsg = "Yes All") Then

                                'Start: Setting the Current Folder Selected Tree Depth 
                                If strDestPath.Substring(strDestPath.LastIndexOf("\") + 1) <> strFlagID Then
                                    ' The existing ID is appended unless strDestPath already ends
                                    ' with it. This keeps the header correct for the next segment.
                                    strDestPath = strDestPath + "\" + strFlagID
                                End If
                                'End: Setting the Current Folder Selected Tree Depth 

                                If arrFolderList.Count = 0 Then
                                    ' The first existing folder met starts a new duplicate tree.
                                    ' Any earlier Yes or No overwrite answer is cleared so the
                                    ' dialog is shown for it.
                                    arrFolderList.Add(arrpar(i).ToString)
                                    blnDupFolder = True
                                    blnSkip = False
                                    If strDupMsg = "Yes" Or strDupMsg = "No" Then
                                        strDupMsg = ""
                                        blnNo = False
                                        blnCancel = False
                                    End If
                                Else
                                    ' A name already in arrFolderList was handled earlier in this
                                    ' tree, so no new prompt is shown.
                                    If arrFolderList.Contains(arrpar(i).ToString) Then
                                        blnDupFolder = True
                                        blnSkip = True
                                    Else
                                        ' A top-level name (arrpar(1)) not yet in the list means a
                                        ' different tree. Only Yes or No answers are reset, while
                                        ' sticky answers such as Yes All keep blnSkip True and no
                                        ' prompt is shown.
                                        If arrFolderList.Contains(arrpar(1).ToString) = False Then
                                            blnDupFolder = True
                                            If strDupMsg = "Yes" Or strDupMsg = "No" Then
                                                strDupMsg = ""
                                                blnNo = False
                                                blnCancel = False
                                                blnSkip = False
                                            Else
                                                blnSkip = True
                                            End If
                                        End If
                                        arrFolderList.Add(arrpar(i).ToString)
                                    End If
                                End If

                                ' The overwrite prompt appears only when no answer is pending, the
                                ' folder is a duplicate, and it is not being skipped.
                                If strDupMsg = "" And blnDupFolder = True And blnSkip = False Then
                                    If IsCheckOut(strFlagID) = False Then
                                        ' frmOverwrite is shown modally. Its outcome is read
                                        ' afterwards from the shared strDupMsg, and blnOWRights is
                                        ' cleared before it opens.
                                        objFldDel = New frmOverwrite(strFlagID, "1", 1, 0)
                                        blnOWRights = False
                                        objFldDel.ShowDialog()
                                        ' No stops processing the rest of this path and sets
                                        ' blnNo. Later rows under the same top-level folder are
                                        ' then skipped by the check at the start of the method.
                                        If strDupMsg = "No" Then
                                            If blnOuttoIn Then
                                                arrNotDeleted.Add(Path.GetDirectoryName(dsFile.Tables("Container").Rows(intFolderIndex)("SFilepath").ToString))
                                            End If
                                            blnNo = True
                                            Exit For
                                        ElseIf strDupMsg = "Cancel" Then
                                            If blnOuttoIn Then
                                                ' On Cancel during an outside-to-inside move, every
                                                ' remaining row from this one to the end is recorded
                                                ' in arrNotDeleted. File rows record their full path
                                                ' and folder rows record their directory, so those
                                                ' sources are kept.
                                                For j = intFolderIndex To dsFile.Tables("Container").Rows.Count - 1
                                                    If dsFile.Tables("Container").Rows(j)("ParentFolderPath").ToString = "\File" Then
                                                        arrNotDeleted.Add(dsFile.Tables("Container").Rows(j)("SFilepath").ToString)
                                                    Else
                                                        arrNotDeleted.Add(Path.GetDirectoryName(dsFile.Tables("Container").Rows(j)("SFilepath").ToString))
                                                    End If

                                                Next
                                            End If

                                            blnCancel = True
                                            Exit For
                                        End If
                                    Else
                                        ' A checked-out folder cannot be overwritten. The folder
                                        ' name is shown with message A94 and the operation is
                                        ' cancelled.
                                        XtraMessageBox.Show("The folder '" & arrpar(i) & Message("A94"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        blnCancel = True
                                        Exit For
                                    End If
                                End If

                                ' After a Yes or Yes All, the existing folder is refreshed in
                                ' place. strPar is the directory of the previous row's source, or
                                ' "" for the first row or an empty path.
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Then
                                    If intFolderIndex = 0 Then
                                        strPar = ""
                                    Else
                                        If dsFile.Tables("Container").Rows(intFolderIndex - 1)("SFilePath") = "" Then
                                            strPar = ""
                                        Else
                                            strPar = Path.GetDirectoryName(dsFile.Tables("Container").Rows(intFolderIndex - 1)("SFilePath"))
                                        End If
                                    End If
                                    Dim strpic As String = "*"
                                    ' The block runs whenever strPar differs from the literal "*".
                                    If strPar <> strpic Then
                                        If blnImport = False Then
                                            ' Outside import, the description comes from the
                                            ' source folder. Its ID is the 10 characters before
                                            ' the last backslash of column 12 of the row. INDEXFLG
                                            ' is set to 'N' and the modified date uses the server
                                            ' clock.
                                            strFolderDesc = objDB.cmdExecuteScalar("select FOLDERDESC from FOLDERSTRUCTURE where FOLDERID ='" & Replace(dsFile.Tables("CONTAINER").Rows(intFolderIndex)(12).ToString.Substring(dsFile.Tables("CONTAINER").Rows(intFolderIndex)(12).ToString.LastIndexOf("\") - 10, 10), "'", "''") & "'", False)
                                            objDB.cmdExecuteNonQuery("Update folderstructure set  INDEXFLG='N', FOLDERDESC='" & Replace(strFolderDesc.ToString.Trim, "'", "''") & "', FOLDERMODIFIEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy HH:mm:ss") & "' where folderid ='" & Replace(strFlagID, "'", "''") & "'", Nothing, Nothing)
                                            ' Unless a new version is being created, the source
                                            ' folder's flag is carried over. It is inserted when
                                            ' the target has no FLAGASSIGN row, and otherwise
                                            ' replaces the target's flag. "-1" means the source
                                            ' has no flag, so nothing is changed.
                                            If blnDupFolder = True And blnCreateVersion = False Then

                                                strFlag = objDB.cmdExecuteScalar("Select FlagID from FLAGASSIGN WHERE FOLDERID = '" & Replace(dsFile.Tables("CONTAINER").Rows(intFolderIndex)(12).ToString.Substring(dsFile.Tables("CONTAINER").Rows(intFolderIndex)(12).ToString.LastIndexOf("\") - 10, 10), "'", "''") & "'", False)

                                                If strFlag <> "-1" Then
                                                If objDB.cmdExecuteScalar("Select count(*) from FLAGASSIGN where Folderid ='" & Replace(strFlagID, "'", "''") & "'", False) = 0 Then
                                                    objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & Replace(strFlag, "'", "''") & "','" & Replace(strFlagID, "'", "''") & "',Null)", Nothing, Nothing)
                                                Else
                                                    objDB.cmdExecuteScalar("Update FlagAssign set FlagID ='" & Replace(strFlag, "'", "''") & "' where Folderid = '" & Replace(strFlagID, "'", "''") & "'", False)
                                                End If
                                                End If

                                            End If
                                        Else
                                            ' On import the description comes from the row's
                                            ' fileDesc, because there is no source folder record.
                                            objDB.cmdExecuteNonQuery("Update folderstructure set  INDEXFLG='N', FOLDERDESC='" & Replace(dsFile.Tables("Container").Rows(intFolderIndex)("fileDesc").ToString, "'", "''") & "', FOLDERMODIFIEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy HH:mm:ss") & "' where folderid ='" & Replace(strFlagID, "'", "''") & "'", Nothing, Nothing)
                                        End If
                                    End If
                                    ' Import and scan replace the folder's profile list entirely:
                                    ' existing rows are deleted, then each row of the
                                    ' "FOLDERPROFILE" table is inserted.
                                    If blnImport = True Or blnScan = True Then
                                        objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where FOLDERID='" & Replace(strFlagID, "'", "''") & "'", Nothing, Nothing)
                                        For intRow = 0 To dsFile.Tables("FOLDERPROFILE").Rows.Count - 1
                                            objDB.cmdExecuteNonQuery("Insert into FOLDERPROFILE values('" & Replace(strFlagID, "'", "''") & "','" & Replace(dsFile.Tables("FOLDERPROFILE").Rows(intRow).Item("ProfileID").ToString, "'", "''") & "','" & Replace(dsFile.Tables("FOLDERPROFILE").Rows(intRow).Item("DefaultProfile").ToString, "'", "''") & "')", Nothing, Nothing)
                                        Next
                                        ' Flags are cleared on import or scan overwrite unless a
                                        ' version is being created.
                                        If blnCreateVersion = False Then
                                            objDB.cmdExecuteNonQuery("Delete from FLAGASSIGN where FOLDERID ='" & Replace(strFlagID, "'", "''") & "'", Nothing, Nothing)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Else
                    ' A file row closes the current folder tree. Single-use answers are cleared,
                    ' while Yes All persists across trees.
                    If strDupMsg <> "Yes All" Then
                        blnDupFolder = False
                        strDupMsg = ""
                        blnNo = False
                    End If
                    ' Single Yes or No profile answers are cleared the same way, while Yes All and
                    ' No All are kept.
                    If strPPMsg = "Yes" Or strPPMsg = "No" Then
                        strPPMsg = ""
                    End If
                End If
                ' Reached both after processing a folder path and after a file row.
                Return True
            End If
            ' The destination folder no longer exists or is deleted. The user is informed, the
            ' operation is marked cancelled, and the status-scan flag is cleared.
            XtraMessageBox.Show(Message("A103"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            blnCancel = True

            If blnStatusScan Then
                blnStatusScan = False
            End If
            Return True

        Catch ex As Exception
            ' Errors are logged and optionally shown, then rethrown so the caller can stop the
            ' batch.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            ' Runs on every exit path, including the early Return statements.
            arrColNames = Nothing
            arrColValue = Nothing
        End Try

    End Function

End Class
End Namespace
