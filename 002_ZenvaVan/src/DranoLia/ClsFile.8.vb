' Transfers repository documents and folders to a new location through mySocket and then removes
' the source records from the database. Socket handles one row of dsFile's "Container" table: it
' either uploads an imported or scanned file or moves or copies an existing one, always writing
' under strDocsPath\strDestPath with strMaxFileID as the new name. DeleteFileFromSource then drops
' that row's container record, repoints its links and task documents to the new id, and gathers
' the codes of source folders into arrDeleteFolderList, starting a new list at row index 0.
' DeleteFolderFromSouce or DeleteFromSrc_Rollback then purges the structure, profile and audit
' rows of those folders, so the shared fields must already hold the current batch's values when
' they run.
#Region "Import NameSpace"
Imports System.Exception
Imports System.IO
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Image
Imports DevExpress.XtraEditors
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.text.RegularExpressions
#End Region

Namespace DranoLia
Partial Public Class clsFile

#Region "Variable Declarations"

    ''' <summary>
    ''' Destination folder under strDocsPath; every transfer writes to
    ''' strDocsPath\strDestPath\&lt;new id&gt;[extension].
    ''' </summary>
    Private Shared strDestPath As String
    ''' <summary>
    ''' New file id used as the target file name, and when set, as the value that replaces the old
    ''' FileID in LinkTo and TaskDocuments.
    ''' </summary>
    Private Shared strMaxFileID As String

    Private Shared blnsocketConnect As String
    ''' <summary>
    ''' Emptied at the end of both folder purge routines so the next batch starts clean.
    ''' </summary>
    Private Shared arrFolderList As ArrayList
    ''' <summary>
    ''' Folder codes collected by DeleteFileFromSource, each added once, in arrival order; the
    ''' rollback treats the last entry differently from the others.
    ''' </summary>
    Private Shared arrDeleteFolderList As ArrayList

#End Region

#Region "Rollback function used when cancel window is pressed before processing the cut and paste"

    ''' <summary>
    ''' Does nothing during an import. A drag that is not a copy, or a Cut, marks the source
    ''' folder's tab for a tree refresh. Unless blnOuttoIn is set, it then deletes the
    ''' FOLDERSTRUCTURE, FOLDERPROFILE and audittrail rows of every collected folder except the
    ''' last. The last folder goes only if it has no files in container and no child folders. A Copy
    ''' skips the purge.
    ''' </summary>
    Public Shared Sub DeleteFromSrc_Rollback(ByVal myRow As DataRow)
        Try
            If blnImport = False Then
                If blnDragOrCopy = True Then
                    If blnDragOrCopy = True Then
                        If blnFlagDragCopy = False Then
                            ' The key is the name of the folder holding the source path, e.g.
                            ' SFilePath "A\FD01\FL05" gives GetDirectoryName "A\FD01" and key
                            ' "FD01".
                            If htTabCollection.ContainsKey(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(myRow("SFilePath")))) Then
                                htTabCollection.Item(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(myRow("SFilePath")))) = "TRUE" 'for refreshing treeview
                            End If

                            If blnOuttoIn = False Then
                                If Not arrDeleteFolderList Is Nothing Then
                                    Dim i As Short
                                    ' Stops at Count - 2 so the last collected folder is left for
                                    ' the emptiness check below; with zero or one entries the loop
                                    ' does not run.
                                    For i = 0 To arrDeleteFolderList.Count - 2
                                        ' Each folder's deletes have their own Try with an empty
                                        ' Catch, so a failure on one folder is swallowed and the
                                        ' loop goes on to the next.
                                        Try
                                            If arrDeleteFolderList(i).ToString <> "" Then
                                                objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" + Replace(arrDeleteFolderList(i).ToString, "'", "''") + "'")
                                                objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" + Replace(arrDeleteFolderList(i).ToString, "'", "''") + "'")
                                                objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" + Replace(arrDeleteFolderList(i).ToString, "'", "''") + "'")
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    Next
                                    If arrDeleteFolderList.Count > 0 Then
                                        If arrDeleteFolderList(arrDeleteFolderList.Count - 1) <> "" Then
                                            Dim strSFilePath As String
                                            Dim arrPathParts() As String
                                            strSFilePath = myRow("SFilepath")
                                            ' A last segment starting "FL" is a file, so its
                                            ' parent segment is the folder; "FD" means the path is
                                            ' the folder itself. Both "X\FD03\FL10" and "X\FD03"
                                            ' give "FD03". A last segment shorter than two
                                            ' characters makes Substring throw, which the outer
                                            ' handler logs and rethrows.
                                            arrPathParts = strSFilePath.Split("\")
                                            Dim strFoldercode As String
                                            If arrPathParts(arrPathParts.Length - 1).Substring(0, 2) = "FL" Then
                                                strFoldercode = arrPathParts(arrPathParts.Length - 2)
                                            ElseIf arrPathParts(arrPathParts.Length - 1).Substring(0, 2) = "FD" Then
                                                strFoldercode = arrPathParts(arrPathParts.Length - 1)
                                            End If
                                            ' The folder is kept while any file or child folder
                                            ' still refers to it; this early exit also skips the
                                            ' arrFolderList.Clear at the end.
                                            If objDB.cmdExecuteScalar("select count(fileid) from container where folderid='" + Replace(strFoldercode, "'", "''") + "'") > 0 OrElse objDB.cmdExecuteScalar("select count(folderid) from folderstructure where folderheader='" + Replace(strFoldercode, "'", "''") + "'") > 0 Then
                                                Exit Sub
                                                'Delete in last folderid agains the folderid
                                            Else
                                                objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" + Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") + "'")
                                                objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" + Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") + "'")
                                                objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" + Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") + "'")
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                ElseIf strCutorCopy = "Cut" Then
                    ' Same purge as the drag branch, but the refresh mark is only set when the row
                    ' has a source path.
                    If Not myRow("SFilePath") = "" Then
                        If htTabCollection.ContainsKey(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(myRow("SFilePath")))) Then
                            htTabCollection.Item(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(myRow("SFilePath")))) = "TRUE" 'for refreshing treeview
                        End If
                    End If

                    If blnOuttoIn = False Then
                        If Not arrDeleteFolderList Is Nothing Then
                            Dim i As Short
                            For i = 0 To arrDeleteFolderList.Count - 2
                                Try
                                    If arrDeleteFolderList(i).ToString <> "" Then
                                        objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" + Replace(arrDeleteFolderList(i).ToString, "'", "''") + "'")
                                        objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" + Replace(arrDeleteFolderList(i).ToString, "'", "''") + "'")
                                        objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" + Replace(arrDeleteFolderList(i).ToString, "'", "''") + "'")
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                            If arrDeleteFolderList.Count > 0 Then
                                If arrDeleteFolderList(arrDeleteFolderList.Count - 1) <> "" Then
                                    Dim strSFilePath As String
                                    Dim arrPathParts() As String
                                    strSFilePath = myRow("SFilepath")
                                    arrPathParts = strSFilePath.Split("\")
                                    Dim strFoldercode As String
                                    If arrPathParts(arrPathParts.Length - 1).Substring(0, 2) = "FL" Then
                                        strFoldercode = arrPathParts(arrPathParts.Length - 2)
                                    ElseIf arrPathParts(arrPathParts.Length - 1).Substring(0, 2) = "FD" Then
                                        strFoldercode = arrPathParts(arrPathParts.Length - 1)
                                    End If
                                    If objDB.cmdExecuteScalar("select count(fileid) from container where folderid='" + Replace(strFoldercode, "'", "''") + "'") > 0 OrElse objDB.cmdExecuteScalar("select count(folderid) from folderstructure where folderheader='" + Replace(strFoldercode, "'", "''") + "'") > 0 Then
                                        Exit Sub
                                        'Delete in last folderid agains the folderid
                                    Else
                                        objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" + Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") + "'")
                                        objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" + Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") + "'")
                                        objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" + Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") + "'")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                arrFolderList.Clear()
            End If
        Catch ex As Exception
            ' Errors are logged, shown when Show_Error is on, and then rethrown to the caller.
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try
    End Sub
    Private Sub RollBackTransaction(ByVal intIndex As Integer)
        Try
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Purges every collected folder code, including the last, without checking whether the folder
    ''' still holds files or children.
    ''' </summary>
    Private Shared Sub DeleteFolderFromSouce()
        Try
            Dim b(512) As Byte
            Dim s As String
            Dim shtCount As Int16

            For shtCount = 0 To CShort(arrDeleteFolderList.Count - 1)
                s = System.Text.Encoding.ASCII.GetString(b)
                Try
                    ' Empty entries are skipped; a failure on one folder is swallowed so the rest
                    ' are still processed.
                    If arrDeleteFolderList(shtCount).ToString <> "" Then
                        objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" + Replace(arrDeleteFolderList(shtCount).ToString, "'", "''") + "'")
                        objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" + Replace(arrDeleteFolderList(shtCount).ToString, "'", "''") + "'")
                        objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" + Replace(arrDeleteFolderList(shtCount).ToString, "'", "''") + "'")
                    End If
                Catch ex As Exception
                End Try
            Next
            arrFolderList.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try
    End Sub

