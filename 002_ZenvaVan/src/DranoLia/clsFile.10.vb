Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class clsFile

    ''' <summary>
    ''' Shared by every method in the class, so it always holds whichever SQL text the most recent
    ''' assignment built; DuplicateFileUpdate and Copy_Version both overwrite it.
    ''' </summary>
    Private Shared sqlStr As String
    ''' <summary>
    ''' Updates the existing CONTAINER row named by strMaxFileID from row intFileIndex of dsFile's
    ''' Container table. It then records audit events, copies or moves version history according to
    ''' the import, scan, copy and cut flags, and rebuilds the target's FILEPROFILE rows. Any
    ''' exception is logged, shown when Show_Error is set, and rethrown.
    ''' </summary>
    Private Shared Function DuplicateFileUpdate(ByVal intFileIndex As Integer) As Boolean
        Try
            Dim daDesc As FbDataReader
            Dim datedate As DateTime
            Dim myfoldid As String
            Dim i As Integer
            Dim RowIndex As Int16
            Dim paramThumb1 As Byte()
            Dim strSrcPath As String
            ' Reads the target's creation date and version note before the update below overwrites
            ' them, so Copy_Version and Move_Version receive the earlier values. If several rows
            ' match, the last one wins; if none match, datedate stays the default DateTime and
            ' CurrentVnotes keeps its previous value.
            sqlStr = "select filecreateddate,versionnote from container where fileid = '" & strMaxFileID & "'"
            daDesc = objDB.cmdExecuteReader(sqlStr)
            While daDesc.Read
                datedate = daDesc("filecreateddate")
                ' A null version note becomes an empty string, so CurrentVnotes is never DBNull
                ' when it is passed on as a String.
                If IsDBNull(daDesc("Versionnote")) Then
                    CurrentVnotes = ""
                Else
                    CurrentVnotes = daDesc("versionnote")
                End If
            End While
            ' The reader is closed before any further command runs on objDB.
            daDesc.Close()
            daDesc = Nothing
            ' Paths starting with "FD" or "FL" reuse the thumbnail and page count already held in
            ' the dataset row; other paths get a fresh thumbnail from CreateThumbnail at WT by HT.
            ' If the stored thumbnail is null, paramThumb1 stays Nothing and i stays 0. A path
            ' shorter than two characters makes Substring throw, which reaches the Catch block.
            If dsFile.Tables("Container").Rows(intFileIndex)("SFilePath").ToString.Substring(0, 2) = "FD" Or dsFile.Tables("Container").Rows(intFileIndex)("SFilePath").ToString.Substring(0, 2) = "FL" Then
                If Not IsDBNull(dsFile.Tables("Container").Rows(intFileIndex)("Thumbnail")) Then
                    paramThumb1 = CType(dsFile.Tables("Container").Rows(intFileIndex)("Thumbnail"), Byte())
                    i = CInt(dsFile.Tables("Container").Rows(intFileIndex)("PageCount"))
                End If
            Else
                paramThumb1 = CreateThumbnail(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath"), WT, HT, i, 1)
            End If
            ' The two lists pair up by position: the name "blob_field" matches "@blob_field" in
            ' the update, and its value is the thumbnail bytes.
            Dim param2 As New ArrayList
            Dim blobparam As New ArrayList
            param2.Add("blob_field")
            blobparam.Add(paramThumb1)
            ' The target row is overwritten only when no version is being created. Its Notes are
            ' taken from the row whose fileid is the source file name without extension. A scalar
            ' result of "-1" is written as an empty string, and INDEXFLG is reset to 'N'.
            If blnCreateVersion = False Then
                strSrcPath = objDB.cmdExecuteScalar("Select Notes from container where fileid = '" & Replace(System.IO.Path.GetFileNameWithoutExtension(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")), "'", "''") & "'", False)
                ' Single quotes are doubled so the text can sit inside the SQL string literal.
                strSrcPath = Replace(strSrcPath, "'", "''")
                objDB.cmdExecuteNonQuery("Update CONTAINER set FILESIZE =" & dsFile.Tables("Container").Rows(intFileIndex)("FILESIZE").ToString & "," & " FILECREATEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "', FILEMODIFIEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "', FILEACCESSEDDATE = '" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'," & " filedesc='" & Replace(dsFile.Tables("Container").Rows(intFileIndex)("fileDesc"), "'", "''") & "'," & " Notes = '" & IIf(strSrcPath = "-1", "", strSrcPath) & "'," & " VERSIONOWNER = '" & strUserId & "',VERSIONNOTE = '" & Replace(dsFile.Tables("Container").Rows(intFileIndex)("versionnote"), "'", "''") & "'," & " INDEXFLG='N',OCR_FLAG =" & dsFile.Tables("Container").Rows(intFileIndex)("OCR_FLAG") & ", PageCount = " & i & ", thumbnail= @blob_field " & " where fileid = '" & strMaxFileID & "'", param2, blobparam)
            End If
            param2 = Nothing
            blobparam = Nothing
            ' The source's file id is the file name part of SFilePath, for example "FD\ABC123.pdf"
            ' gives "ABC123". Audit events for copy and move are recorded against it.
            myfoldid = dsFile.Tables("Container").Rows(intFileIndex)("SFilePath")
            myfoldid = System.IO.Path.GetFileNameWithoutExtension(myfoldid)
            ' Only the first matching branch runs, in the order import, scan, copy, cut. The copy
            ' test compares strCutorCopy with "Copy" case-sensitively, while the cut test
            ' uppercases it, so "cut" matches in any case. A drag without blnFlagDragCopy counts
            ' as a move.
            If blnImport = True Then
                ' For import and scan, an overwrite that is not a new version also clears every
                ' flag assigned to the target.
                AddEvent(strMaxFileID, AuditEvent.FileCreated, True)
                If blnCreateVersion = False Then
                    objDB.cmdExecuteNonQuery("Delete from FlagAssign where fileid = '" & strMaxFileID & "'", Nothing, Nothing)
                End If
            ElseIf blnScan Then
                AddEvent(strMaxFileID, AuditEvent.FileScanned, False)
                If blnCreateVersion = False Then
                    objDB.cmdExecuteNonQuery("Delete from FlagAssign where fileid = '" & strMaxFileID & "'", Nothing, Nothing)
                End If
            ElseIf (blnDragOrCopy AndAlso blnFlagDragCopy) OrElse (Not blnDragOrCopy AndAlso strCutorCopy = "Copy") Then
                ' The destination is passed as strDestPath\strMaxFileID with no extension;
                ' Copy_Version appends the source's extension itself.
                Copy_Version(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath"), strDestPath & "\" & strMaxFileID, intFileIndex, CurrentVnotes, CStr(datedate))
                AddEvent(myfoldid, AuditEvent.FileCopied, False)
                If blnCreateVersion = False Then
                    AddEvent(strMaxFileID, AuditEvent.FileModified, True)
                End If
            ElseIf (blnDragOrCopy AndAlso (blnFlagDragCopy = False)) OrElse (strCutorCopy.ToUpper = "CUT") Then
                Move_Version(dsFile.Tables("Container").Rows(intFileIndex)("SFilePath"), strDestPath & "\" & strMaxFileID, intFileIndex, CurrentVnotes, CStr(datedate))
                AddEvent(myfoldid, AuditEvent.FileModified, False)
                ' After a move, the source id is passed to PermanentAuditEventDel with "NA".
                PermanentAuditEventDel(myfoldid, "NA")
                If blnCreateVersion = False Then
                    AddEvent(strMaxFileID, AuditEvent.FileModified, True)
                End If
            End If
            ' The target's profile is always cleared first and then rebuilt: for import or scan
            ' from the dataset's FILEPROFILE table, otherwise from the source's stored profile or
            ' by the stored procedure.
            objDB.cmdExecuteNonQuery("Delete from FILEPROFILE where FILEID='" & strMaxFileID & "'", Nothing, Nothing)
            If (blnImport Or blnScan) Then
                ' The bound is cast to Int16 to match RowIndex, so a count above 32768 overflows
                ' and throws. With zero rows the bound is -1 and the loop is skipped.
                For RowIndex = 0 To CType(dsFile.Tables("FILEPROFILE").Rows.Count - 1, Int16)
                    objDB.cmdExecuteNonQuery("Insert into FILEPROFILE VALUES('" & strMaxFileID.ToString & "','" & dsFile.Tables("FILEPROFILE").Rows(RowIndex).Item("PROPERTYID").ToString & "', '" & Replace(dsFile.Tables("FILEPROFILE").Rows(RowIndex).Item("PROPERTYVALUE").ToString, "'", "''") & "','" & dsFile.Tables("FILEPROFILE").Rows(RowIndex).Item("PROFILEID").ToString & "')", Nothing, Nothing)
                Next
            Else
                ' Shortcut files (.LNK, compared in upper case) get no profile at all, only the
                ' delete above.
                If System.IO.Path.GetExtension(dsFile.Tables("Container").Rows(intFileIndex)("FileName")).ToUpper <> ".LNK" Then
                    Dim dsFileProps As FbDataReader
                    If blnPPUpdate Then
                        ' A 15-character FILEID is cut to its first 10 characters to find the
                        ' profile, matching the 10-character prefix that version rows share with
                        ' their file. For example, "ABCDEFGHIJ00001" is looked up as "ABCDEFGHIJ".
                        If dsFile.Tables("Container").Rows(intFileIndex)("FILEID").ToString.Length = 15 Then
                            dsFileProps = objDB.cmdExecuteReader("select * from FILEPROFILE where FILEID ='" & dsFile.Tables("Container").Rows(intFileIndex)("FILEID").ToString.Substring(0, 10) & "'")
                        Else
                            dsFileProps = objDB.cmdExecuteReader("select * from FILEPROFILE where FILEID ='" & dsFile.Tables("Container").Rows(intFileIndex)("FILEID").ToString & "'")
                        End If
                        While dsFileProps.Read
                            objDB.cmdExecuteNonQuery("Insert into FILEPROFILE values ('" & strMaxFileID.ToString & "','" & dsFileProps("PROPERTYID").ToString & "','" & Replace(dsFileProps("PROPERTYVALUE").ToString, "'", "''") & "','" & dsFileProps("PROFILEID").ToString & "')", Nothing, Nothing)
                        End While
                        dsFileProps.Close()
                    Else
                        ' Without blnPPUpdate, nothing is copied; ASSIGN_GENERALPROPERTY is called
                        ' with FID set to the target id instead.
                        Dim myparamList As New ArrayList
                        Dim myvaluelist As New ArrayList
                        myparamList.Add("FID")
                        myvaluelist.Add(strMaxFileID)
                        objDB.storeProcedureNonQuery("ASSIGN_GENERALPROPERTY", myparamList, myvaluelist)
                        myparamList.Clear()
                        myvaluelist.Clear()
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Checks whether a non-deleted file with the same name, compared case-insensitively, exists in
    ''' strFolderId, and if so sets strMaxFileID to its id. The shared strDupMsg drives the
    ''' behavior: an empty value shows frmOverwrite, "Yes" or "Yes All" reuses the match silently,
    ''' and "No" or "Cancel" returns True without querying. Any other value matches no branch and
    ''' returns the default False.
    ''' </summary>
    Private Shared Function DuplicateFile(ByVal strFilename As String, ByVal strFolderId As String, ByVal Index As Int16) As Boolean
        Try
            Dim dtrDupfileinfo As FbDataReader
            If strDupMsg = "" Then
                ' Both sides are uppercased for the comparison, and quotes in the name are
                ' doubled.
                dtrDupfileinfo = objDB.cmdExecuteReader("select FILEID,FILENAME,FILESIZE,FILECREATEDDATE,CHECKOUTFLG from CONTAINER where FOLDERID ='" & strFolderId & "' AND FILEDELETEFLAG='N'  AND UPPER(FILENAME) = '" & UCase(Replace(strFilename, "'", "''")) & "'")
                If dtrDupfileinfo.Read Then
                    Dim obj As frmOverwrite
                    ' A checked-out match (CHECKOUTFLG "1") shows a message and sets strDupMsg to
                    ' "Cancel". Every later call then returns True without querying, and
                    ' strMaxFileID is left unchanged on this path.
                    If dtrDupfileinfo("CHECKOUTFLG") = "1" Then
                        XtraMessageBox.Show("The file '" & strFilename & Message("A94"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        strDupMsg = "Cancel"
                        dtrDupfileinfo.Close()
                        Return True
                    End If
                    ' When blnDupFolder is set, no dialog is shown, but the match still counts as
                    ' a duplicate.
                    If blnDupFolder = False Then
                        ' For .lnk names, the third constructor argument is 0 and rbtnVersion is
                        ' preset to index 1; every other name passes 1.
                        If System.IO.Path.GetExtension(strFilename.ToString).ToUpper = ".lnk".ToUpper Then
                            obj = New frmOverwrite(dtrDupfileinfo("FileID"), 0, 0, dsFile.Tables("Container").Rows(Index)("filesize"))
                            obj.rbtnVersion.SelectedIndex = 1
                        Else
                            obj = New frmOverwrite(dtrDupfileinfo("FileID"), 0, 1, dsFile.Tables("Container").Rows(Index)("filesize"))
                        End If
                        obj.TopMost = True
                        ' blnOWRights is reset to False before the dialog is shown modally over
                        ' objMain.
                        blnOWRights = False
                        obj.ShowDialog(objMain)
                        obj.Dispose()
                    End If
                    ' strMaxFileID takes the existing file's id after the dialog, whatever was
                    ' chosen in it.
                    strMaxFileID = dtrDupfileinfo("FILEID")
                    DuplicateFile = True
                Else
                    DuplicateFile = False
                End If
                dtrDupfileinfo.Close()
            ElseIf (strDupMsg = "Yes All") Or (strDupMsg = "Yes") Then
                ' In this branch the name is reread from row Index of the dataset, replacing the
                ' strFilename argument.
                strFilename = dsFile.Tables("Container").Rows(Index)("filename")
                dtrDupfileinfo = objDB.cmdExecuteReader("select FILEID,FILENAME,FILESIZE,FILECREATEDDATE,CHECKOUTFLG from CONTAINER where FOLDERID ='" & strFolderId & "' AND FILEDELETEFLAG='N' AND UPPER(FILENAME) ='" & UCase(Replace(strFilename, "'", "''")) & "'")
                If dtrDupfileinfo.Read Then
                    ' Unlike the first branch, strMaxFileID is assigned before the checkout test,
                    ' so it is set even when the call is cancelled.
                    strMaxFileID = dtrDupfileinfo("FILEID")
                    If dtrDupfileinfo("CHECKOUTFLG") = "1" Then
                        XtraMessageBox.Show("The file '" & strFilename & Message("A94"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        strDupMsg = "Cancel"
                        dtrDupfileinfo.Close()
                        Return True
                    End If
                    DuplicateFile = True
                Else
                    DuplicateFile = False
                End If
                dtrDupfileinfo.Close()
            ElseIf strDupMsg = "No" Then
                Return True
            ElseIf strDupMsg = "Cancel" Then
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try
    End Function

    'Method for uploading file.
    Private Shared Function Copy_Version(ByVal sfilepath As String, ByVal DestPath As String, ByVal Rowindex As Integer, Optional ByVal Vnotes As String = "", Optional ByVal creationdt As String = "") As Boolean
        ' Rebuilds the destination's version history from the source's FileVersion rows, in three
        ' modes. With blnDupFile and blnCreateVersion, the destination's current content first
        ' becomes a version and the source's version files are moved. With blnDupFile alone, the
        ' destination's flags and versions are replaced by the source's. Without blnDupFile, the
        ' source's version files are uploaded under new version names.
        Dim FileCode As String
        Dim Extsn As String
        Dim firstver As Boolean = False
        Dim blnVersionFound As Boolean
        Dim NewFileCode As String
        Dim NewVersionName As String

        Dim strSrc As String
        Dim FileVersionName As String
        Dim drFileVersions As FbDataReader
        Dim drDestVersions As FbDataReader

        ' For example, sfilepath "FD\A1.doc" and DestPath "FD2\B2" give FileCode "A1", Extsn
        ' ".doc" and NewFileCode "B2".
        FileCode = IO.Path.GetFileNameWithoutExtension(sfilepath)
        Extsn = IO.Path.GetExtension(sfilepath)
        NewFileCode = IO.Path.GetFileNameWithoutExtension(DestPath)
        clsVer = New clsVer_Audit()

        If blnCreateVersion AndAlso blnDupFile Then
            clsVer = New clsVer_Audit
            ' The size is read before the update further down replaces it, so the new version
            ' records the earlier size.
            Dim filesize As Double = CDbl(objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & strMaxFileID & "'", False))
            ' A missing creation date falls back to today's date at midnight, turned into a string
            ' and parsed back with DateTime.Parse in the current culture.
            If creationdt = "" Then
                creationdt = Now.Date.ToString
            End If
            NewVersionName = clsVer.Addversion(NewFileCode, DestPath & Extsn, filesize, DateTime.Parse(creationdt), False, Vnotes.ToString, "")
            AddEvent(strMaxFileID, AuditEvent.FileVersion, False)
            objDB.cmdExecuteNonQuery("Update Container set FILESIZE =" & dsFile.Tables("Container").Rows(Rowindex)("FILESIZE").ToString & " where FileID='" & strMaxFileID.ToString.Trim & "'", Nothing, Nothing)
            ' The current destination file is then moved under the new version name in the same
            ' directory, which frees the main path.
            mySocket.FileMove(strDocsPath & "\" & DestPath & Extsn, strDocsPath & "\" & IO.Path.GetDirectoryName(DestPath) & "\" & NewVersionName & Extsn)

        End If
        If blnDupFile And blnCreateVersion = False Then
            Dim ds As New DataSet
            objDB.cmdDataset("Select * from FlagAssign where fileid = '" & Replace(FileCode, "'", "''") & "'", ds, "Flag")
            ' The target's flags become the source's: none when the source has none.
            objDB.cmdExecuteNonQuery("Delete from FlagAssign where Fileid ='" & strMaxFileID.ToString & "'", Nothing, Nothing)
            ' The count check skips flag ids that appear more than once in the source, so each
            ' flag is inserted once; the first column of each row is taken as the flag id.
            For lnCahrCounter As Integer = 0 To ds.Tables(0).Rows.Count - 1
                If objDB.cmdExecuteScalar("select count(*) from FlagAssign where Fileid ='" & strMaxFileID.ToString & "' and Flagid = '" & ds.Tables(0).Rows(lnCahrCounter).Item(0) & "'", False).ToString = "0" Then
                    objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & ds.Tables(0).Rows(lnCahrCounter).Item(0) & "',Null,'" & strMaxFileID.ToString & "')", Nothing, Nothing)
                End If
            Next
        End If

        Dim readposition As String

        Try
            ' Both shared lists restart empty on every call and are filled only when overwriting
            ' without a version. arrDestination collects the destination's old version file paths,
            ' and arrSource collects "source>destination" pairs split by ">".
            arrDestination = New ArrayList
            arrSource = New ArrayList
            ' A version row belongs to a file when the first 10 characters of its fileid equal
            ' that file's code.
            sqlStr = "select fileid, filepath,filesize,filecreatedate,versionnote from FileVersion  where substring(fileid from 1 for 10)='" & Replace(FileCode, "'", "''") & "'"
            drFileVersions = objDB.cmdExecuteReader(sqlStr)

            While drFileVersions.Read
                blnVersionFound = True
                FileVersionName = CStr(drFileVersions(0))
                If blnDupFile Then
                    If blnCreateVersion Then

                        strSrc = IO.Path.GetDirectoryName(sfilepath) & "\" & FileVersionName & Extsn
                        NewVersionName = clsVer.Addversion(NewFileCode, DestPath & Extsn, drFileVersions("filesize"), GetServerDateTime, True, drFileVersions("versionnote"), "")
                        AddEvent(FileCode, AuditEvent.FileVersion, False)
                        Dim strVerDest As String = IO.Path.GetDirectoryName(DestPath) & "\" & NewVersionName & Extsn
                        mySocket.FileMove(strDocsPath & "\" & strSrc, strDocsPath & "\" & strVerDest)
                    Else
                        ' firstver makes the destination's old versions get recorded, deleted and
                        ' reset to Versions = '1' only once, on the first source version read.
                        If firstver = False Then
                            drDestVersions = objDB.cmdExecuteReader("select * from fileversion where substring(fileid from 1 for 10)='" & Replace(NewFileCode, "'", "''") & "'")
                            While drDestVersions.Read()
                                ' The path is the stored file path's directory, plus the fileid,
                                ' plus the stored path's extension. For example, "D\X.doc" with
                                ' fileid "X0001" gives "D\X0001.doc".
                                readposition = IO.Path.GetDirectoryName(drDestVersions("filepath"))
                                readposition = readposition & "\" & drDestVersions("fileid") & System.IO.Path.GetExtension(drDestVersions("filepath"))
                                arrDestination.Add(readposition)
                            End While
                            drDestVersions.Close()
                            drDestVersions = Nothing

                            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & Replace(NewFileCode, "'", "''") & "'", Nothing, Nothing)
                            objDB.cmdExecuteNonQuery("update container set Versions = '1' where substring(fileid from 1 for 10)='" & Replace(NewFileCode, "'", "''") & "'", Nothing, Nothing)
                            firstver = True
                        End If
                        NewVersionName = clsVer.Addversion(NewFileCode, DestPath & Extsn, drFileVersions("filesize"), GetServerDateTime, True, drFileVersions("versionnote"), "")
                        AddEvent(NewFileCode, AuditEvent.FileVersion, False)

                        ' No file is transferred here; only the source and destination pair is
                        ' recorded.
                        arrSource.Add(IO.Path.GetDirectoryName(sfilepath) & "\" & FileVersionName & Extsn & ">" & IO.Path.GetDirectoryName(DestPath) & "\" & NewVersionName & Extsn)
                    End If
                Else

                    ' Outside a duplicate, the version files are uploaded rather than moved, so
                    ' the source's version files stay in place.
                    strSrc = IO.Path.GetDirectoryName(sfilepath) & "\" & FileVersionName & Extsn
                    NewVersionName = clsVer.Addversion(NewFileCode, DestPath & Extsn, drFileVersions("filesize"), GetServerDateTime, True, drFileVersions("versionnote"), "")
                    AddEvent(NewFileCode, AuditEvent.FileVersion, False)
                    Dim strVerDest As String = IO.Path.GetDirectoryName(DestPath) & "\" & NewVersionName & Extsn
                    mySocket.uploadfile(strDocsPath & "\" & strSrc, strDocsPath & "\" & strVerDest)

                End If

            End While
            drFileVersions.Close()
            drFileVersions = Nothing
            ' When the source has no versions but the destination is overwritten, the
            ' destination's own version files are deleted. The first pass's delete removes all
            ' FileVersion rows with that 10-character prefix.
            If blnVersionFound = False Then
                If blnDupFile And blnCreateVersion = False Then
                    sqlStr = "select fileid from FileVersion where substring(fileid from 1 for 10)='" & Replace(NewFileCode, "'", "''") & "'"
                    Dim drgetversionids As FbDataReader = objDB.cmdExecuteReader(sqlStr)
                    Dim filesavedDir As String = Path.GetDirectoryName(DestPath)
                    While drgetversionids.Read()
                        mySocket.FileDelete(strDocsPath & "\" & filesavedDir & "\" & drgetversionids("fileid") & Extsn)
                        sqlStr = "delete from FileVersion where substring(fileid from 1 for 10)='" & Replace(NewFileCode, "'", "''") & "'"
                        objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing)
                    End While
                    drgetversionids.Close()
                End If
            End If
            Return True
        Catch ex As Exception
            ' Only the source version reader is closed here before the error is logged and
            ' rethrown.
            If drFileVersions IsNot Nothing Then
                drFileVersions.Close()
            End If
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            Throw ex
        End Try
    End Function

End Class
End Namespace
