' Permanently removes files and folder trees from the database tables and from the document store
' through mySocket, and builds rows of the shared dsFile "Container" table from a stored folder's
' contents. PermanentDelete chooses its path by the two-character ID prefix "FD" or "FL", then
' clears audit, container, version and folder-structure rows before deleting the stored files;
' DeleteFileVersion handles every version row whose ID begins with the base ID. GetFolderFile
' walks a folder tree recursively and calls FillContainer for each file, or adds a placeholder row
' for a folder with no files, and both stamp each row with the shared strFolderHeaderID and
' strFolderHeaderIDPath. CheckProfileProperty checks one such row through a stored procedure, may
' prompt the user, and records the outcome in blnPPUpdate and strPPMsg. Most methods log errors
' and show them when Show_Error is set, while CheckProfileProperty logs and rethrows.
Imports FirebirdSql.Data.FirebirdClient
Imports System.Net.Sockets
Imports System.IO
Namespace DranoLia
Partial Public Class clsFile
   'Function to delete a file from Melranex DB and URM 
   'This function returns boolean value 
    Public Overloads Shared Function PermanentDelete(ByVal strFileFolderID As String) As Boolean
        ' Starts False and becomes True after the first finished step, and it is never reset, so
        ' an exception caught later can still return True for a partly finished delete. An ID
        ' shorter than two characters makes Substring throw, and the outer catch logs it and
        ' returns False.
        Dim breturn As Boolean = False
        Try
            Try
                Dim strSQL As String
                Dim strFileExtension As String
                Dim strFileName As String
                Dim dsDel As DataSet
                Dim SDFID As String
                Dim i As Integer
                Dim strPath As String
                Dim strDFID As String
                Dim tmppath As String
                Dim dRow() As String

                ' GetPath's result is split on ">": dRow(0) is the stored path handed to
                ' mySocket.FileDelete at the end, and for a single file dRow(1) is passed to
                ' PermanentAuditEventDel.
                strPath = MainModule.GetPath(strFileFolderID.ToString, "N")
                dRow = strPath.Split(">")
                strFileExtension = ""
                ' Dispatches on the ID prefix; an ID with any other prefix skips both branches but
                ' still reaches the final delete of dRow(0).
                If strFileFolderID.Substring(0, 2) = "FD" Then
                    'Logic to delete the folder tree recursively
                    arrParam = New ArrayList
                    arrValue = New ArrayList
                    arrParam.Add("FID")
                    arrValue.Add(strFileFolderID)
                    arrParam.Add("STATE")
                    arrValue.Add("N")
                    arrParam.Add("FOLDERFLAG")
                    arrValue.Add("N")
                    dsDel = objDB.storeProcedureDataset("GET_FOLDERS_FILES", arrParam, arrValue, Nothing)
                    arrParam = Nothing
                    arrValue = Nothing
                    ' Walks the procedure's rows from last to first, so later rows are deleted
                    ' before earlier ones. Column 0 holds a backslash-separated path whose last
                    ' segment is the ID, e.g. "A\B\ABCDEFGHIJ" gives "ABCDEFGHIJ".
                    For i = dsDel.Tables(0).Rows.Count - 1 To 0 Step -1
                        SDFID = dsDel.Tables(0).Rows(i).Item(0).ToString.Substring(dsDel.Tables(0).Rows(i).Item(0).ToString.LastIndexOf("\") + 1)
                        If SDFID.Substring(0, 2) = "FL" Then
                            ' Reset for every row so a previous file's extension is not reused for
                            ' a name without a dot.
                            strFileExtension = ""
                            strFileName = MainModule.GetFileName(SDFID)
                            If Not strFileName Is Nothing Then
                                If InStr(strFileName, ".", CompareMethod.Text) > 0 Then
                                    ' Takes the text from the last dot, e.g. "a.b.pdf" gives
                                    ' ".pdf"; a name without a dot keeps the empty extension.
                                    strFileExtension = strFileName.Substring(strFileName.LastIndexOf("."))
                                End If
                            End If

                            ' Order per file: record the delete event, remove its audit rows,
                            ' remove the container row, delete version rows and files, then delete
                            ' the stored file at strDocsPath plus the row's path plus the
                            ' extension.
                            AddEvent(SDFID, AuditEvent.DELETE, False)
                            PermanentAuditEventDel(SDFID, dsDel.Tables(0).Rows(i).Item(1).ToString.Substring(dsDel.Tables(0).Rows(i).Item(1).ToString.LastIndexOf("\") + 1))
                            strSQL = "Delete from container where fileid='" & Replace(SDFID, "'", "''") & "'"
                            objDB.cmdExecuteNonQuery(strSQL, Nothing, Nothing)
                            DeleteFileVersion(SDFID, strFileExtension)
                            mySocket.FileDelete(strDocsPath & "\" & dsDel.Tables(0).Rows(i).Item(0).ToString + strFileExtension)
                            breturn = True
                        ElseIf SDFID.Substring(0, 2) = "FD" Then
                            ' Runs only when tmppath does not contain this row's path, the same
                            ' test that guards the root folder below and the final file delete; it
                            ' removes the folder's audit and structure rows.
                            If InStr(tmppath, dsDel.Tables(0).Rows(i).Item(0), CompareMethod.Binary) <= 0 Then
                                strSQL = "delete from audittrail where Folderid='" & Replace(SDFID, "'", "''") & "'"
                                objDB.cmdExecuteNonQuery(strSQL, Nothing, Nothing)
                                strSQL = "Delete from folderstructure where folderid='" & Replace(SDFID, "'", "''") & "'"
                                objDB.cmdExecuteNonQuery(strSQL, Nothing, Nothing)
                            End If
                        End If
                    Next
                    ' The root folder's own audit and structure rows are removed only after all
                    ' rows of its tree have been processed.
                    If InStr(tmppath, dRow(0), CompareMethod.Binary) <= 0 Then
                        strSQL = "delete from audittrail where Folderid='" & Replace(strFileFolderID, "'", "''") & "'"
                        objDB.cmdExecuteNonQuery(strSQL, Nothing, Nothing)
                        strSQL = "Delete from folderstructure where folderid='" & Replace(strFileFolderID, "'", "''") & "'"
                        objDB.cmdExecuteNonQuery(strSQL, Nothing, Nothing)
                    End If
                    breturn = True
                ElseIf strFileFolderID.Substring(0, 2) = "FL" Then

                    strFileName = MainModule.GetFileName(strFileFolderID)
                    If Not strFileName Is Nothing Then
                        If InStr(strFileName, ".", CompareMethod.Text) > 0 Then
                            strFileExtension = strFileName.Substring(strFileName.LastIndexOf("."))
                        End If
                    End If

                    AddEvent(strFileFolderID, AuditEvent.DELETE, False)
                    ' For a single file, the value passed is dRow(1) from GetPath instead of a
                    ' segment of a procedure row.
                    PermanentAuditEventDel(strFileFolderID, dRow(1))
                    strSQL = "Delete from container where fileid='" & Replace(strFileFolderID, "'", "''") & "'"
                    objDB.cmdExecuteNonQuery(strSQL, Nothing, Nothing)
                    DeleteFileVersion(strFileFolderID, strFileExtension)
                    ' Stored files carry their extension, so it is appended here before dRow(0) is
                    ' deleted below.
                    dRow(0) = dRow(0).ToString + strFileExtension
                    breturn = True
                End If
                ' Shared by both branches: for a folder dRow(0) is deleted as returned by GetPath,
                ' and for a file it already has the extension appended.
                If InStr(tmppath, dRow(0), CompareMethod.Binary) <= 0 Then
                    mySocket.FileDelete(dRow(0))
                    breturn = True
                End If
            Catch ex As Exception
                ' Passes the exception to the outer catch, which logs it instead of letting it
                ' reach the caller.
                Throw ex
            End Try
        Catch ex As Exception
            ' The error is always logged; the message box appears only when Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        Return breturn
    End Function
    ''' <summary>
    ''' Deletes the stored files and rows of every version whose ID starts with the given base ID,
    ''' using the base file's extension for each version file.
    ''' </summary>
    Private Shared Sub DeleteFileVersion(ByVal FileID As String, ByVal StrFileExtension As String)
        Try
            Dim strFilePath As String
            ' Matches on the first 10 characters of fileid, so every version ID built on the base
            ' ID is returned; the reader goes into the shared fbReader field.
            fbReader = objDB.cmdExecuteReader("select fileid, filepath from FileVersion where substring(fileid from 1 for 10)='" & Replace(FileID, "'", "''") & "'")
            While fbReader.Read
                ' The path is the directory part of filepath (up to its last "\"), or its first 10
                ' characters when it has no "\", then "\", the version fileid and the extension:
                ' filepath "A\B\X", fileid "V", ".pdf" gives "A\B\V.pdf". A filepath without "\"
                ' and shorter than 10 characters makes Substring throw.
                strFilePath = (fbReader.Item("filepath").ToString.Substring(0, IIf(InStr(fbReader.Item("filepath").ToString, "\", CompareMethod.Binary) > 0, (fbReader.Item("filepath").ToString.LastIndexOf("\")), 10)) + "\") & fbReader.Item("fileid") & StrFileExtension
                mySocket.FileDelete(strDocsPath & "\" & strFilePath)
            End While
            ' Disposes the command behind the reader before objDB is used again for the delete.
            objDB.fbCmd.Dispose()
            ' The rows go only after every file delete succeeded; any exception skips this, is
            ' logged, leaves the rows in place, and PermanentDelete is not told.
            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & Replace(FileID, "'", "''") & "'", Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills rmDrives from index 0 with the roots of drives whose type code is 5.
    ''' </summary>
    Public Shared Sub CheckDrives()
        Try
            Dim drives() As String = System.IO.Directory.GetLogicalDrives()
            Dim driveType As Integer
            Dim li As IEnumerator = drives.GetEnumerator
            Dim i As Int16 = 0
            While li.MoveNext
                ' i counts matches and indexes rmDrives; slots past the last match keep their
                ' earlier contents, and more matches than slots throws, which the catch logs,
                ' leaving earlier slots filled.
                driveType = GetDriveType(li.Current)
                Select Case driveType
                    Case 5
                        rmDrives(i) = li.Current
                        i += 1
                End Select
            End While
        Catch objException As Exception
            WriteLog(objException.ToString)
            If Show_Error Then
                MsgBox(objException.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Decides blnPPUpdate for row intIndex of the Container table by asking the
    ''' CHECK_PROFILE_PROPERTY procedure about its source and strDestPath, prompting the user when
    ''' the result is "0".
    ''' </summary>
    Private Shared Sub CheckProfileProperty(ByVal intIndex As Integer)
        Try
            ' During an import or a scan no check runs and blnPPUpdate is simply set True.
            If blnImport = False And blnScan = False Then
                Dim SQLPName As New ArrayList
                Dim SQLPValue As New ArrayList
                Dim fbProfilereader As FbDataReader
                Dim strSFileID As String
                'Fix for Incident No: 806
                'To check Whether profile properties are found for this file.
                If dsFile.Tables("Container").Rows(intIndex)("ParentFolderPath") <> "\File" Then
                    ' For rows outside "\File" the source ID is the 10 characters after the last
                    ' "\" of SFilePath, e.g. "X\Y\ABCDEFGHIJ.pdf" gives "ABCDEFGHIJ"; fewer than
                    ' 10 characters there makes Substring throw.
                    strSFileID = dsFile.Tables("Container").Rows(intIndex).Item("SFilePath").ToString
                    strSFileID = strSFileID.Substring(strSFileID.LastIndexOf("\") + 1, 10)
                    SQLPName.Add("SOURCEID")
                    SQLPValue.Add(strSFileID)
                    SQLPName.Add("DESTINATIONID")
                    ' InStr returns a position, and any non-zero value counts as True; the
                    ' destination ID is the last segment of strDestPath, or the whole value when
                    ' it has no "\".
                    If InStr(strDestPath, "\", CompareMethod.Binary) Then
                        SQLPValue.Add(strDestPath.Substring(strDestPath.LastIndexOf("\") + 1))
                    Else
                        SQLPValue.Add(strDestPath)
                    End If
                    SQLPName.Add("OPT")
                    SQLPValue.Add(1)
                Else
                    ' For "\File" rows the first 10 characters of FileID are used, so a
                    ' 15-character version ID added by FillContainer maps to its base file; a
                    ' destination without "\" is cut to 10 characters.
                    strSFileID = dsFile.Tables("Container").Rows(intIndex).Item("FileID").ToString
                    SQLPName.Add("SOURCEID")
                    SQLPValue.Add(strSFileID.Substring(0, 10))
                    SQLPName.Add("DESTINATIONID")
                    If InStr(strDestPath, "\", CompareMethod.Binary) Then
                        SQLPValue.Add(strDestPath.Substring(strDestPath.LastIndexOf("\") + 1))
                    Else
                        SQLPValue.Add(strDestPath.Substring(0, 10))
                    End If
                    SQLPName.Add("OPT")
                    SQLPValue.Add(2)
                End If
                fbProfilereader = objDB.storeProcedureReader("CHECK_PROFILE_PROPERTY", SQLPName, SQLPValue)
                ' Every row read resets blnPPUpdate, so with several rows the last one decides,
                ' and with no rows blnPPUpdate keeps whatever value it already had.
                While fbProfilereader.Read
                    If strSFileID.Substring(0, 2) = "FD" Then
                        If fbProfilereader.Item(0).ToString.Trim = "0" Then
                            ' The folder prompt is shown only while strPPMsg is empty, so any
                            ' answer stored there suppresses later folder prompts; it shows
                            ' ParentFolderPath without its first character.
                            If strPPMsg = "" Then
                                Dim frmOW As New frmOWMessage(dsFile.Tables("Container").Rows(intIndex)("ParentFolderPath").ToString.Substring(1), 1)
                                frmOW.ShowDialog()
                                strPPMsg = frmOW.GetRetValue()
                                frmOW.Close()
                                ' Lets the UI process pending messages after the dialog closes and
                                ' before it is disposed.
                                Application.DoEvents()
                                frmOW.Dispose()
                            End If
                            blnPPUpdate = False
                        Else
                            blnPPUpdate = True
                        End If
                    ElseIf strSFileID.Substring(0, 2) = "FL" Then
                        If fbProfilereader.Item(0).ToString.Trim = "0" Then
                            ' Unlike the folder case, the file prompt also appears again when the
                            ' stored answer is "No".
                            If strPPMsg = "" Or strPPMsg = "No" Then
                                Dim frmOW As New frmOWMessage(dsFile.Tables("Container").Rows(intIndex)("FileName"), 2)
                                frmOW.ShowDialog()
                                strPPMsg = frmOW.GetRetValue()
                                frmOW.Close()
                                Application.DoEvents()
                                frmOW.Dispose()
                            End If
                            blnPPUpdate = False
                        Else
                            blnPPUpdate = True
                        End If
                    End If
                End While
                fbProfilereader.Close()
            Else
                blnPPUpdate = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Unlike the other methods here, the exception is rethrown after logging, so the
            ' caller sees the failure.
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copied into FolderID and DestinationFilePath of every row GetFolderFile and FillContainer
    ''' add, so both must hold the target values before either runs; a Nothing value makes ToString
    ''' throw and the row is not added.
    ''' </summary>
    Private Shared strFolderHeaderIDPath As String
    Private Shared strFolderHeaderID As String
    'Fix for incident No.439
    'To add the file regarding the folder added.
    Private Shared Sub GetFolderFile(ByVal strFolderID As String, ByVal strSourcePath As String, ByVal strParentFolderNamePath As String)
        ' Adds a Container row for each undeleted file of a folder, or one placeholder row if it
        ' has none, then recurses into each undeleted child folder with an extended name path.
        Try
            Dim blnOK As Boolean
            Dim blnPresent As Boolean = False
            Dim fbFileReader As FbDataReader
            Dim strSPath() As String
            Dim drNewTrowFolder As DataRow

            'To get the files in the folder
            fbFileReader = objDB.cmdExecuteReader("Select FileID from CONTAINER where FOLDERID='" & Replace(strFolderID.ToString, "'", "''") & "' and FILEDELETEFLAG <> 'Y'")
            ' strSPath(0) is the folder's stored path, which prefixes the source path of every
            ' file and placeholder row.
            strSPath = MainModule.GetPath(strFolderID.ToString, "N").Split(">")

            While fbFileReader.Read

                blnOK = True
                blnPresent = True
                ' Each file is passed with the source path "<folder path>\<FileID>"; FillContainer
                ' appends the extension itself.
                FillContainer(CType(fbFileReader.Item("FileID"), System.String), strSPath(0).ToString & "\" & fbFileReader.Item("FileID"), strParentFolderNamePath)
            End While
            fbFileReader.Close()

            'This is to check whether the folder contains any files.
            If Not blnPresent And blnOK Then
                fbFileReader = objDB.cmdExecuteReader("Select * from folderstructure where FOLDERID='" & Replace(strFolderID.ToString, "'", "''") & "'")
                If fbFileReader.Read() Then
                    drNewTrowFolder = dsFile.Tables("Container").NewRow
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("FILEID")) = strFolderID
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("FolderID")) = strFolderHeaderID
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("FILENAME")) = ""
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("fileDesc")) = fbFileReader.Item("FOLDERDESC").ToString
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("versionNote")) = ""
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("SFilepath")) = strSPath(0).ToString
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("ParentFolderPath")) = strParentFolderNamePath
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("DestinationFilePath")) = strFolderHeaderIDPath.ToString
                    dsFile.Tables("Container").Rows.Add(drNewTrowFolder)
                End If
                fbFileReader.Close()
            End If
            ' blnOK stays False only when no undeleted file was read, so an empty folder still
            ' appears in dsFile as a row with the folder ID, an empty name, its description and
            ' PageCount 0.
            If Not blnOK Then
                fbFileReader = objDB.cmdExecuteReader("Select * from folderstructure where FOLDERID='" & Replace(strFolderID.ToString, "'", "''") & "'")
                If fbFileReader.Read() Then
                    drNewTrowFolder = dsFile.Tables("Container").NewRow
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("FILEID")) = strFolderID
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("FolderID")) = strFolderHeaderID
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("FILENAME")) = ""
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("fileDesc")) = fbFileReader.Item("FOLDERDESC").ToString
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("versionNote")) = ""
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("SFilepath")) = strSPath(0).ToString
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("ParentFolderPath")) = strParentFolderNamePath
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("PageCount")) = 0
                    drNewTrowFolder.Item(dsFile.Tables("Container").Columns("DestinationFilePath")) = strFolderHeaderIDPath.ToString
                    dsFile.Tables("Container").Rows.Add(drNewTrowFolder)
                End If
                fbFileReader.Close()
            End If

            'This to get the child folder and its files
            fbFileReader = objDB.cmdExecuteReader("Select FOLDERID,FOLDERNAME from folderstructure where FOLDERHEADER='" & Replace(strFolderID.ToString, "'", "''") & "' and FOLDERDELETEFLAG <>'Y'")

            While fbFileReader.Read
                ' strSourcePath is extended in place, so for siblings A then B under "P" the calls
                ' receive "P\A" and then "P\A\B", while the name path is built fresh from
                ' strParentFolderNamePath for each child.
                strSourcePath = strSourcePath & "\" & fbFileReader.Item("FolderName").ToString
                ' An exception inside a child call is caught there, so this loop continues with
                ' the next sibling.
                GetFolderFile(fbFileReader.Item("FolderID").ToString, strSourcePath.ToString, strParentFolderNamePath + "\" + fbFileReader.Item("FolderName").ToString)
            End While
            fbFileReader.Close()
        Catch objException As Exception
            WriteLog(objException.ToString)
            If Show_Error Then
                MsgBox(objException.ToString)
            End If
        End Try
    End Sub


    'Fix for incident No.439
    Private Shared Sub FillContainer(ByVal strFileID As String, ByVal strSourceFilePath As String, Optional ByVal strParentFDPath As String = "")
        ' Declared outside the Try so the Finally block can close it on every path, including
        ' after an exception.
        Dim fbReader As FbDataReader
        Try
            Dim drNewTrow As DataRow
            'To check whether the passed fileid is a subfile or a file
            If strFileID.Length = 10 Then
                fbReader = objDB.cmdExecuteReader("Select * from CONTAINER where Fileid='" & Replace(strFileID, "'", "''") & "'")

                If fbReader.Read Then
                    drNewTrow = dsFile.Tables("Container").NewRow
                    drNewTrow.Item(dsFile.Tables("Container").Columns("FILEID")) = fbReader.Item("FileID").ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("FolderID")) = strFolderHeaderID.ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("FILENAME")) = fbReader.Item("FileName").ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("fileSize")) = fbReader.Item("FileSize").ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("fileDesc")) = fbReader.Item("FileDesc").ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("versionNote")) = fbReader.Item("versionnote").ToString
                    ' The extension from the last dot of the stored name is appended, e.g.
                    ' "C:\Docs\ABCDEFGHIJ" with "a.b.pdf" gives "C:\Docs\ABCDEFGHIJ.pdf".
                    If InStr(fbReader.Item("FileName").ToString, ".", CompareMethod.Binary) Then
                        drNewTrow.Item(dsFile.Tables("Container").Columns("SFilepath")) = strSourceFilePath & fbReader.Item("FileName").ToString.Substring(fbReader.Item("FileName").ToString.LastIndexOf("."))
                    Else
                        drNewTrow.Item(dsFile.Tables("Container").Columns("SFilepath")) = strSourceFilePath
                    End If
                    ' These columns are copied as raw values, so database nulls come across as
                    ' DBNull.
                    drNewTrow.Item(dsFile.Tables("Container").Columns("OCR_FLAG")) = fbReader.Item("OCR_FLAG")
                    If strParentFDPath.ToString <> "\File" Then
                        drNewTrow.Item(dsFile.Tables("Container").Columns("ParentFolderPath")) = strParentFDPath
                    Else
                        drNewTrow.Item(dsFile.Tables("Container").Columns("ParentFolderPath")) = "\File"
                    End If
                    drNewTrow.Item(dsFile.Tables("Container").Columns("DestinationFilePath")) = strFolderHeaderIDPath.ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("Thumbnail")) = fbReader.Item("Thumbnail")
                    drNewTrow.Item(dsFile.Tables("Container").Columns("LinkTo")) = fbReader.Item("LinkTo")
                    drNewTrow.Item(dsFile.Tables("Container").Columns("Notes")) = fbReader.Item("Notes")
                    drNewTrow.Item(dsFile.Tables("Container").Columns("PageCount")) = fbReader.Item("PageCount")
                    dsFile.Tables("Container").Rows.Add(drNewTrow)
                End If
            ElseIf strFileID.Length = 15 Then
                ' The join links a version to its base file through the first 10 characters of the
                ' version ID, taking name and description from the base and size, thumbnail and
                ' page count from the version.
                fbReader = objDB.cmdExecuteReader("Select Filename,FileDesc,Fileversion.filepath,Fileversion.FileSize,fileversion.fileid, FileVersion.Thumbnail,FileVersion.PageCount  from container,fileversion where container.fileid = SUBSTRLEN(fileversion.fileid,1,10) and  fileversion.fileid='" & Replace(strFileID, "'", "''") & "'")
                If fbReader.Read Then
                    drNewTrow = dsFile.Tables("Container").NewRow
                    drNewTrow.Item(dsFile.Tables("Container").Columns("FILEID")) = fbReader.Item("FileID").ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("FolderID")) = strFolderHeaderID.ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("FILENAME")) = fbReader.Item("FileName").ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("fileSize")) = fbReader.Item("FileSize").ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("fileDesc")) = fbReader.Item("FileDesc").ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("versionNote")) = ""
                    If InStr(fbReader.Item("FileName").ToString, ".", CompareMethod.Binary) Then
                        ' Replaces the last segment of the source path with the version ID, e.g.
                        ' "C:\Docs\ABCDEFGHIJ" becomes "C:\Docs\" plus the version ID plus ".pdf".
                        drNewTrow.Item(dsFile.Tables("Container").Columns("SFilepath")) = strSourceFilePath.Substring(0, strSourceFilePath.LastIndexOf("\") + 1) & fbReader.Item("FileID").ToString & fbReader.Item("FileName").ToString.Substring(fbReader.Item("FileName").ToString.LastIndexOf("."))
                    Else
                        drNewTrow.Item(dsFile.Tables("Container").Columns("SFilepath")) = strSourceFilePath.Substring(0, strSourceFilePath.LastIndexOf("\") + 1) & fbReader.Item("FileID").ToString
                    End If
                    ' Versions are always placed under "\File", so CheckProfileProperty takes
                    ' their source ID from the first 10 characters of FileID; Notes and OCR_FLAG
                    ' are not set for them.
                    drNewTrow.Item(dsFile.Tables("Container").Columns("ParentFolderPath")) = "\File"
                    drNewTrow.Item(dsFile.Tables("Container").Columns("DestinationFilePath")) = strFolderHeaderIDPath.ToString
                    drNewTrow.Item(dsFile.Tables("Container").Columns("Thumbnail")) = fbReader.Item("Thumbnail")
                    'Fix for Incident No: 650
                    drNewTrow.Item(dsFile.Tables("Container").Columns("LinkTo")) = System.DBNull.Value
                    drNewTrow.Item(dsFile.Tables("Container").Columns("PageCount")) = fbReader.Item("PageCount")
                    dsFile.Tables("Container").Rows.Add(drNewTrow)
                End If
            End If
        Catch objException As Exception
            WriteLog(objException.ToString)
            If Show_Error Then
                MsgBox(objException.ToString)
            End If
        Finally
            If Not fbReader Is Nothing Then
                fbReader.Close()
            End If
        End Try

    End Sub

End Class
End Namespace
