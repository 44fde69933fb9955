' Registers one row of the "Container" table in the shared dsFile dataset as a new file record
' under the destination folder named by the last segment of strDestPath. It checks that the source
' exists (on disk for import or scan, in the database otherwise), asks about profile properties
' and duplicates through shared answer strings (strPPMsg, strDupMsg), and checks the path length
' before calling the NEWFILE stored procedure. It then copies profile properties. For an
' in-program copy or cut it also transfers the stored version, writes audit events and copies flag
' assignments. It returns False only when the source is missing and True otherwise, setting
' blnCancel when the caller should stop the batch; the shared flags persist between calls.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports OpenDialog.OpenDialog
Imports System
Imports System.IO
Imports System.Collections
Imports System.Data

Namespace DranoLia
Partial Public Class clsFile
    ''' <summary>
    ''' Shared, so it outlasts each call; while False, a plain "Yes" to the duplicate prompt applies
    ''' to one file only.
    ''' </summary>
    Private Shared blnDupFolder As Boolean       'True if Yes or Yes All for duplicate folder message
    Private Shared Function InsertFile(ByVal intFileIndex As Integer) As Boolean
        Dim objParam, objPValue As ArrayList
        Dim ProfileReader As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim strFileFolder As String
        Dim strArrStr() As String
        Dim i As Integer
        Dim ds1, ds2 As DataSet
        Try
            'If parent folder is not exist, skip the file

            If dsFile.Tables("Container").Rows(intFileIndex).Item("FileName") <> "" Then


                ' Import and scan rows carry a disk path in SFilePath, while other rows refer to
                ' an existing record by FileID. A False result means the row was skipped because
                ' its source is gone.
                If MainModule.blnImport Or blnScan Then
                    If IsFileFolderPhysicallyExist(dsFile.Tables("Container").Rows(intFileIndex).Item("SFilePath").ToString) = False Then
                        Return False
                    End If
                Else
                    If IsFileFolderExist(dsFile.Tables("Container").Rows(intFileIndex).Item("FileID").ToString) = False Then  '==== if file not exists
                        Return False
                    End If
                End If

                'CHECK THE PROFILE PROPERTY IN TARGET FOLDER
                If strPPMsg = "" AndAlso System.IO.Path.GetExtension(dsFile.Tables("Container").Rows(intFileIndex).Item("FileName")).ToUpper <> ".LNK" Then
                    ' Once strPPMsg holds an answer, this check is skipped for later files, since
                    ' nothing here clears it. Shortcut (.LNK) files are never checked.
                    Call CheckProfileProperty(intFileIndex)

                    ' Cancel and No both return True without inserting; only Cancel also sets
                    ' blnCancel so the caller stops.
                    If strPPMsg = "Cancel" Then
                        blnCancel = True
                        Return True
                    ElseIf strPPMsg = "No" Or strPPMsg = "No All" Then
                        Return True
                    End If
                End If
                ' The destination folder ID passed here is the text after the last backslash of
                ' strDestPath.
                If DuplicateFile(dsFile.Tables("Container").Rows(intFileIndex).Item("FileName").ToString, strDestPath.ToString.Substring(strDestPath.LastIndexOf("\") + 1), intFileIndex) Then
                    'Check whether file is duplicate or not
                    If strDupMsg = "Yes" Or strDupMsg = "Yes All" Then
                        ' Clearing a single "Yes" makes the next duplicate prompt again, while
                        ' "Yes All" stays set for the rest of the batch.
                        If strDupMsg = "Yes" And blnDupFolder = False Then
                            strDupMsg = ""
                        End If
                        blnDupFile = True
                        ' A duplicate updates the existing record instead of inserting a new one,
                        ' so the insertion steps below are not reached.
                        DuplicateFileUpdate(intFileIndex)
                        blnStatusScan = True
                        blnNo = False
                        If blnAddinsCheckOut = True Then
                            If blnImport Then
                                objDB.cmdExecuteNonQuery("Update container set Checkoutflg ='1',checkoutby ='" & Replace(strUserId, "'", "''") & "' where fileid ='" & Replace(strMaxFileID, "'", "''") & "'", Nothing, Nothing)
                            End If
                        End If
                        Return True
                    ElseIf strDupMsg = "No" Or strDupMsg = "Cancel" Then
                        blnStatusScan = False
                        If strDupMsg = "Cancel" Then
                            blnCancel = True
                            If MainModule.blnOuttoIn Then
                                ' On Cancel during a cut into the program, every remaining row
                                ' from this index on is added to arrNotDeleted. A row whose parent
                                ' folder path is "\File" adds its own path, and any other row adds
                                ' its containing directory.
                                For i = intFileIndex To dsFile.Tables("Container").Rows.Count - 1
                                    If dsFile.Tables("Container").Rows(i).Item("ParentFolderPath").ToString = "\File" Then
                                        arrNotDeleted.Add(dsFile.Tables("Container").Rows(i).Item("SFilepath").ToString)
                                    Else
                                        arrNotDeleted.Add(System.IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(i).Item("SFilepath").ToString))
                                    End If
                                Next
                            End If
                        ElseIf strDupMsg = "No" Then
                            blnNo = True
                            If MainModule.blnOuttoIn Then ' for cutfile case when duplicate file present
                                arrNotDeleted.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("SFilepath").ToString)
                            End If
                        End If
                        ' strDupMsg is cleared so the next duplicate asks again.
                        strDupMsg = ""  'since user response from duplicate file msg is No or Cancel, reset strDupMsg
                        Return True
                    End If
                Else
                    blnDupFile = False  'if file not duplicate
                End If
                blnStatusScan = True

                ' GetPath's result must contain ">" or strArrStr(1) throws. For example, a
                ' 240-character folder path plus "\" plus a 15-character name gives 256, which is
                ' over 250, so message A99 is shown and the batch is cancelled. The else branch
                ' measures only the folder path, without the file name.
                If InStr(strDestPath, "\", vbBinaryCompare) Then
                    strArrStr = GetPath(strDestPath.Substring(strDestPath.ToString.LastIndexOf("\") + 1), "N").Split(">")
                    If (strArrStr(1) & "\" & dsFile.Tables("Container").Rows(intFileIndex).Item("filename")).Length > 250 Then
                        Call XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnCancel = True
                        Return True
                    End If
                Else
                    strArrStr = GetPath(strDestPath, "N").Split(">")
                    If strArrStr(1).Length > 250 Then
                        Call XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnCancel = True
                        blnStatusScan = False
                        Return True
                    End If
                End If
                'get new fileid

                strMaxFileID = GetMaxNo("FILEID", "CONTAINER", "FL", 10)
                ' Parameter names and values are parallel lists matched by position, so each name
                ' Add must stay next to its value Add.
                objParam = New ArrayList
                objPValue = New ArrayList
                objParam.Add("FID")
                objPValue.Add(strMaxFileID)
                objParam.Add("FLID")
                If InStr(strDestPath, "\", vbBinaryCompare) Then
                    ' FLID is the destination folder ID, taken the same way as in the duplicate
                    ' check.
                    objPValue.Add(strDestPath.Substring(strDestPath.ToString.LastIndexOf("\") + 1))
                Else
                    objPValue.Add(strDestPath)
                End If
                objParam.Add("FNAME")
                objPValue.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("filename"))
                objParam.Add("FDESC")
                objPValue.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("filedesc"))
                objParam.Add("FSIZE")
                objPValue.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("fileSize"))
                objParam.Add("UID")
                objPValue.Add(strUserId)
                objParam.Add("vernote")
                objPValue.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("versionnote"))
                objParam.Add("THUMBNAIL")
                objPValue.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("thumbnail"))
                objParam.Add("NOTES")
                objPValue.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("Notes"))
                objParam.Add("LINKTO")
                objPValue.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("LinkTo"))
                objParam.Add("PAGECOUNT")
                ' A DBNull page count is sent as 0, while other nullable columns are passed
                ' through unchanged.
                objPValue.Add(IIf(IsDBNull(dsFile.Tables("Container").Rows(intFileIndex).Item("PageCount")) = True, 0, dsFile.Tables("Container").Rows(intFileIndex).Item("PageCount")))
                objParam.Add("OCRFLAG")
                objPValue.Add(dsFile.Tables("Container").Rows(intFileIndex).Item("OCR_FLAG"))

                objDB.storeProcedureNonQuery("NEWFILE", objParam, objPValue)
                ' The lists are cleared so they can be rebuilt for any later procedure call in
                ' this method.
                objParam.Clear()
                objPValue.Clear()


                Call UpdateModifyDate(strUserId)
                ' When checking out through the add-in on import, the new record is marked as
                ' checked out by the current user.
                If blnAddinsCheckOut = True Then
                    If blnImport Then
                        objDB.cmdExecuteNonQuery("Update container set Checkoutflg ='1',checkoutby ='" & Replace(strUserId, "'", "''") & "' where fileid ='" & Replace(strMaxFileID, "'", "''") & "'", Nothing, Nothing)
                    End If
                End If
                ' Import and scan take properties from the dataset's FileProfile table, inserting
                ' each of its rows under the new ID.
                If blnImport Or blnScan Then
                    'INSERT FILE PROPERTY
                    For i = 0 To dsFile.Tables("FileProfile").Rows.Count - 1
                        objDB.cmdExecuteNonQuery("Insert into FILEPROFILE values ('" & Replace(strMaxFileID.ToString, "'", "''") & "','" & Replace(dsFile.Tables("FILEPROFILE").Rows(i).Item("PROPERTYID").ToString, "'", "''") & "','" & Replace(dsFile.Tables("FILEPROFILE").Rows(i).Item("PROPERTYVALUE").ToString, "'", "''") & "','" & Replace(dsFile.Tables("FILEPROFILE").Rows(i).Item("PROFILEID").ToString, "'", "''") & "')", Nothing, Nothing)
                    Next
                    ' If both flags are set, the event is logged as Import.
                    If blnImport Then
                        AddEvent(strMaxFileID, AuditEvent.Import, False)
                    ElseIf blnScan Then
                        AddEvent(strMaxFileID, AuditEvent.Scan, False)
                    End If
                Else
                    ' An in-program transfer either copies the source file's properties
                    ' (blnPPUpdate) or assigns the general property set through
                    ' ASSIGN_GENERALPROPERTY.
                    If System.IO.Path.GetExtension(dsFile.Tables("Container").Rows(intFileIndex).Item("FileName")).ToUpper <> ".LNK" Then
                        If blnPPUpdate = True Then
                            ' Only the first ten characters of the row's FileID are used as the
                            ' source ID.
                            ProfileReader = objDB.cmdExecuteReader("select * from FILEPROFILE where FILEID ='" & Replace(dsFile.Tables("Container").Rows(intFileIndex).Item("FILEID").ToString.Substring(0, 10), "'", "''") & "'")
                            Do While ProfileReader.Read
                                objDB.cmdExecuteNonQuery("Insert into FILEPROFILE values ('" & Replace(strMaxFileID.ToString, "'", "''") & "','" & Replace(ProfileReader("PROPERTYID").ToString, "'", "''") & "','" & Replace(ProfileReader("PROPERTYVALUE").ToString, "'", "''") & "','" & Replace(ProfileReader("PROFILEID").ToString, "'", "''") & "')", Nothing, Nothing)
                            Loop
                            ' The reader is closed before the command is reused for the version
                            ' transfer and audit queries below.
                            ProfileReader.Close()
                        Else
                            objParam = New ArrayList
                            objPValue = New ArrayList
                            objParam.Add("FID")
                            objPValue.Add(strMaxFileID)
                            objDB.storeProcedureNonQuery("ASSIGN_GENERALPROPERTY", objParam, objPValue)
                            objParam.Clear()
                            objPValue.Clear()
                        End If

                    End If

                    ' The source file name without its extension serves as the old record's ID for
                    ' the audit and flag queries that follow.
                    strFileFolder = dsFile.Tables("Container").Rows(intFileIndex).Item("SFilePath")
                    strFileFolder = System.IO.Path.GetFileNameWithoutExtension(strFileFolder)
                    ' Copy applies to a drag with blnFlagDragCopy set, or to a non-drag operation
                    ' whose strCutorCopy is "COPY" (compared case-insensitively). The version goes
                    ' to strDestPath\newID; a failure shows A154 but the events are still written.
                    If (blnDragOrCopy = True AndAlso blnFlagDragCopy = True) OrElse (blnDragOrCopy = False AndAlso strCutorCopy IsNot Nothing AndAlso strCutorCopy.ToUpper = "COPY") Then
                        'COPY
                        If Copy_Version(dsFile.Tables("Container").Rows(intFileIndex).Item("SFilePath"), strDestPath & "\" & strMaxFileID, intFileIndex, "", "") = False Then
                            XtraMessageBox.Show(Message("A154"))
                        End If
                        AddEvent(strFileFolder, AuditEvent.Copy, False)
                        AddEvent(strMaxFileID, AuditEvent.Import, False)
                        ' Flags are copied only for a non-duplicate insert. The first column of
                        ' each FlagAssign row is reused, with Null in the middle column and the
                        ' new file ID last.
                        If blnDupFile = False Then
                            ds1 = New DataSet
                            objDB.cmdDataset("Select * from FlagAssign where fileid = '" & Replace(strFileFolder, "'", "''") & "'", ds1, "Flag")
                            For i = 0 To ds1.Tables(0).Rows.Count - 1
                                objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & Replace(ds1.Tables(0).Rows(i).Item(0).ToString, "'", "''") & "',Null,'" & Replace(strMaxFileID.ToString, "'", "''") & "')", Nothing, Nothing)
                            Next
                        End If
                    Else
                        ' Move applies to a drag without blnFlagDragCopy, or to strCutorCopy "CUT"
                        ' whatever blnDragOrCopy is. If neither test matches, no version is
                        ' transferred and no events are logged.
                        If (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse (strCutorCopy IsNot Nothing AndAlso strCutorCopy.ToUpper = "CUT") Then
                            'MOVE folder/file
                            If Move_Version(dsFile.Tables("Container").Rows(intFileIndex).Item("SFilePath"), strDestPath & "\" & strMaxFileID, intFileIndex, "", Nothing) = False Then
                                XtraMessageBox.Show(Message("A155"))
                            End If
                            AddEvent(strFileFolder, AuditEvent.Move, False)
                            ' The move is logged against the old ID first, and then that ID's
                            ' audit events are removed with PermanentAuditEventDel.
                            PermanentAuditEventDel(strFileFolder, "NA")
                            AddEvent(strMaxFileID, AuditEvent.Import, False)

                            If blnDupFile = False Then
                                ds2 = New DataSet
                                objDB.cmdDataset("Select * from FlagAssign where fileid = '" & Replace(strFileFolder, "'", "''") & "'", ds2, "Flag")
                                For i = 0 To ds2.Tables(0).Rows.Count - 1
                                    objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & Replace(ds2.Tables(0).Rows(i).Item(0).ToString, "'", "''") & "',Null,'" & Replace(strMaxFileID.ToString, "'", "''") & "')", Nothing, Nothing)
                                Next
                            End If
                        End If
                    End If
                    ' The shared command is disposed only on the in-program path.
                    objDB.fbCmd.Dispose()
                End If
                Return True
            Else
                ' A row with an empty FileName is treated as handled and nothing is inserted.
                Return True
            End If

        Catch ex As Exception
            ' The error is logged and optionally shown, then rethrown so the caller's batch sees
            ' the failure.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Throw ex
        End Try
    End Function
End Class
End Namespace