#Region "Delete File From Source"
    ''' <summary>
    ''' Handles the row at intIndex after its transfer. It releases checkout and repoints references
    ''' from the old FileID to strMaxFileID, queues the source path in INDEX_DELETE and deletes the
    ''' container row. It then records the row's folder for later purging. Index 0 starts a new
    ''' folder list, so callers must process a batch from row 0 upward for the list to cover the
    ''' whole batch.
    ''' </summary>
    Private Shared Sub DeleteFileFromSource(ByVal intIndex As Integer)
        Dim parentFolder As String
        Dim arrPathParts() As String
        Dim strFoldercode As String
        Try
            ' In VB a string compared with Nothing is treated like the empty string, so both
            ' Nothing and "" skip the relinking.
            If strMaxFileID <> Nothing Then
                objDB.cmdExecuteNonQuery("Update Container Set checkoutflg='0',checkoutby=Null, LinkTo ='" & Replace(strMaxFileID.Trim, "'", "''") & "' where LinkTo ='" & Replace(dsFile.Tables("Container").Rows(intIndex)("FileID").ToString, "'", "''") & "'")
                objDB.cmdExecuteNonQuery("Update TaskDocuments set Fileid='" & Replace(strMaxFileID.Trim, "'", "''") & "' where Fileid='" & Replace(dsFile.Tables("Container").Rows(intIndex)("FileID").ToString, "'", "''") & "'")
            End If
            ' The path is stored before the container row is deleted, because the row's data is
            ' read from dsFile, not from the database.
            objDB.cmdExecuteNonQuery("Insert into  INDEX_DELETE VALUES('" & Replace(dsFile.Tables("Container").Rows(intIndex)("SFilePath").ToString, "'", "''") & "')")
            objDB.cmdExecuteNonQuery("Delete from container where fileid ='" + Replace(dsFile.Tables("Container").Rows(intIndex)("FileID").ToString, "'", "''") + "'")
            If intIndex = 0 Then
                arrDeleteFolderList = New ArrayList
            End If

            ' Rows whose parent is the root "\File", or that have no parent path, are not inside a
            ' folder, so nothing is queued.
            If dsFile.Tables("Container").Rows(intIndex)("ParentFolderPath") <> "\File" And dsFile.Tables("Container").Rows(intIndex)("ParentFolderPath") <> "" Then
                parentFolder = dsFile.Tables("Container").Rows(intIndex)("SFilepath")
                arrPathParts = parentFolder.Split("\")
                If arrPathParts(arrPathParts.Length - 1).Substring(0, 2) = "FL" Then
                    strFoldercode = arrPathParts(arrPathParts.Length - 2)
                ElseIf arrPathParts(arrPathParts.Length - 1).Substring(0, 2) = "FD" Then
                    strFoldercode = arrPathParts(arrPathParts.Length - 1)
                End If
                ' A code is queued only if the folder exists in folderstructure and is not already
                ' listed, so each folder appears once.
                If objDB.cmdExecuteScalar("select count(folderid) from folderstructure where folderid='" + Replace(strFoldercode, "'", "''") + "'") > 0 Then
                    If Not arrDeleteFolderList.Contains(strFoldercode) Then
                        arrDeleteFolderList.Add(strFoldercode)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try
    End Sub

#End Region

#Region "Spawn Socket"
    ''' <summary>
    ''' Shortcut (.lnk) rows return True without any transfer. Imports and scans first refuse a
    ''' source file that is open, showing message A104, and then upload it. Every other row goes
    ''' through the cut/copy path. On an exception the function returns its default value, False.
    ''' </summary>
    Private Shared Function Socket(ByVal intIndex As Integer) As Boolean
        Try
            If Path.GetExtension(dsFile.Tables("Container").Rows(intIndex)("FileName").ToString).ToLower = ".lnk" Then
                Return True
            End If

            If blnImport = True Or blnScan = True Then
                If dsFile.Tables("Container").Rows(intIndex)("SFilePath").ToString <> "" Then
                    'Checks if the file which has to be moved is open
                    If IsFileOpen(CStr(dsFile.Tables("Container").Rows(intIndex)("SFilePath"))) = True Then
                        XtraMessageBox.Show(objMain, Message("A104"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If

                If SocketForImport(intIndex) = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                If SocketForCutCopy(intIndex) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

    Private Shared Function RemoveIndex(ByVal strObjID As String) As Boolean
        Try
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

#Region "Copy Functions"


    ''' <summary>
    ''' Uploads the local file at SFilePath to
    ''' strDocsPath\strDestPath\&lt;strMaxFileID&gt;&lt;extension&gt;. A row with no file name
    ''' returns True without uploading anything. If strMaxFileID is Nothing, ToString throws and the
    ''' catch returns False.
    ''' </summary>
    Private Shared Function SocketForImport(ByVal intIndex As Integer) As Boolean
        Try
            Dim strFileName As String

            blnsocketConnect = True
            strFileName = dsFile.Tables("Container").Rows(intIndex)("FileName").ToString
            If strFileName.ToString <> "" Then                              'Valid File
                ' InStr returns the 1-based position of the dot, so any nonzero value counts as
                ' True.
                If InStr(strFileName.ToString, ".") Then                    'Extension present
                    'Check For invalid Chars in Extension
                    If Checkstring(strFileName.ToString, "\/:*?<>|") = True Then
                        XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    ' The extension is taken from the last dot, e.g. FileName "report.v1.docx"
                    ' with id "FL00123" uploads to "...\FL00123.docx".
                    If mySocket.uploadfile(dsFile.Tables("Container").Rows(intIndex)("SFilePath"), strDocsPath & "\" & strDestPath & "\" & strMaxFileID.ToString & strFileName.Substring(strFileName.LastIndexOf("."))) = True Then
                        Return True
                    Else
                        Return False
                    End If
                Else                                                    'No Extension
                    If mySocket.uploadfile(dsFile.Tables("Container").Rows(intIndex)("SFilePath"), strDocsPath & "\" & strDestPath & "\" & strMaxFileID.ToString) = True Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reports a file as open when opening it for reading throws. A missing file counts as not
    ''' open. PDFs are opened with VB FileOpen and a read lock, then closed at once. The PDF editor
    ''' on objMain is reset after every PDF check.
    ''' </summary>
    Public Shared Function IsFileOpen(ByVal strPath As String) As Boolean

        Dim oFs As System.IO.FileStream
        Dim intFileNumber As Integer
        Try
            If strPath.ToLower.EndsWith(".pdf") Then
                intFileNumber = FreeFile()
                If System.IO.File.Exists(strPath) Then
                    FileSystem.FileOpen(intFileNumber, strPath, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
                    FileClose(intFileNumber)
                End If
                Return False
            End If
            ' For a shortcut the target is checked, e.g. "C:\a\doc.txt.lnk" becomes
            ' "C:\a\doc.txt". This match is case-sensitive, unlike the lower-cased PDF test.
            If Microsoft.VisualBasic.Right(strPath, 4) = ".lnk" Then
                strPath = strPath.Substring(0, strPath.LastIndexOf("."))
            End If
            If System.IO.File.Exists(strPath) Then
                ' The FileStream constructor without a FileShare argument allows only shared
                ' reading, so a file another process holds open for writing fails here and counts
                ' as open.
                oFs = New System.IO.FileStream(strPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                oFs.Close()
            End If
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                If oFs Is Nothing = False Then
                    oFs.Close()
                End If
            End If
            Return True
        Finally
            ' Runs after every PDF check, whether or not the open succeeded.
            If strPath.ToLower.EndsWith(".pdf") Then
                objMain.AxVSPDFEditmain.[New]()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Moves or copies the item at SFilePath, a path relative to strDocsPath, into strDestPath
    ''' under strMaxFileID. A drag that is not a copy, or a Cut, moves; a drag copy, or a Copy,
    ''' uploads a duplicate. A path with no dot is treated by the first two letters of its last
    ''' segment: "FL" for a file without extension, "FD" for a folder.
    ''' </summary>
    Private Shared Function SocketForCutCopy(ByVal intIndex As Integer) As Boolean
        Try
            Dim strFilePath As String
            Dim strFileName As String

            strFileName = dsFile.Tables("Container").Rows(intIndex)("filename")
            strFilePath = dsFile.Tables("Container").Rows(intIndex)("SFilePath")

            blnsocketConnect = True

            ' The dot is searched in the whole relative path, so a dot in a folder name also takes
            ' this branch.
            If InStr(strFilePath.Trim, ".") Then
                ' If FileName has no dot, LastIndexOf returns -1, Substring(-1) throws, and the
                ' catch returns False.
                If InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "?") = 0 AndAlso InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "\") = 0 AndAlso InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "/") = 0 AndAlso InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "*") = 0 AndAlso InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "<") = 0 AndAlso InStr(strFileName.Substring(strFileName.LastIndexOf(".")), ">") = 0 AndAlso InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "|") = 0 Then
                    If (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse strCutorCopy = "Cut" Then
                        ' The new extension comes from SFilePath, not FileName, e.g.
                        ' "FD01\FL07.pdf" with id "FL09" becomes "...\FL09.pdf".
                        Return mySocket.FileMove(strDocsPath & "\" & strFilePath, strDocsPath & "\" & strDestPath & "\" & strMaxFileID & strFilePath.ToString.Substring(strFilePath.LastIndexOf(".")))
                    ElseIf (blnDragOrCopy = True AndAlso blnFlagDragCopy = True) OrElse strCutorCopy = "Copy" Then
                        Return mySocket.uploadfile(strDocsPath & "\" & strFilePath, strDocsPath & "\" & strDestPath & "\" & strMaxFileID & strFilePath.ToString.Substring(strFilePath.LastIndexOf(".")))
                    End If
                Else
                    XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Else
                If (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse strCutorCopy = "Cut" Then
                    ' These are the first two characters of the last segment; with no backslash
                    ' LastIndexOf gives -1, so they are read from the start of the path.
                    If strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1, 2) = "FL" Then
                        Return mySocket.FileMove(strDocsPath & "\" & strFilePath, strDocsPath & "\" & strDestPath & "\" & strMaxFileID)
                    ElseIf strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1, 2) = "FD" Then
                    End If
                ElseIf (blnDragOrCopy = True AndAlso blnFlagDragCopy = True) OrElse strCutorCopy = "Copy" Then
                    If strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1, 2) = "FL" Then
                        Return mySocket.uploadfile(strDocsPath & "\" & strFilePath, strDocsPath & "\" & strDestPath & "\" & strMaxFileID)
                    ElseIf strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1, 2) = "FD" Then
                        ' A copied folder that fails part way throws, and the catch below returns
                        ' False.
                        mySocket.copyDirectory(strDocsPath & "\" & strFilePath, strDocsPath & "\" & strDestPath)
                    End If
                End If
            End If
            ' Also reached for an "FD" folder under Cut, and when neither the move nor the copy
            ' condition matched.
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
        End Try
    End Function

#End Region

End Class
End Namespace
