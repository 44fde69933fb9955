' Records audit events, carries file flag assignments across to a copied or moved file, and
' registers a copied, moved, imported or scanned file in the database. The work is driven by
' shared state rather than parameters: blnImport, blnScan, blnDupFile, blnCreateVersion,
' blnDragOrCopy, blnFlagDragCopy and strCutorCopy pick the branch, while dsFile's Container,
' FileProperties and DestinationFolder tables, strDestPath and strMaxFileID supply the data.
' DuplicateFileUpdate first copies or moves the physical file with COPY_CUT_VERSION4 and only then
' calls the NEWFILE stored procedure. The event and flag routines log and swallow errors, while
' DuplicateFileUpdate logs and then rethrows.
Imports System.IO
Imports DVPIPE
Imports OpenDialog
Imports System.Threading.Thread
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class clsFile

#Region "Event And Flag update in DB"
    ''' <summary>
    ''' Writes audit entries for one transfer, one entry against the source id and one against the
    ''' destination id. The shared flags decide which events are written. Neither this function nor
    ''' Flag_File_Folder assigns a return value, so callers always receive Nothing.
    ''' </summary>
    Public Shared Function EVENT_File_Folder(ByVal srcId As String, ByVal destId As String, ByVal Operation As String)
        Try
            Dim temp As String = Operation
            ' The operation name is compared in upper case, so "copy" and "Copy" both match. Any
            ' name other than IMPORT, COPY or CUT writes no event.
            Select Case temp.ToUpper()
                Case "IMPORT"
                    ' Import is checked before scan, so when both flags are set only the Import
                    ' event is written. When neither flag is set, nothing is recorded.
                    If blnImport = True Then
                        AddEvent(destId, AuditEvent.Import, -1)
                    ElseIf blnScan = True Then
                        AddEvent(destId, AuditEvent.Scan, 2)
                    End If
                Case "COPY"
                    ' A copy always logs a Copy event against the source, whatever happens to the
                    ' destination.
                    AddEvent(srcId, AuditEvent.Copy, 2)
                    ' For a duplicate with versioning on, no destination event is written. For a
                    ' duplicate being overwritten, the destination gets an Overwrite event. A file
                    ' that is not a duplicate is logged on the destination as an Import.
                    If blnDupFile Then 'IF THE FILE TO BE COPIED IS DUPLICATE FILE
                        If blnCreateVersion = False Then
                            AddEvent(destId, AuditEvent.Overwrite, -1)
                        End If
                    Else
                        AddEvent(destId, AuditEvent.Import, 2)
                    End If
                Case "CUT"
                    ' A cut follows the same destination rules as a copy, but logs a Move event
                    ' against the source instead of Copy.
                    AddEvent(srcId, AuditEvent.Move, 2)
                    If blnDupFile Then 'IF THE FILE TO BE COPIED IS DUPLICATE FILE
                        If blnCreateVersion = False Then
                            AddEvent(destId, AuditEvent.Overwrite, -1)
                        End If
                    Else
                        AddEvent(destId, AuditEvent.Import, 2)
                    End If
            End Select
        Catch ex As Exception
            ' The exception is logged, shown only when show_error is set, and then swallowed, so
            ' the caller carries on as if the events were written.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Brings the destination file's FLAGASSIGN rows into line with the source file after a
    ''' transfer. An import changes no flags, and neither does a duplicate when a new version is
    ''' being created.
    ''' </summary>
    Public Shared Function Flag_File_Folder(ByVal srcId As String, ByVal destId As String, ByVal Operation As String)
        Try
            Dim tempStr As String
            ' The IMPORT case is empty, so imported files keep whatever flags they already have.
            Select Case Operation.ToUpper
                Case "IMPORT"
                Case "COPY"
                    If blnDupFile Then 'IF THE FILE TO BE COPIED IS DUPLICATE FILE 
                        If blnCreateVersion = False Then
                            ' Doubling each single quote keeps an id inside the SQL string
                            ' literal; for example, O'Neil becomes O''Neil. The destination's old
                            ' flags are removed first, so the copy step below does not leave them
                            ' mixed with the source's flags.
                            tempStr = "DELETE from FLAGASSIGN WHERE FILEID='" + Replace(destId, "'", "''") + "'"
                            objDB.cmdExecuteNonQuery(tempStr, Nothing, Nothing, Nothing, Nothing) 'DELETE THE FLAGS OF THE ORIGINAL FILE
                            ' INSERT ... SELECT adds one row for each flag on the source, using
                            ' the same flagid and the destination id. The source keeps its own
                            ' rows.
                            tempStr = "insert into flagassign (flagid, fileid) select flagid," & "'" & Replace(destId, "'", "''") & "'" & "  from flagassign where fileid=" & "'" & Replace(srcId, "'", "''") & "'"
                            objDB.cmdExecuteNonQuery(tempStr, Nothing, Nothing, Nothing, Nothing) 'COPY THE FLAGS FROM ORGNL FILE TO DUPLICATE FILE
                        End If
                    Else 'IF THE FILE TO BE COPIED IS NOT DUPLICATE FILE
                        ' A copy that is not a duplicate has no existing destination flags to
                        ' clear, so the source flags are copied straight across.
                        tempStr = "insert into flagassign (flagid, fileid) select flagid," & "'" & Replace(destId, "'", "''") & "'" & "  from flagassign where fileid=" & "'" & Replace(srcId, "'", "''") & "'"
                        objDB.cmdExecuteNonQuery(tempStr, Nothing, Nothing, Nothing, Nothing) 'COPY THE FLAGS FROM ORGNL FILE TO COPIED FILE
                    End If
                Case "CUT"
                    If blnDupFile Then 'IF THE FILE TO BE COPIED IS DUPLICATE FILE
                        If blnCreateVersion = False Then
                            ' An overwritten duplicate drops its own flags first. Without this
                            ' step, the UPDATE below would leave the destination holding both its
                            ' old flags and the source's flags.
                            tempStr = "DELETE from FLAGASSIGN WHERE FILEID='" + Replace(destId, "'", "''") + "'"
                            objDB.cmdExecuteNonQuery(tempStr, Nothing, Nothing, Nothing, Nothing)
                            ' A cut moves the rows instead of copying them: every source flag row
                            ' is re-pointed to the destination id, so the source is left with
                            ' none.
                            tempStr = "update flagassign set fileid='" + Replace(destId, "'", "''") + "' where fileid=" & "'" & Replace(srcId, "'", "''") & "'"
                            objDB.cmdExecuteNonQuery(tempStr, Nothing, Nothing, Nothing, Nothing) 'UPDATE THE FLAG
                        End If
                    Else
                        ' A cut that is not a duplicate has nothing to clear, so the source's flag
                        ' rows are simply re-pointed.
                        tempStr = "update flagassign set fileid='" + Replace(destId, "'", "''") + "' where fileid=" & "'" & Replace(srcId, "'", "''") & "'"
                        objDB.cmdExecuteNonQuery(tempStr, Nothing, Nothing, Nothing, Nothing) 'UPDATE THE FLAG
                    End If
            End Select
        Catch ex As Exception
            ' Errors are logged and optionally shown, then swallowed, just as in
            ' EVENT_File_Folder.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

