Imports System.Net.Sockets
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Collections
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars

Namespace ZenvaVan
Partial Public Class clsFile

    Private Shared Function DuplicateFile(ByVal strFilename As String, ByVal strFolderId As String, ByVal Index As Short, ByVal dr As DataRow) As Boolean
        ' dsDup is declared outside the Try so the Finally block can dispose it; it stays Nothing
        ' on the "No" and "Cancel" paths, where no query runs.
        Dim dsDup As DataSet
        Try
            Try
                Dim blnOverwriteAndDeleteAccess, blnCreateVersionAccess As Boolean
                ' An empty or "Yes" answer means no blanket choice has been made, so this
                ' duplicate is examined and may prompt the user.
                If strDupFileMsg = "" Or strDupFileMsg = "Yes" Then
                    ' Quotes are doubled for the SQL literal and both sides are upper-cased, so
                    ' "Report.doc" matches an existing "REPORT.DOC"; deleted files are ignored.
                    dsDup = objDB.cmdDataset("select FILEID,FILENAME,FILESIZE,FILECREATEDDATE,CHECKOUTFLG,LINKTO from CONTAINER where FOLDERID ='" & strFolderId & "' AND FILEDELETEFLAG='N'  AND UPPER(FILENAME) = '" & UCase(Replace(strFilename, "'", "''")) & "'")
                    If dsDup.Tables(0).Rows.Count > 0 Then
                        ' Every path through the loop body returns, so only the first matching row
                        ' is ever examined.
                        For Each dDrDup As DataRow In dsDup.Tables(0).Rows
                            ' A checked-out target blocks the copy: the answer becomes "No", the
                            ' file is logged as not done with a reason, blnNo is set, and True is
                            ' returned without any dialog.
                            If dDrDup("CHECKOUTFLG") = 1 Then
                                strDupFileMsg = "No" 'File is checked out
                                Dim dr2 As DataRow
                                dr2 = dsNotDoneFileFolders.Tables(0).NewRow
                                dr2(0) = dDrDup("FILENAME")
                                dr2(1) = "File is checked out."
                                dsNotDoneFileFolders.Tables(0).Rows.Add(dr2)
                                blnNo = True
                                Return True
                            ElseIf dDrDup("LINKTO") IsNot DBNull.Value AndAlso dDrDup("LINKTO").ToString.Trim <> "" Then
                                strDupFileMsg = "No"
                                Dim dr2 As DataRow
                                dr2 = dsNotDoneFileFolders.Tables(0).NewRow
                                dr2(0) = dDrDup("FILENAME")
                                dr2(1) = "The destination already contains a link with the same name."
                                dsNotDoneFileFolders.Tables(0).Rows.Add(dr2)
                                blnNo = True
                                Return True
                            End If
                            ' Both rights are checked against the existing file's id, not against
                            ' the folder.
                            blnOverwriteAndDeleteAccess = FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, dDrDup("FILEID"), Nothing)
                            blnCreateVersionAccess = FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, dDrDup("FILEID"), Nothing)
                            ' With neither right there is no prompt. The incoming row's FileName
                            ' is replaced by the name that FileMaxName returns, and False is
                            ' returned, the same result as when no duplicate is found.
                            If blnOverwriteAndDeleteAccess = False AndAlso blnCreateVersionAccess = False Then '"You do not have sufficient permission to perform this operation."
                                dr("FileName") = objDB.cmdExecuteScalar("SELECT DBO.FileMaxName('" & Replace(strFilename, "'", "''") & "','" & strFolderId & "'," & 1 & ")", False)
                                Return False
                            Else
                                Dim objOverWrite As frmOverwrite
                                ' A .lnk file gets 0 as the third constructor argument and the
                                ' version choice preset to index 1; every other file gets 1 and
                                ' the dialog's default choice.
                                If Path.GetExtension(strFilename.ToString).ToUpper = ".lnk".ToUpper Then
                                    objOverWrite = New frmOverwrite(dDrDup("FileID"), 0, 0, dsFile.Tables("Container").Rows(Index).Item("filesize"), "")
                                    objOverWrite.rbtnVersion.SelectedIndex = 1
                                Else
                                    objOverWrite = New frmOverwrite(dDrDup("FileID"), 0, 1, dsFile.Tables("Container").Rows(Index).Item("filesize"), "")
                                End If
                                ' TopMost keeps the dialog above other windows during a long batch
                                ' copy.
                                objOverWrite.TopMost = True
                                ' This second check is against the destination folder, whose id is
                                ' the text after the last backslash, e.g. "X\Y\F123" gives "F123".
                                ' Without either right there, the dialog is disposed unshown and
                                ' the file is logged as not done.
                                If Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1), Nothing) Then
                                    If Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1), Nothing) Then
                                        blnOWRights = True
                                        objOverWrite.Dispose()
                                        Dim dr2 As DataRow
                                        dr2 = dsNotDoneFileFolders.Tables(0).NewRow
                                        dr2(0) = dDrDup("FILENAME")
                                        dr2(1) = "you do not have sufficient privileges."
                                        dsNotDoneFileFolders.Tables(0).Rows.Add(dr2)
                                        strDupFileMsg = "No"
                                        blnNo = True
                                        Return True
                                    End If
                                End If
                                ' With only the version right, the choice is locked to index 0 and
                                ' only the version note stays editable.
                                If blnOverwriteAndDeleteAccess = False And blnCreateVersionAccess = True Then
                                    blnOWRights = False
                                    objOverWrite.rbtnVersion.SelectedIndex = 0
                                    objOverWrite.rbtnVersion.Enabled = False
                                    objOverWrite.rbtnVersion.Properties.ReadOnly = True

                                    objOverWrite.txtVersionNote.Properties.ReadOnly = False
                                ElseIf FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1), Nothing) Then
                                    blnOWRights = False
                                End If
                                ' The dialog is modal to objMain; its result is not read in this
                                ' method.
                                objOverWrite.ShowDialog(objMain)
                                objOverWrite.Dispose()
                                ' strMaxFileID keeps the existing file's id so Copy_Version can
                                ' update that file.
                                strMaxFileID = dDrDup("FILEID")
                                Return True
                            End If
                        Next
                    Else
                        ' No clash in the folder, so the caller treats the file as new.
                        Return False
                    End If
                ElseIf strDupFileMsg = "Yes All" Then ' copy all  with duplicate
                    'Bypass the checkout file in Duplicate copy
                    strFilename = dsFile.Tables("Container").Rows(Index).Item("filename")
                    ' LINKTO is not selected here, so an existing link of the same name is not
                    ' reported on this path.
                    dsDup = objDB.cmdDataset("select FILEID,FILENAME,FILESIZE,FILECREATEDDATE,CHECKOUTFLG from CONTAINER where FOLDERID ='" & strFolderId & "' AND FILEDELETEFLAG='N' AND UPPER(FILENAME) ='" & UCase(Replace(strFilename, "'", "''")) & "'")
                    If dsDup.Tables(0).Rows.Count > 0 Then
                        For Each drVDup As DataRow In dsDup.Tables(0).Rows
                            ' strMaxFileID is set before the checkout test, so it points at the
                            ' existing file even when that file is skipped.
                            strMaxFileID = drVDup("FILEID")
                            ' A checked-out target is logged and blnBypass is set; every other
                            ' match returns True with no dialog or rights check.
                            If drVDup("CHECKOUTFLG") = 1 Then
                                Dim dr2 As DataRow
                                dr2 = dsNotDoneFileFolders.Tables(0).NewRow
                                dr2(0) = drVDup("FILENAME")
                                dr2(1) = "File is checked out."
                                dsNotDoneFileFolders.Tables(0).Rows.Add(dr2)
                                blnBypass = True
                                Return True
                            Else
                                ' copy all  with duplicate and Check out file
                                Return True
                            End If
                        Next
                    Else
                        Return False
                    End If

                ElseIf strDupFileMsg = "No" Then  'no file

                    ' "No" and "Cancel" both return True at once, without any query.
                    Return True
                ElseIf strDupFileMsg = "Cancel" Then ' cancel
                    Return True
                End If
            Catch ex As Exception
                ' The error is logged, shown only when show_error is on, and then rethrown to the
                ' caller.
                GalbeRio.ModMain.WriteLog(ex.ToString)
                If GalbeRio.ModMain.show_error Then
                    MsgBox(ex.ToString)
                End If
                Throw ex
            End Try
        Finally
            ' Runs on success, early return and exception alike.
            If dsDup IsNot Nothing Then
                dsDup.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Declared with no return type, so it returns Object: True at the end, or Nothing when an
    ''' exception is caught and logged. File ids are the bare file names of SFILEPATH and DESTPATH.
    ''' </summary>
    Private Shared Function COPY_CUT_VERSION4(ByVal SFILEPATH As String, ByVal DESTPATH As String, ByVal ROWINDEX As Integer)
        Try
            Dim blnAddVersion As Boolean = True
            Dim sFileName As String = Path.GetFileNameWithoutExtension(SFILEPATH)
            Dim ext As String = Path.GetExtension(SFILEPATH)
            Dim sDestFileID As String = Path.GetFileNameWithoutExtension(DESTPATH)
            Dim sNewname As String
            ' The helper and both lists are recreated on every call, so arrSource and
            ' arrDestination hold only this call's entries.
            clsVer = New clsVer_Audit
            arrDestination = New ArrayList
            arrSource = New ArrayList
            ' When keeping versions of a duplicate, the current destination file first becomes a
            ' version, then is renamed by socket. E.g. DESTPATH "D:\F\ABC", ext ".doc" and new
            ' name "XYZ" send "CUT5D:\F\ABC.doc>D:\F\XYZ.doc>".
            If blnCreateVersion = True And blnDupFile = True Then
                sNewname = clsVer.Addversion4("0"c, sDestFileID, DESTPATH & ext, sFileName)
                mySocket.SendMessage(mySocket.clientsocket, "CUT5" & DESTPATH & ext & ">" & Path.GetDirectoryName(DESTPATH) & "\" & sNewname & ext & ">")
                mySocket.RecevieMessage()
            End If
            ' Versions belong to a file when the first ten characters of their id equal the file
            ' id, so a source name longer than ten characters matches nothing.
            sqlStr = "select fileid, filepath,filesize,filecreatedate,versionnote from FileVersion " & _
                     " where substring(fileid ,1,10)='" & Replace(sFileName, "'", "''") & "'"

            Dim dsVersion As DataSet = objDB.cmdDataset(sqlStr)
            If dsVersion.Tables(0).Rows.Count > 0 Then
                Dim drVersion As DataRow
                For Each drVersion In dsVersion.Tables(0).Rows
                    Dim BACKUPFILEID As String = drVersion.Item("fileid")
                    ' Each version file sits beside the source, named by its version id with the
                    ' source's extension.
                    Dim SOURCEFILEPATH As String = Path.GetDirectoryName(SFILEPATH) & "\" & BACKUPFILEID & ext
                    If blnDupFile = True Then
                        If blnCreateVersion = True Then
                            ' DESTPATH is replaced by each new version name, so the next
                            ' Addversion4 call works from the previous version's path rather than
                            ' the original file.
                            sNewname = clsVer.Addversion4("1"c, sDestFileID, DESTPATH & ext, BACKUPFILEID)
                            DESTPATH = Path.GetDirectoryName(DESTPATH) & "\" & sNewname
                            arrSource.Add(SOURCEFILEPATH & ">" & DESTPATH & ext)
                        Else
                            ' When overwriting without versioning, the destination's own history
                            ' is cleared once, before the first source version is added. Paths go
                            ' to arrDestination, rows are deleted, Versions is reset to 1, and an
                            ' Overwrite event is logged. Errors here are swallowed, and
                            ' blnAddVersion stops a repeat.
                            If blnAddVersion = True Then
                                Try
                                    Dim sqlSrt As String = "select fileid,filepath from fileversion where substring(fileid,1,10)= '" & Replace(sDestFileID, "'", "''") & "'"
                                    Dim ds As DataSet = objDB.cmdDataset(sqlSrt)
                                    Dim dr As DataRow

                                    For Each dr In ds.Tables(0).Rows
                                        arrDestination.Add(Path.GetDirectoryName(dr.Item("filepath")) + "\" & dr.Item("fileid") & Path.GetExtension(CType(dr.Item("filepath"), String)))
                                    Next
                                    objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid,1,10)='" & Replace(sDestFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                                    objDB.cmdExecuteNonQuery("update container set Versions = 1 where fileid='" & Replace(sDestFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                                    AddEvent(sDestFileID, AuditEvent.Overwrite, 2)
                                Catch ex As Exception
                                End Try
                                blnAddVersion = False
                            End If
                            sNewname = clsVer.Addversion4("1"c, sDestFileID, DESTPATH & ext, BACKUPFILEID)
                            DESTPATH = Path.GetDirectoryName(DESTPATH) & "\" & sNewname
                            arrSource.Add(SOURCEFILEPATH & ">" & DESTPATH & ext)
                        End If
                    Else
                        ' For a non-duplicate target, versions are added only while the socket is
                        ' connected; otherwise they are skipped without notice.
                        If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                            sNewname = clsVer.Addversion4("1"c, sDestFileID, DESTPATH & ext, BACKUPFILEID)
                            DESTPATH = Path.GetDirectoryName(DESTPATH) & "\" & sNewname
                            arrSource.Add(SOURCEFILEPATH & ">" & DESTPATH & ext)
                        End If
                    End If
                Next
            Else
                ' If the source has no versions but the destination is overwritten, the
                ' destination's old versions are still removed. No Overwrite event is logged on
                ' this path.
                If blnDupFile = True And blnCreateVersion = False Then
                    Try
                        Dim sqlSrt As String = "select fileid,filepath from fileversion where substring(fileid,1,10)= '" & Replace(sDestFileID, "'", "''") & "'"
                        Dim ds As DataSet = objDB.cmdDataset(sqlSrt)
                        Dim dr As DataRow
                        For Each dr In ds.Tables(0).Rows
                            arrDestination.Add(Path.GetDirectoryName(dr.Item("filepath")) + "\" & dr.Item("fileid") & Path.GetExtension(CType(dr.Item("filepath"), String)))
                        Next
                        objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid,1,10)='" & Replace(sDestFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        objDB.cmdExecuteNonQuery("update container set Versions = 1 where fileid='" & Replace(sDestFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' True is returned even when no version was copied.
            Return True
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Unlike COPY_CUT_VERSION4, it sends most copies straight over the socket, records
    ''' VersionChanged events, and rethrows errors instead of returning.
    ''' </summary>
    Private Shared Function Copy_Version(ByVal sfilepath As String, ByVal DestPath As String, ByVal Rowindex As Integer, Optional ByVal Vnotes As String = "", Optional ByVal creationdt As String = "") As Boolean
        Dim sExtension As String
        Dim bDupFile As Boolean = False
        Dim s As String
        Dim bAddVersion As Boolean
        Dim sFileName As String = Path.GetFileNameWithoutExtension(sfilepath)
        sExtension = Path.GetExtension(sfilepath)
        Dim sDestFileID As String = Path.GetFileNameWithoutExtension(DestPath)

        ''Task 1953
        clsVer = New clsVer_Audit

        ' The existing file, found through strMaxFileID, becomes a version with its stored size
        ' and the given date, or today's date when none is given. The container's FILESIZE then
        ' takes the incoming row's size before the CUT5 rename.
        If blnCreateVersion = True And blnDupFile = True Then
            clsVer = New clsVer_Audit
            Dim s4 As Double = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & strMaxFileID & "'", False)
            If creationdt = "" Then
                creationdt = Now.Date.ToString
            End If
            ' Date.Parse reads creationdt in the current culture, so a string in another date
            ' format may throw here.
            Dim sNewname As String = clsVer.Addversion(sDestFileID, DestPath & sExtension, s4, Date.Parse(creationdt), False, Vnotes.ToString, "")

            AddEvent(strMaxFileID, AuditEvent.VersionChanged, 2)

            objDB.cmdExecuteNonQuery("Update Container set FILESIZE =" & dsFile.Tables("Container").Rows(Rowindex)("FILESIZE").ToString & " where FileID='" & strMaxFileID.ToString.Trim & "'", Nothing, Nothing, Nothing, Nothing)
            mySocket.SendMessage(mySocket.clientsocket, "CUT5" & DestPath & sExtension & ">" & Path.GetDirectoryName(DestPath) & "\" & sNewname & sExtension & ">")
            mySocket.RecevieMessage()
        End If

        ' On a plain overwrite, flags are copied from the source to the existing file: no source
        ' flags clears the target's flags. Otherwise the target's flags are deleted once, on the
        ' first pass, and one row is inserted per source flag.
        If blnDupFile = True And blnCreateVersion = False Then

            ' Task #20111108-MultipleFlags
            Dim Flagds As New DataSet
            objDB.cmdDataset("Select * from FlagAssign where fileid = '" & Replace(sFileName, "'", "''") & "'", Flagds, "Flag")
            If Flagds.Tables(0).Rows.Count = 0 Then
                objDB.cmdExecuteNonQuery("Delete from FlagAssign where Fileid ='" & strMaxFileID.ToString & "'", Nothing, Nothing, Nothing, Nothing)
            Else
                For i As Integer = 0 To Flagds.Tables(0).Rows.Count - 1
                    If i = 0 AndAlso objDB.cmdExecuteScalar("select count(*) from FlagAssign where Fileid ='" & strMaxFileID.ToString & "'", False).ToString <> "0" Then
                        objDB.cmdExecuteNonQuery("Delete from FlagAssign where Fileid ='" & strMaxFileID.ToString & "'", Nothing, Nothing, Nothing, Nothing)
                    End If
                    objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & Flagds.Tables(0).Rows(i).Item(0) & "',Null,'" & strMaxFileID.ToString & "')", Nothing, Nothing, Nothing, Nothing)
                Next
            End If

        End If

        Try
            arrDestination = New ArrayList
            arrSource = New ArrayList
            sqlStr = "select fileid, filepath,filesize,filecreatedate,versionnote from FileVersion " & _
                     " where substring(fileid ,1,10)='" & Replace(sFileName, "'", "''") & "'"
            ' The source's versions are matched by the same ten-character prefix rule.
            Dim dtVer As DataTable = objDB.cmdDataTable(sqlStr)
            For i As Integer = 0 To dtVer.Rows.Count - 1

                ' bAddVersion starts False and is only ever set True here, so the cleanup below
                ' runs only when the source has no versions.
                bAddVersion = True

                Dim BACKUPFILEID As String = dtVer.Rows(i).Item(0)
                If blnDupFile = True Then
                    If blnCreateVersion = True Then
                        ' When keeping versions, each source version is copied at once with COP5,
                        ' and DestPath advances to the new version name for the next pass.
                        Dim SOURCEFILEPATH As String = Path.GetDirectoryName(sfilepath) & "\" & BACKUPFILEID & sExtension
                        s = clsVer.Addversion(sDestFileID, DestPath & sExtension, dtVer.Rows(i).Item("filesize"), GetServerDateTime(), True, dtVer.Rows(i).Item("versionnote"), "")
                        AddEvent(sFileName, AuditEvent.VersionChanged, 2)

                        DestPath = Path.GetDirectoryName(DestPath) & "\" & s
                        mySocket.SendMessage(mySocket.clientsocket, "COP5" & SOURCEFILEPATH & ">" & DestPath & sExtension & ">")
                        mySocket.RecevieMessage()
                    Else
                        ' bDupFile makes the destination's old version files, rows and version
                        ' count be cleared only once, before the first copied version.
                        If bDupFile = False Then

                            Dim dsVers As DataTable = objDB.cmdDataTable("select * from fileversion where substring(fileid from 1 for 10)='" & Replace(sDestFileID, "'", "''") & "'")
                            For j As Integer = 0 To dsVers.Rows.Count - 1
                                Dim Filpat As String
                                Filpat = Path.GetDirectoryName(dsVers.Rows(j).Item("filepath"))
                                Filpat = Filpat & "\" & dsVers.Rows(j).Item("fileid") & Path.GetExtension(dsVers.Rows(j).Item("filepath"))
                                arrDestination.Add(Filpat)
                            Next
                            dsVers.Dispose()

                            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & Replace(sDestFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                            ' This update hits every container whose id shares the destination's
                            ' first ten characters, not only the exact id.
                            objDB.cmdExecuteNonQuery("update container set Versions = '1' where substring(fileid from 1 for 10)='" & Replace(sDestFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            bDupFile = True
                        End If
                        ' On this overwrite path DestPath is not advanced, and the copy is only
                        ' queued in arrSource as "source>dest" rather than sent.
                        s = clsVer.Addversion(sDestFileID, DestPath & sExtension, dtVer.Rows(i).Item("filesize"), GetServerDateTime(), True, dtVer.Rows(i).Item("versionnote"), "")
                        AddEvent(sDestFileID, AuditEvent.VersionChanged, 2)

                        arrSource.Add(Path.GetDirectoryName(sfilepath) & "\" & BACKUPFILEID & sExtension & ">" & Path.GetDirectoryName(DestPath) & "\" & s & sExtension)


                    End If
                Else
                    ' For a non-duplicate target, versions are copied only while the socket is
                    ' connected, each sent as COP5 and awaited.
                    If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                        Dim filepath As String = Path.GetDirectoryName(sfilepath) & "\" & BACKUPFILEID & sExtension
                        s = clsVer.Addversion(sDestFileID, DestPath & sExtension, dtVer.Rows(i).Item("filesize"), GetServerDateTime(), True, dtVer.Rows(i).Item("versionnote"), "")
                        AddEvent(sDestFileID, AuditEvent.VersionChanged, 2)

                        DestPath = Path.GetDirectoryName(DestPath) & "\" & s
                        mySocket.SendMessage(mySocket.clientsocket, "COP5" & filepath & ">" & DestPath & sExtension & ">")
                        mySocket.RecevieMessage()
                    End If
                End If
            Next
            dtVer.Dispose()
            ' Reached only when the source had no versions, so DestPath still names the original
            ' target, and its folder is used for the deletes.
            If blnDupFile = True And bAddVersion = False And blnCreateVersion = False Then
                'Delete version files
                sqlStr = "select fileid from FileVersion" & _
                         " where substring(fileid from 1 for 10)='" & Replace(sDestFileID, "'", "''") & "'"

                Dim dsFIles As DataTable = objDB.cmdDataTable(sqlStr)
                Dim DestFolder As String
                DestFolder = Path.GetDirectoryName(DestPath)
                For i As Integer = 0 To dsFIles.Rows.Count - 1
                    If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                        ' One DEL5 message per version file, each awaited before the rows are
                        ' deleted. The delete removes every matching row on the first pass, so
                        ' later passes remove nothing.
                        mySocket.SendMessage(mySocket.clientsocket, "DEL5" & DestFolder & "\" & dsFIles.Rows(i).Item("fileid") & sExtension & ">")
                        mySocket.RecevieMessage()
                        ' version  tracking details
                        sqlStr = "delete from FileVersion" & _
                                 " where substring(fileid from 1 for 10)='" & Replace(sDestFileID, "'", "''") & "'"
                        objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing, Nothing, Nothing)
                    End If
                Next
                dsFIles.Dispose()
            End If
            ' True means no exception occurred, whether or not anything was copied.
            Return True
        Catch ex As Exception
            ' The error is logged, shown only when show_error is on, and then rethrown so the
            ' caller can stop.
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
            Throw ex
        End Try
    End Function
End Class
End Namespace
