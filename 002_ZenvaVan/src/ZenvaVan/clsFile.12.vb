' Inserts one row of the shared "Container" table as a new file record through the "NEWFILE"
' stored procedure, after first checking that the source exists, asking about profile properties
' and duplicates, and limiting the path length. Class-level state drives every step. The flags
' blnImport, blnScan, blnDragOrCopy and blnFlagDragCopy and the string strCutorCopy choose the
' operation. The answers held in strPPMsg and strDupFileMsg outlive the call, so one answer can
' steer later rows. Rows that are not done are recorded in dsNotDoneFileFolders and arrNotDeleted.
' The new id comes back in strMaxFileID, and copy and cut operations then move the source to
' strDestPath plus that id.
#Region " Imports "

Imports System.Text.ASCIIEncoding
Imports GalbeRio
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports DVPIPE
Imports System.Security.Principal
Imports System.Data.SqlClient
Imports DocsVaultApp
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports System.Configuration
#End Region

Namespace ZenvaVan
Partial Public Class clsFile

#Region " Module Level Variables "

#End Region


#Region "Insert File"
    ''' <summary>
    ''' Returns False only when the row was not done and was recorded as such. True covers an
    ''' inserted row, an updated duplicate, a skipped empty, "EF" or declined row, and a request to
    ''' stop the batch, so callers must read blnCancel rather than the return value to know whether
    ''' to stop.
    ''' </summary>
    Private Shared Function InsertFile(ByVal intFileIndex As Integer) As Boolean
        Try
            ' These six lists describe the stored-procedure parameters in parallel: entry i of
            ' each list is the name, value, size flag, returned value, SqlDbType and SQL length of
            ' the same parameter, so an Add to one list without the matching Adds to the others
            ' shifts every later parameter.
            Dim strListOpe As New ArrayList
            Dim strListVal As New ArrayList
            Dim intListType As New ArrayList
            Dim strListRet As New ArrayList
            Dim intListSize As New ArrayList
            Dim intListSQL As New ArrayList
            Dim drrAnnoSelects As DataRow()
            Dim DataSize As Double
            Dim strSPFile, strComponent As String
            Dim arrSPFile As String()
            Dim strFileExtension As String
            Dim drNewRow As DataRow
            Dim strDestDesc As String
            ' A row with an empty FileName, or with FileFolder "EF", skips all work and reaches
            ' the final Else, which returns True.
            If dsFile.Tables("Container").Rows(intFileIndex)("FileName") <> "" AndAlso dsFile.Tables("Container").Rows(intFileIndex)("FileFolder") <> "EF" Then
                ' For import or scan the source is a path on disk, checked by SFilePath; a missing
                ' one is logged with its reason and the row returns False.
                If blnImport = True Or blnScan = True Then
                    If (IsFileFolderPhysicallyExist(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath").ToString) = False) Then
                        drNewRow = dsNotDoneFileFolders.Tables(0).NewRow
                        drNewRow(0) = dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString
                        drNewRow(1) = "file does not exist"
                        dsNotDoneFileFolders.Tables(0).Rows.Add(drNewRow)
                        arrNotDeleted.Add(dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString)
                        Return False
                    End If
                End If

                ' For copy or cut the source is checked by FileID instead; a missing file is
                ' logged and its path and path segments are added to arrNotDeleted.
                If blnImport = False And blnScan = False Then
                    If (IsFileFolderExist(dsFile.Tables("Container").Rows(intFileIndex)("FileID").ToString) = False) Then
                        arrNotDeleted.Add(dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString)
                        Dim drFile As DataRow
                        drFile = dsNotDoneFileFolders.Tables(0).NewRow
                        drFile(0) = dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString
                        drFile(1) = "file does not exist"
                        dsNotDoneFileFolders.Tables(0).Rows.Add(drFile)
                        ' Rebuilds the path without its extension so the segments match ids, e.g.
                        ' "A\B\C.txt" becomes "A\B\C" and splits into "A", "B" and "C".
                        Dim strFilePath As String = System.IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString()) & "\" & System.IO.Path.GetFileNameWithoutExtension(dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString())
                        Dim arrTemp As String() = strFilePath.Split("\")
                        Dim count As String
                        For Each count In arrTemp
                            ' The Contains check keeps arrNotDeleted free of repeats when several
                            ' missing files share parent segments.
                            If arrNotDeleted.Contains(count) = False Then
                                arrNotDeleted.Add(count)
                            End If
                        Next

                        Return False
                    End If
                End If
                ' strPPMsg may still hold the answer from an earlier row. Empty, "No" or "Yes"
                ' leads to Continue1, where the profile check runs again, and any other non-empty
                ' answer jumps to Continue2 and skips it.
                If Not strPPMsg = "" Then
                    If strPPMsg = "No" Then
                        GoTo Continue1
                    ElseIf strPPMsg = "Yes" Then
                        GoTo Continue1
                    Else
                        GoTo Continue2
                    End If
                End If
Continue1:
                ' Shortcut files are never checked for profile properties; upper-casing the
                ' extension makes ".lnk" match as well.
                If Not (System.IO.Path.GetExtension(dsFile.Tables("Container").Rows(intFileIndex)("FileName")).ToUpper = ".LNK") Then
                    CheckProfileProperty(intFileIndex)
                    ' CheckProfileProperty leaves its answer in strPPMsg: "Cancel" sets blnCancel
                    ' so the caller stops, and "No" or "No All" skips this file without inserting;
                    ' both return True.
                    If strPPMsg = "Cancel" Then
                        blnCancel = True
                        Return True
                    ElseIf strPPMsg = "No" Or strPPMsg = "No All" Then
                        Return True
                    End If
                End If
Continue2:
                ' DuplicateFile receives the file name, the destination folder id (the text after
                ' the last backslash of strDestPath, or all of it when there is none, since
                ' LastIndexOf then gives -1), the index and the row; on True the answer in
                ' strDupFileMsg decides what happens.
                If CType(DuplicateFile(CType(dsFile.Tables("Container").Rows(intFileIndex)("FileName").ToString, String), strDestPath.ToString.Substring(strDestPath.LastIndexOf("\") + 1), intFileIndex, dsFile.Tables("Container").Rows(intFileIndex)), Boolean) = True Then
                    If strDupFileMsg = "Yes" Or strDupFileMsg = "Yes All" Then
                        ' "Yes" is cleared so the next duplicate asks again, while "Yes All" is
                        ' kept so later duplicates are handled without a prompt.
                        If strDupFileMsg = "Yes" Then
                            strDupFileMsg = ""
                        End If
                        blnDupFile = True
                        ' With blnBypass the row returns True before any rights check or update.
                        If blnBypass = True Then
                            Return True
                        End If
                        'Checking CreateVersionRight
                        If blnCreateVersion = True Then
                            If FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, strMaxFileID, Nothing) = True Then
                                'RIGHT CREATEVERSION
                                DuplicateFileUpdate(intFileIndex)
                            Else
                                blnGlbCheckRights = False
                            End If
                        Else
                            'Checking OverWriteAndDeleteRight
                            If (FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strMaxFileID, Nothing)) Then
                                'RIGHT OVERWRITEANDDELETE
                                DuplicateFileUpdate(intFileIndex)
                            Else
                                blnGlbCheckRights = False
                            End If
                        End If

                        ' A duplicate ends here: DuplicateFileUpdate handles the existing record
                        ' and no new row is inserted through NEWFILE.
                        blnStatusScan = True
                        blnNo = False
                        Return True
                    ElseIf strDupFileMsg = "No" Or strDupFileMsg = "Cancel" Then
                        ' "No" and "Cancel" both leave this file undone; "Cancel" records more of
                        ' the batch, but it does not set blnCancel.
                        blnStatusScan = False
                        If strDupFileMsg = "Cancel" Then
                            If blnOuttoIn = True Then
                                ' With blnOuttoIn a cancel marks every remaining row, from this
                                ' index to the end. Rows whose parent is "\File" are recorded by
                                ' their own path and the others by their directory.
                                For j As Integer = intFileIndex To dsFile.Tables("Container").Rows.Count - 1
                                    If dsFile.Tables("Container").Rows(j)("ParentFolderPath").ToString = "\File" Then
                                        arrNotDeleted.Add(dsFile.Tables("Container").Rows(j)("SFilepath").ToString)
                                    Else
                                        arrNotDeleted.Add(Path.GetDirectoryName(dsFile.Tables("Container").Rows(j)("SFilepath").ToString))
                                    End If
                                Next

                            Else
                                ' Otherwise each segment of this row's path is recorded once, and
                                ' segments beginning "FL" lose their extension, e.g. "X\FL12.doc"
                                ' records "X" and "FL12".
                                Dim arrTemp As String() = dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString.Split("\")

                                Dim count As String
                                For Each count In arrTemp
                                    If count.StartsWith("FL") Then
                                        count = IO.Path.GetFileNameWithoutExtension(count)
                                    End If
                                    If arrNotDeleted.Contains(count) = False Then
                                        arrNotDeleted.Add(count)
                                    End If
                                Next
                            End If
                        ElseIf strDupFileMsg = "No" Then
                            ' "No" records only this row: by full path with blnOuttoIn, or by its
                            ' segments, trimmed the same way, otherwise.
                            If blnOuttoIn = True Then
                                arrNotDeleted.Add(dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString)
                            Else
                                Dim arrTemp As String() = dsFile.Tables("Container").Rows(intFileIndex)("SFilepath").ToString.Split("\")

                                Dim count As String
                                For Each count In arrTemp
                                    If count.StartsWith("FL") Then
                                        count = IO.Path.GetFileNameWithoutExtension(count)
                                    End If
                                    If arrNotDeleted.Contains(count) = False Then
                                        arrNotDeleted.Add(count)
                                    End If
                                Next
                            End If
                        End If

                        ' Cleared so the next duplicate prompts again; False tells the caller this
                        ' row was not done.
                        strDupFileMsg = ""
                        Return False
                    End If
                Else
                    blnDupFile = False
                End If

            ' Reached only when there is no duplicate, or when the profile or duplicate prompts
            ' did not end the call.
            blnStatusScan = True
            'Check path length
            If InStr(strDestPath, "\") Then
                Dim arr1 As String() = GetPath(strDestPath.Substring(strDestPath.ToString.LastIndexOf("\") + 1), "N").Split(">")
                If (arr1(1) & "\" & dsFile.Tables("Container").Rows(intFileIndex)("filename")).Length > 256 Then
                    XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnCancel = True
                    Return True
                End If
            Else
                ' With no backslash, only GetPath's second part is measured, without the file
                ' name, and blnStatusScan is also reset before stopping.
                Dim arr1 As String() = GetPath(strDestPath, "N").Split(">")
                If arr1(1).Length > 256 Then
                    XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnCancel = True
                    blnStatusScan = False
                    Return True
                End If
            End If
            'End, Check path length
            strSPFile = dsFile.Tables("Container").Rows(intFileIndex)("SFilePath").ToString
            ' Picks this file's property rows; single quotes are doubled so a path containing an
            ' apostrophe does not break the Select filter expression.
            drrAnnoSelects = dsFile.Tables("FileProperties").Select("SFilePath = '" & Replace(strSPFile, "'", "''") & "'")

            '******************* Insert most of file properties into database *******************
            strListOpe.Add("OPERATION")
            ' Import wins over scan, and scan over copy or cut. A drag is COPY with
            ' blnFlagDragCopy and CUT without it, and otherwise strCutorCopy decides.
            If blnImport = True Then
                strListVal.Add("IMPORT")
            ElseIf blnScan = True Then
                strListVal.Add("SCAN")
            Else
                If blnDragOrCopy AndAlso blnFlagDragCopy Then
                    strListVal.Add("COPY")
                ElseIf Not blnDragOrCopy AndAlso strCutorCopy.ToUpper() = "COPY" Then
                    strListVal.Add("COPY")
                ElseIf blnDragOrCopy AndAlso Not blnFlagDragCopy Then
                    strListVal.Add("CUT")
                ElseIf strCutorCopy.ToUpper() = "CUT" Then
                    strListVal.Add("CUT")
                End If
            End If
            ' intListSize is 1 for every input parameter here; only FILEID below uses a different
            ' flag.
            intListSize.Add(1)
            intListType.Add(SqlDbType.VarChar)
            intListSQL.Add(10)

            strListOpe.Add("FILE_STATUS")
            strListVal.Add("NEWFILE")
            intListSize.Add(1)
            intListType.Add(SqlDbType.VarChar)
            intListSQL.Add(10)

            strListOpe.Add("SRCFLID")

            ' SRCFLID is null for import and scan, and otherwise is the source's file name without
            ' extension, e.g. "FL12" from "X\FL12.doc".
            If blnImport = True Or blnScan = True Then
                strListVal.Add(DBNull.Value)
            Else
                strListVal.Add(Path.GetFileNameWithoutExtension(strSPFile))
            End If
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(10)

            strListOpe.Add("FID")
            ' FID is the destination folder id, taken the same way as for DuplicateFile above.
            If InStr(strDestPath, "\") Then
                strListVal.Add(strDestPath.Substring(strDestPath.ToString.LastIndexOf("\") + 1))
            Else
                strListVal.Add(strDestPath)
            End If
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(10)

            strListOpe.Add("FNAME")
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("filename"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.NVarChar)
            intListSQL.Add(255)

            strListOpe.Add("FDESC")
            strDestDesc = String.Empty
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("fileDESC"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.NVarChar)
            intListSQL.Add(500)

            strListOpe.Add("FSIZE")
            ' FSIZE is passed as Float with length 8, whatever the column's own type.
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("fileSize"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.Float)
            intListSQL.Add(8)

            strListOpe.Add("UID")
            strListVal.Add(strUserId)
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(6)

            strListOpe.Add("vernote")
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("versionnote"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.NVarChar)
            intListSQL.Add(255)

            strListOpe.Add("THUMBNAIL")
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("thumbnail"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.VarBinary)

            ' The THUMBNAIL length is the byte count of the stored array, e.g. 2048 for a
            ' 2048-byte image, and 0 when the value is null.
            If (dsFile.Tables("Container").Rows(intFileIndex)("thumbnail") IsNot DBNull.Value) Then
                DataSize = (CType(dsFile.Tables("Container").Rows(intFileIndex)("thumbnail"), Byte())).Length
            Else
                DataSize = 0
            End If
            intListSQL.Add(DataSize)

            strListOpe.Add("NOTES")
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("Notes"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.NVarChar)

            ' The NOTES length is the character count of the text, or 0 when it is null.
            If IsDBNull(dsFile.Tables("Container").Rows(intFileIndex)("Notes")) Then
                intListSQL.Add(0)
            Else
                intListSQL.Add(dsFile.Tables("Container").Rows(intFileIndex)("Notes").ToString.Length)
            End If


            strListOpe.Add("LINKTO")
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("LinkTo"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(10)

            strListOpe.Add("PAGECOUNT")
            ' A null page count is sent as 0, so PAGECOUNT is never null.
            strListVal.Add(IIf(IsDBNull(dsFile.Tables("Container").Rows(intFileIndex)("PageCount")) = True, 0, dsFile.Tables("Container").Rows(intFileIndex)("PageCount")))
            intListSize.Add(1)
            intListType.Add(SqlDbType.Int)
            intListSQL.Add(4)

            strListOpe.Add("OCRFLAG")
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("OCR_FLAG"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.SmallInt)
            intListSQL.Add(2)

            strListOpe.Add("SECTIONID")
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("SECTIONID"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(10)

            strListOpe.Add("SEID")
            ' Security always comes from the first DestinationFolder row, so the new file takes
            ' the destination folder's security id.
            strListVal.Add(dsFile.Tables("DestinationFolder").Rows(0)("SecurityId").ToString)
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(10)

            strListOpe.Add("ATID")
            ' ATID is the destination's AuditId when AUDITINHERIT is true, and otherwise the fixed
            ' id "AT00000001"; the import/scan branch and the other branch apply the same rule.
            If blnImport = True Or blnScan = True Then
                If dsFile.Tables("DestinationFolder").Rows(0)("AUDITINHERIT") Then
                    strListVal.Add(dsFile.Tables("DestinationFolder").Rows(0)("AuditId").ToString)
                Else
                    strListVal.Add("AT00000001")
                End If
            Else
                If dsFile.Tables("DestinationFolder").Rows(0)("AUDITINHERIT") Then
                    strListVal.Add(dsFile.Tables("DestinationFolder").Rows(0)("AuditId").ToString)
                Else
                    strListVal.Add("AT00000001")
                End If
            End If
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(10)

            strListOpe.Add("USERPROFILEDECISION")
            strListVal.Add(strUPDecision)
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(10)

            strListOpe.Add("PROFILEID")
            strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("ProfId"))
            intListSize.Add(1)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(6)

            strListOpe.Add("PROPERTYIDS")
            ' Joins the property ids with a trailing comma, e.g. "P1,P2,", or sends null when the
            ' file has no property rows.
            If drrAnnoSelects.Count > 0 Then
                Dim dr As DataRow
                Dim strPropertyId As String = String.Empty
                For Each dr In drrAnnoSelects
                    strPropertyId = strPropertyId & dr("propertyid") & ","
                Next
                strListVal.Add(strPropertyId)
            Else
                strListVal.Add(DBNull.Value)
            End If
            intListSize.Add(1)
            intListType.Add(SqlDbType.VarChar)
            intListSQL.Add(1000)

            strListOpe.Add("PROPERTYVALS")
            If drrAnnoSelects.Count > 0 Then
                Dim dr As DataRow
                Dim strPropertyValue As String = String.Empty
                Dim strPropertyValue1 As String = String.Empty
                For Each dr In drrAnnoSelects
                    ' Each trimmed value is followed by "Š" as a separator, while
                    ' strPropertyValue1 gathers only the same number of separators.
                    strPropertyValue = strPropertyValue & dr("PropertyValue").ToString.Trim & "Š"
                    strPropertyValue1 = strPropertyValue1 & "Š"
                Next
                ' Equal strings mean every value was blank after trimming, e.g. "" and " " both
                ' give "ŠŠ", so null is sent; "A" and "" give "AŠŠ", which is sent.
                If strPropertyValue1 = strPropertyValue Then
                    strListVal.Add(DBNull.Value)
                Else
                    strListVal.Add(strPropertyValue)
                End If
            Else
                strListVal.Add(DBNull.Value)
            End If
            intListSize.Add(1)
            intListType.Add(SqlDbType.VarChar)
            intListSQL.Add(1000)

            ' Import and scan send all three source dates. Copy sends a null CREATEDDATE but keeps
            ' the modified and accessed dates, and cut keeps all three.
            If blnImport = True Or blnScan = True Then
                strListOpe.Add("CREATEDDATE")
                strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILECREATEDDATE"))
                intListSize.Add(1)
                intListType.Add(SqlDbType.DateTime)
                intListSQL.Add(8)

                strListOpe.Add("MODIFIEDDATE")
                strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEMODIFIEDDATE"))
                intListSize.Add(1)
                intListType.Add(SqlDbType.DateTime)
                intListSQL.Add(8)

                strListOpe.Add("ACCESSEDDATE")
                strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEACCESSEDDATE"))
                intListSize.Add(1)
                intListType.Add(SqlDbType.DateTime)
                intListSQL.Add(8)
            Else
                If blnDragOrCopy AndAlso blnFlagDragCopy Then
                    strListOpe.Add("CREATEDDATE")
                    strListVal.Add(DBNull.Value)
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                    strListOpe.Add("MODIFIEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEMODIFIEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                    strListOpe.Add("ACCESSEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEACCESSEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)
                ElseIf Not blnDragOrCopy AndAlso strCutorCopy.ToUpper() = "COPY" Then
                    strListOpe.Add("CREATEDDATE")
                    strListVal.Add(DBNull.Value)
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                    strListOpe.Add("MODIFIEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEMODIFIEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                    strListOpe.Add("ACCESSEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEACCESSEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                ElseIf blnDragOrCopy AndAlso Not blnFlagDragCopy Then
                    strListOpe.Add("CREATEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILECREATEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                    strListOpe.Add("MODIFIEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEMODIFIEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                    strListOpe.Add("ACCESSEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEACCESSEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)
                ElseIf strCutorCopy.ToUpper() = "CUT" Then
                    strListOpe.Add("CREATEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILECREATEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                    strListOpe.Add("MODIFIEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEMODIFIEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)

                    strListOpe.Add("ACCESSEDDATE")
                    strListVal.Add(dsFile.Tables("Container").Rows(intFileIndex)("FILEACCESSEDDATE"))
                    intListSize.Add(1)
                    intListType.Add(SqlDbType.DateTime)
                    intListSQL.Add(8)
                End If
            End If

            ' FILEID is added with size flag 3 and a null value; after the call the first entry of
            ' strListRet is read as the new file's id.
            strListOpe.Add("FILEID")
            strListVal.Add(DBNull.Value)
            intListSize.Add(3)
            intListType.Add(SqlDbType.Char)
            intListSQL.Add(10)

            objDB.storeProcedureNonQuery("NEWFILE", strListOpe, strListVal, intListSize, strListRet, intListType, intListSQL)
            ' strMaxFileID is shared state. It names the moved file and the checkout update below,
            ' and it is also what the rights checks above pass on later rows.
            strMaxFileID = strListRet(0).ToString
            ' Clears every list after the call so the parallel lists start empty again.
            strListOpe.Clear()
            strListVal.Clear()
            intListSize.Clear()
            strListRet.Clear()
            intListType.Clear()
            intListSQL.Clear()
            'If managechkout setting is enable and based on user preferance if chk to start  the checkout is 
            'set then copy fileid to checkoutlist and set checkin/checkout flag = 1

            'For ManageCheckout through Importfilefolder
            If blnAddinsCheckOut = True Then
                ' With add-in checkout on, an imported file is marked checked out to the current
                ' user; quotes in both values are doubled for the SQL text.
                If blnImport = True Then
                    objDB.cmdExecuteNonQuery("Update container set Checkoutflg =1,checkoutby ='" & Replace(strUserId, "'", "''") & "' where fileid ='" & Replace(strMaxFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                End If
            End If

            strComponent = dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")
            strComponent = Path.GetFileNameWithoutExtension(strComponent)

            ' Copy and cut move the source to strDestPath plus "\" plus the new id. A failure
            ' shows A154 for a copy and A155 for a cut, but the insert is kept and the row still
            ' returns True; imports never move anything here.
            If (blnDragOrCopy AndAlso blnFlagDragCopy) Then
                If Not blnImport Then
                    If COPY_CUT_VERSION4(CStr(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")), strDestPath + "\" + strMaxFileID, intFileIndex) = False Then
                        XtraMessageBox.Show(Message("A154"))
                    End If
                End If
            ElseIf (Not blnDragOrCopy AndAlso strCutorCopy IsNot Nothing AndAlso strCutorCopy.ToUpper() = "COPY") Then
                If Not blnImport Then
                    If COPY_CUT_VERSION4(CStr(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")), strDestPath + "\" + strMaxFileID, intFileIndex) = False Then
                        XtraMessageBox.Show(Message("A154"))
                    End If
                End If
            ElseIf (blnDragOrCopy AndAlso Not blnFlagDragCopy) Then
                If Not blnImport Then
                    If COPY_CUT_VERSION4(CStr(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")), strDestPath + "\" + strMaxFileID, intFileIndex) = False Then
                        XtraMessageBox.Show(Message("A155"))
                    End If
                End If
            ElseIf (strCutorCopy IsNot Nothing AndAlso strCutorCopy.ToUpper() = "CUT") Then
                If Not blnImport Then
                    If COPY_CUT_VERSION4(CStr(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")), strDestPath + "\" + strMaxFileID, intFileIndex) = False Then
                        XtraMessageBox.Show(Message("A155"))
                    End If
                End If
            End If
            Return True
        Else : Return True
        End If
        Catch ex As Exception
            ' Write the error log and Throws the exception
            WriteLog(ex.ToString())
            ' Logs the full exception text, shows it when show_error is set, and rethrows it so
            ' the caller sees the failure.
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try
    End Function

#End Region

End Class
End Namespace