#End Region

#Region "DELETE AND CREATE NEW FILE IN DB"

    ''Updates data if dupicate file found and versioning enabled
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Shared Function DuplicateFileUpdate(ByVal intFileIndex As Integer) As Boolean
        Dim objArrParam As System.Collections.ArrayList
        Dim objArrValue As System.Collections.ArrayList
        Dim objArrParamDir As System.Collections.ArrayList
        Dim objArrParamType As System.Collections.ArrayList
        Dim objArrValType As System.Collections.ArrayList
        Dim objArrParamLen As System.Collections.ArrayList
        Dim strOldFileID As String
        Dim drFileMetaData() As DataRow
        Dim intLenthImage As Double
        Dim strSrcFilePath As String
        Dim strPropertyIDs As String
        Dim drPR As DataRow

        Try
            ' The source file's stored name is its file id. For example, a SFilePath of
            ' C:\Temp\F123.pdf gives strOldFileID "F123", which is later sent as SRCFLID.
            strOldFileID = CType(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath"), String)
            strOldFileID = Path.GetFileNameWithoutExtension(strOldFileID)
            'If user drags the file then its always a copy operation
            If (blnDragOrCopy = True AndAlso blnFlagDragCopy = True) OrElse strCutorCopy.ToUpper = "COPY" OrElse blnScan = True OrElse blnImport = True Then
                If COPY_CUT_VERSION4(CStr(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")), strDestPath & "\" & strMaxFileID, intFileIndex) = False Then
                    ' A failed copy or move shows a message and skips the database registration
                    ' below.
                    XtraMessageBox.Show(Message("A154"))
                    Return False
                End If
            ElseIf (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse strCutorCopy.ToUpper = "CUT" Then
                ' A drag without the copy flag, or an explicit CUT, moves the file through the
                ' same helper but reports failure with a different message.
                If COPY_CUT_VERSION4(CStr(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")), strDestPath & "\" & strMaxFileID, intFileIndex) = False Then
                    XtraMessageBox.Show(Message("A155"))
                    Return False
                End If
            End If

            strSrcFilePath = dsFile.Tables("Container").Rows(intFileIndex)("SFilePath").ToString
            ' Gathers this file's metadata rows from FileProperties by matching on the source
            ' path. Quotes are doubled so a path containing an apostrophe still forms a valid
            ' filter expression.
            drFileMetaData = dsFile.Tables("FileProperties").Select("SFilePath = '" & Replace(strSrcFilePath, "'", "''") & "'")

            ' The lists are parallel. Each parameter appends exactly one entry to the name, value,
            ' direction, type and length lists, and the order must stay aligned for the stored
            ' procedure call. objArrValType is created but never filled, so it is passed empty.
            objArrParam = New System.Collections.ArrayList
            objArrValue = New System.Collections.ArrayList
            objArrParamDir = New System.Collections.ArrayList
            objArrValType = New System.Collections.ArrayList
            objArrParamType = New System.Collections.ArrayList
            objArrParamLen = New System.Collections.ArrayList

            ''Parameter Name
            objArrParam.Add("OPERATION")
            ' The OPERATION value follows the same precedence as the transfer above: import first,
            ' then scan, then copy, then cut.
            If blnImport = True Then
                objArrValue.Add("IMPORT")
            ElseIf blnScan Then
                objArrValue.Add("SCAN")
            Else
                If (blnDragOrCopy = True AndAlso blnFlagDragCopy = True) OrElse strCutorCopy.ToUpper = "COPY" Then
                    objArrValue.Add("COPY")
                ElseIf (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse strCutorCopy.ToUpper = "CUT" Then
                    objArrValue.Add("CUT")

                End If
            End If

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.VarChar)
            objArrParamLen.Add(10)

            ''Parameter Name
            objArrParam.Add("FILE_STATUS")
            ' With versioning off, the destination record is overwritten. With versioning on, a
            ' new version is requested.
            If blnCreateVersion = False Then
                objArrValue.Add("OVERWRITE")
            Else
                objArrValue.Add("NEWVERSION")
            End If

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.VarChar)
            objArrParamLen.Add(10)

            ''Parameter Name
            objArrParam.Add("SRCFLID")
            objArrValue.Add(strOldFileID)
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(10)

            'Parameter Name
            objArrParam.Add("FID")

            ' InStr returns a nonzero position when a backslash is present, which counts as True.
            ' The text after the last backslash becomes FID; for example, C:\Store\ABC gives
            ' "ABC". A path with no backslash is sent unchanged.
            If InStr(strDestPath, "\") Then
                objArrValue.Add(strDestPath.Substring(strDestPath.ToString.LastIndexOf("\") + 1))
            Else
                objArrValue.Add(strDestPath) 'DESTINATION PATH
            End If

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(10)

            ''Parameter Name
            objArrParam.Add("FNAME")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("filename"))
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.NVarChar)
            objArrParamLen.Add(255)

            ''Parameter Name
            objArrParam.Add("FDESC")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("fileDESC"))
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.NVarChar)
            objArrParamLen.Add(500)

            ''Parameter Name
            objArrParam.Add("FSIZE")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("fileSize"))
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Float)
            objArrParamLen.Add(8)

            'Parameter Name
            objArrParam.Add("UID")
            objArrValue.Add(strUserId) 'USER ID
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(6)


            'Parameter Name
            objArrParam.Add("vernote")
            ' An overwrite keeps the version note stored on the Container row, while a new version
            ' takes the shared strVersionNote.
            If blnCreateVersion = False Then
                objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("versionnote")) 'VERSION NOTES
            Else
                objArrValue.Add(strVersionNote)
            End If

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.NVarChar)
            objArrParamLen.Add(255)


            'Parameter Name
            objArrParam.Add("THUMBNAIL")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("thumbnail"))
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.VarBinary)
            ' The declared length of the thumbnail is its byte count, or 0 when the column is
            ' DBNull.
            If dsFile.Tables("Container").Rows(intFileIndex)("thumbnail") IsNot DBNull.Value Then
                intLenthImage = CType(dsFile.Tables("Container").Rows(intFileIndex)("thumbnail"), Byte()).Length
            Else
                intLenthImage = 0
            End If

            objArrParamLen.Add(intLenthImage)


            'Parameter Name
            objArrParam.Add("NOTES")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("Notes"))

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.NVarChar)
            ' The Notes length follows the actual text; for example, "abc" gives a length of 3,
            ' and DBNull gives 0.
            If IsDBNull(dsFile.Tables("Container").Rows(intFileIndex)("Notes")) Then
                objArrParamLen.Add(0)
            Else
                objArrParamLen.Add(dsFile.Tables("Container").Rows(intFileIndex)("Notes").ToString.Length)
            End If

            'Parameter Name
            objArrParam.Add("LINKTO")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("LinkTo")) 'LINK TO PARAMETER
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(10)

            'Parameter Name
            objArrParam.Add("PAGECOUNT")
            ' A missing page count is sent as 0, not as DBNull.
            objArrValue.Add(IIf(IsDBNull(dsFile.Tables("Container").Rows(intFileIndex)("PageCount")) = True, 0, dsFile.Tables("Container").Rows(intFileIndex)("PageCount"))) 'PAGECOUNT PARAMETER
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Int)
            objArrParamLen.Add(4)

            'Parameter Name
            objArrParam.Add("OCRFLAG")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("OCR_FLAG")) 'OCR PARAMETER
            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.SmallInt)
            objArrParamLen.Add(2)

            'Parameter Name
            objArrParam.Add("SECTIONID")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("SECTIONID"))

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(10)

            'Parameter Name
            objArrParam.Add("SEID")
            ' SEID, ATID and the audit inheritance flag all come from the first DestinationFolder
            ' row, so that table must hold at least one row or this step throws.
            objArrValue.Add(dsFile.Tables("DestinationFolder").Rows(0)("SecurityId").ToString)

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(10)
            'Parameter Name
            objArrParam.Add("ATID")
            ' Both branches apply the same rule. When the destination folder has AUDITINHERIT set,
            ' its AuditId is used; otherwise the fixed id "AT00000001" is sent.
            If blnImport = True Or blnScan = True Then
                If CType(dsFile.Tables("DestinationFolder").Rows(0)("AUDITINHERIT"), Boolean) = True Then
                    objArrValue.Add(dsFile.Tables("DestinationFolder").Rows(0)("AuditId").ToString) 'AUDITID  
                Else
                    objArrValue.Add("AT00000001") 'AUDITID                       
                End If
            Else
                If CType(dsFile.Tables("DestinationFolder").Rows(0)("AUDITINHERIT"), Boolean) = True Then
                    objArrValue.Add(dsFile.Tables("DestinationFolder").Rows(0)("AuditId").ToString) 'AUDITID  
                Else
                    objArrValue.Add("AT00000001") 'AUDITID                       
                End If
            End If

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(10)


            'Parameter Name
            objArrParam.Add("USERPROFILEDECISION")
            objArrValue.Add(strUPDecision)

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(10)


            'Parameter Name
            objArrParam.Add("PROFILEID")
            objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("Profid"))

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(6)


            'Parameter Name
            objArrParam.Add("PROPERTYIDS")

            ' Property ids are joined with a trailing comma after each one; for example, two rows
            ' P1 and P2 give "P1,P2,". With no metadata rows, DBNull is sent.
            If drFileMetaData.Count > 0 Then
                'data will be inserted in PROPERTYIDS and PROPERTYVALS if metadata for file exists in dsFile
                strPropertyIDs = String.Empty
                For Each drPR In drFileMetaData
                    strPropertyIDs = strPropertyIDs & drPR("propertyid") & ","
                Next
                objArrValue.Add(strPropertyIDs)
            Else
                'no insertion happens if metadata does not exist
                objArrValue.Add(DBNull.Value)
            End If

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.VarChar)
            objArrParamLen.Add(1000)
            'Parameter Name

            objArrParam.Add("PROPERTYVALS")

            If drFileMetaData.Count > 0 Then
                Dim strPropertyVals As String = String.Empty
                Dim strTmp As String = String.Empty
                'data will be inserted in PROPERTYIDS and PROPERTYVALS if metadata for file exists in dsFile
                For Each drPR In drFileMetaData
                    ' Each trimmed value is followed by the Š separator, and strTmp collects one
                    ' separator per row. If the two strings are equal, every value was blank and
                    ' DBNull is sent. For example, blank and "A" give "ŠAŠ", which differs from
                    ' "ŠŠ", so that string is sent.
                    strPropertyVals = strPropertyVals & drPR("PropertyValue").ToString.Trim & "Š"
                    strTmp = strTmp & "Š"
                Next
                If strTmp = strPropertyVals Then
                    'no insertion happens if metadata does not exist
                    objArrValue.Add(DBNull.Value)
                Else
                    objArrValue.Add(strPropertyVals)
                End If
            Else
                'no insertion happens if metadata does not exist
                objArrValue.Add(DBNull.Value)
            End If

            ''Parameter Type
            objArrParamDir.Add(1)
            objArrParamType.Add(Data.SqlDbType.VarChar)
            objArrParamLen.Add(1000)


            ' Import, scan, copy and cut all send the same three timestamps from the Container
            ' row. If none of these applies, no date parameters are added at all.
            If blnImport = True Or blnScan = True Then

                'Parameter Name
                objArrParam.Add("CREATEDDATE")
                objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILECREATEDDATE"))
                ''Parameter Type
                objArrParamDir.Add(1)
                objArrParamType.Add(Data.SqlDbType.DateTime)
                objArrParamLen.Add(8)

                'Parameter Name
                objArrParam.Add("MODIFIEDDATE")
                objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEMODIFIEDDATE"))
                ''Parameter Type
                objArrParamDir.Add(1)
                objArrParamType.Add(Data.SqlDbType.DateTime)
                objArrParamLen.Add(8)

                'Parameter Name
                objArrParam.Add("ACCESSEDDATE")
                objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEACCESSEDDATE"))
                ''Parameter Type
                objArrParamDir.Add(1)
                objArrParamType.Add(Data.SqlDbType.DateTime)
                objArrParamLen.Add(8)
            Else
                If (blnDragOrCopy = True AndAlso blnFlagDragCopy = True) OrElse strCutorCopy.ToUpper = "COPY" Then
                    'Parameter Name
                    objArrParam.Add("CREATEDDATE")
                    objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILECREATEDDATE"))
                    ''Parameter Type
                    objArrParamDir.Add(1)
                    objArrParamType.Add(Data.SqlDbType.DateTime)
                    objArrParamLen.Add(8)

                    'Parameter Name
                    objArrParam.Add("MODIFIEDDATE")
                    objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEMODIFIEDDATE"))
                    ''Parameter Type
                    objArrParamDir.Add(1)
                    objArrParamType.Add(Data.SqlDbType.DateTime)
                    objArrParamLen.Add(8)

                    'Parameter Name
                    objArrParam.Add("ACCESSEDDATE")
                    objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEACCESSEDDATE"))
                    ''Parameter Type
                    objArrParamDir.Add(1)
                    objArrParamType.Add(Data.SqlDbType.DateTime)
                    objArrParamLen.Add(8)

                ElseIf (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse strCutorCopy.ToUpper = "CUT" Then
                    'Parameter Name
                    objArrParam.Add("CREATEDDATE")
                    objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILECREATEDDATE"))
                    ''Parameter Type
                    objArrParamDir.Add(1)
                    objArrParamType.Add(Data.SqlDbType.DateTime)
                    objArrParamLen.Add(8)

                    'Parameter Name
                    objArrParam.Add("MODIFIEDDATE")
                    objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEMODIFIEDDATE"))
                    ''Parameter Type
                    objArrParamDir.Add(1)
                    objArrParamType.Add(Data.SqlDbType.DateTime)
                    objArrParamLen.Add(8)

                    'Parameter Name
                    objArrParam.Add("ACCESSEDDATE")
                    objArrValue.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEACCESSEDDATE"))
                    ''Parameter Type
                    objArrParamDir.Add(1)
                    objArrParamType.Add(Data.SqlDbType.DateTime)
                    objArrParamLen.Add(8)
                End If
            End If


            'Parameter Name
            objArrParam.Add("FILEID")
            ' FILEID carries the new id strMaxFileID. It is the only parameter with direction 3,
            ' which is InputOutput, so the procedure can both read it and write it back.
            objArrValue.Add(strMaxFileID)

            ''Parameter Type
            objArrParamDir.Add(3)
            objArrParamType.Add(Data.SqlDbType.Char)
            objArrParamLen.Add(10)

            ' Runs NEWFILE with all the parameters built above, then clears the lists once the
            ' call has finished.
            objDB.storeProcedureNonQuery("NEWFILE", objArrParam, objArrValue, objArrParamDir, objArrValType, objArrParamType, objArrParamLen)
            objArrParam.Clear()
            objArrValue.Clear()
            objArrParamDir.Clear()
            objArrValType.Clear()
            objArrParamType.Clear()
            objArrParamLen.Clear()

        Catch ex As Exception
            ' Unlike the event and flag routines, this function logs the error, optionally shows
            ' it, and then rethrows it, so a failed registration reaches the caller.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try
    End Function

#End Region

End Class
End Namespace
