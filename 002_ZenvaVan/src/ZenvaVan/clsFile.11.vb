' Builds versioned file names, deletes container and folder records from the database, and sends
' upload, cut and copy requests to a server through mySocket. Socket is the per-row entry point:
' it checks the Container row at intIndex, then passes it to SocketForImport when importing or
' scanning, or to SocketForCutCopy otherwise. These methods share module-level state that callers
' must set beforehand: dsFile, strDestPath, strMaxFileID, blnServerWF and the cut/copy flags.
' Errors go to WriteLog and are shown in a box when show_error is set.
Imports System
Imports System.Collections
Imports System.Data
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net.Mime.MediaTypeNames
Imports DevExpress.Skins
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain
Imports Microsoft.SqlServer.Management.Smo
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports System.Windows.forms
Namespace ZenvaVan
Partial Public Class clsFile

#Region "Get File Name"

    ''' <summary>
    ''' To GetFile/Folder Name if there are same versions.
    ''' </summary>
    Public Overloads Shared Function getFilename(ByVal strflnm As String) As String
        ' Returns the first "name_j.ext" path, counting j up from 1, that is not already in the
        ' file's directory. For example, if "a.txt" is passed and "a_1.txt" and "a_2.txt" exist,
        ' the loop rejects j=1 and j=2 and returns "a_3.txt".
        Try

            Dim strVersionName As String
            Dim objDir As New System.IO.DirectoryInfo(Path.GetDirectoryName(strflnm))
            Dim objFiles As System.IO.FileInfo()
            Dim strPattern As String = Path.GetFileNameWithoutExtension(strflnm) & "*" & Path.GetExtension(strflnm)
            ' The directory is listed once, and the loop only searches that list, so no further
            ' disk calls are made; a missing directory makes GetFiles throw.
            objFiles = objDir.GetFiles(strPattern, SearchOption.TopDirectoryOnly)
            Dim blnFileExists As Boolean = True
            Dim j As Integer = 1
            While (blnFileExists)
                strVersionName = Path.GetFileNameWithoutExtension(strflnm) & "_" & j & Path.GetExtension(strflnm)
                ' The pattern "name*.ext" can also match names such as "nameX_1.ext", so an exact
                ' name comparison decides whether each candidate is taken.
                If objFiles.Where(Function(fl) fl.Name = strVersionName).Select(Function(fl) fl.Name).Count > 0 Then
                    blnFileExists = True
                Else
                    blnFileExists = False
                End If
                j = j + 1
            End While
            ' Only the bare file name is returned, never the directory, and the plain unnumbered
            ' name is never returned even when it is free.
            Return strVersionName
        Catch ex As Exception
            ' After an exception nothing is assigned to the result, so the caller gets Nothing.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

#Region "RollBackTransaction"
    Private Sub RollBackTransaction(ByVal intIndex As Integer)

        Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Delete Folder From Source"
    Private Shared Sub DeleteFolderFromSouce()
        Try
            ' Collects every FolderId in the FolderStructure table that is not in arrNotDeleted
            ' and deletes all of them with one SQL statement.
            arrDeleteFolderList = New ArrayList
            Dim objRow As DataRow
            For Each objRow In dsFile.Tables("FolderStructure").Rows
                If arrNotDeleted.Contains(objRow("FolderId")) = False Then
                    arrDeleteFolderList.Add(objRow("FolderId"))
                End If
            Next

            ' ToArray with the String type needs every collected FolderId to be a string; any
            ' other value type throws here.
            Dim strFolderID As String() = CType(arrDeleteFolderList.ToArray(Type.GetType("System.String")), String())
            ' Single quotes are doubled inside each id, and the ids are joined into an IN list,
            ' e.g. ids FD1 and FD2 give "in ('FD1','FD2')". An empty list gives "in ('')".
            objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid in ('" & String.Join("','", strFolderID.Select(Function(strID) Replace(strID, "'", "''")).ToArray()) & "')")
            ' The shared lists are cleared so the next operation starts with no leftover entries.
            arrFolderList.Clear()
            arrNotDeleted.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            ' The exception is rethrown after logging, so the caller sees that the delete failed.
            Throw ex
        End Try


    End Sub
#End Region

#Region "Delete file From Source"
    Private Shared Sub DeleteFileFromSource(ByVal intIndex As Integer)
        Try

            ' The two-letter prefix of FileID picks the table: "FL" rows are deleted from
            ' container by fileid, and "FD" rows from folderstructure by folderid. Any other
            ' prefix deletes nothing.
            If dsFile.Tables("Container").Rows(intIndex)("FileID").ToString.StartsWith("FL") Then
                ' Ids listed in arrNotDeleted are kept, so they are skipped here in the same way
                ' as in DeleteFolderFromSouce.
                If arrNotDeleted.Contains(dsFile.Tables("Container").Rows(intIndex).Item("FileID").ToString) = False Then
                    objDB.cmdExecuteNonQuery("Delete from container where fileid ='" & Replace(dsFile.Tables("Container").Rows(intIndex)("FileID").ToString, "'", "''") & "'")
                End If
            ElseIf dsFile.Tables("Container").Rows(intIndex).Item("FileID").ToString.StartsWith("FD") Then
                If arrNotDeleted.Contains(dsFile.Tables("Container").Rows(intIndex).Item("FileID").ToString) = False Then
                    objDB.cmdExecuteNonQuery("Delete from folderstructure where folderid ='" & Replace(dsFile.Tables("Container").Rows(intIndex)("FileID").ToString, "'", "''") & "'")
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try


    End Sub
#End Region

#Region "Cut/Copy/Upload File In Client Server"
    Private Shared Function Socket(ByVal intIndex As Integer) As Boolean
        Try
            ' Shortcut entries count as handled and send nothing to the server.
            If Path.GetExtension(dsFile.Tables("Container").Rows(intIndex).Item("FileName").ToString).ToLower = ".lnk" Then
                Return True
            End If
            If blnImport Or blnScan Then
                If dsFile.Tables("Container").Rows(intIndex).Item("SFilePath").ToString <> "" Then
                    ' A source file that another process holds open stops the import with message
                    ' A104 before any socket traffic starts.
                    If IsFileOpen(dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")) = True Then
                        ' MessageBox resources: "A104" 
                        XtraMessageBox.Show(objMain, Message("A104"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
                If SocketForImport(intIndex) = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' Every non-import and non-scan operation is a cut or copy sent by
                ' SocketForCutCopy.
                If SocketForCutCopy(intIndex) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' After an exception the function returns its default value, False.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    Private Shared Function SocketForImport(ByVal intIndex As Integer) As Boolean
        Try
            ' If the socket is not connected, the method returns False without showing a message,
            ' unlike SocketForCutCopy.
            If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                blnsocketConnect = True
                Dim strReceiveFileName As String
                Dim strReceiveFilePath As String

                Dim strDestFileName As String


                strReceiveFileName = dsFile.Tables("Container").Rows(intIndex).Item("FileName").ToString
                ' Rows with an empty FileName or a FileFolder of "EF" send nothing and count as
                ' success.
                If CBool(Not (strReceiveFileName.ToString = "")) And dsFile.Tables("Container").Rows(intIndex).Item("FileFolder") <> "EF" Then
                    If InStr(strReceiveFileName.ToString, ".") <> 0 Then


                        ' Names containing any of \/:*?<>| are rejected with message A62.
                        If Checkstring(strReceiveFileName.ToString, "\/:*?<>|") Then
                            XtraMessageBox.Show(Message("A62") & "" & vbNewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If

                        If blnServerWF = False Then
                            ' Fields are separated by ">". For FileName "report.pdf" with filesize
                            ' 2048, the message is "UPL5" & strMaxFileID & ".pdf>2048>" &
                            ' strDestPath & ">", so the server stores the file under the id plus
                            ' the original extension.
                            mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strMaxFileID.ToString & strReceiveFileName.Substring(strReceiveFileName.LastIndexOf(".")) & ">" & dsFile.Tables("Container").Rows(intIndex).Item("filesize") & ">" & strDestPath & ">")
                        Else

                            strDestFileName = MainModule.dsFile.Tables("Container").Rows(intIndex).Item("filename")
                            strReceiveFilePath = MainModule.dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")
                            ' In server mode the server copies from SFilePath to
                            ' strDestPath\id.ext by itself, so the result is the server's reply
                            ' and no upload follows.
                            mySocket.SendMessage(mySocket.clientsocket, "TWF5" & strReceiveFilePath & ">" & strDestPath & "\" & strMaxFileID & strReceiveFilePath.ToString.Substring(strReceiveFilePath.LastIndexOf(".")) & ">")
                            If mySocket.RecevieMessage = True Then
                                Return True
                            Else

                                Return False
                            End If
                        End If

                        ' The upload reads from SFilePath, which must be set before uploadfile is
                        ' called.
                        mySocket.strSourcePhysicalPath = dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")
                        If mySocket.uploadfile() = True Then
                            Return True
                        Else
                            Return False
                        End If

                    Else

                        If blnServerWF = False Then
                            ' Names without a dot use the same messages with no extension and skip
                            ' the invalid-character check.
                            mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strMaxFileID.ToString & ">" & dsFile.Tables("Container").Rows(intIndex).Item("filesize") & ">" & strDestPath & ">")
                        Else
                            strDestFileName = dsFile.Tables("Container").Rows(intIndex).Item("filename")
                            strReceiveFilePath = dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")
                            mySocket.SendMessage(mySocket.clientsocket, "TWF5" & strReceiveFilePath & ">" & strDestPath & "\" & strMaxFileID & ">")
                            If mySocket.RecevieMessage = True Then
                                Return True
                            Else
                                Return False
                            End If
                        End If


                        mySocket.strSourcePhysicalPath = dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")
                        If mySocket.uploadfile() = True Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally

        End Try
    End Function
    Public Shared Function IsFileOpen(ByVal strPath As String) As Boolean
        Dim objfile As FileStream
        Try
            ' A ".lnk" suffix is removed, so "x.pdf.lnk" is tested as "x.pdf". This check is
            ' case-sensitive, unlike the ".pdf" test below.
            If Right(strPath, 4) = ".lnk" Then
                strPath = strPath.Substring(0, strPath.LastIndexOf("."))
            End If
            If File.Exists(strPath) Then
                ' Opening for read fails while another process holds the file in a way that blocks
                ' readers, and that failure is what marks the file as open.
                objfile = New FileStream(strPath, FileMode.Open, FileAccess.Read)
                objfile.Close()
            End If
            ' A file that does not exist, or that opens and closes without error, is reported as
            ' not open.
            Return False
        Catch ex As Exception
            If show_error = True AndAlso objfile IsNot Nothing Then
                objfile.Close()
            End If
            ' Any exception while opening counts as "open", including errors such as access
            ' denied.
            Return True
        Finally
            ' This runs on every path. A path ending in ".pdf", after any ".lnk" was removed,
            ' calls [New] on objMain.AxVSPDFEditmain; the brackets are needed because New is a
            ' keyword.
            If strPath.ToLower().EndsWith(".pdf") Then
                objMain.AxVSPDFEditmain.[New]()
            End If
        End Try
    End Function
    Private Shared Function SocketForCutCopy(ByVal intIndex As Integer) As Boolean
        Try


            Dim strReceiveFilePath As String
            Dim strDestFileName As String

            ' Both row values are read before the connection check, so a null in either column
            ' throws and the Catch returns False.
            strDestFileName = dsFile.Tables("Container").Rows(intIndex).Item("filename")
            strReceiveFilePath = dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")


            If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                blnsocketConnect = True

                If InStr(strReceiveFilePath.Trim(), ".") <> 0 Then

                    ' Only the part of the destination name from its last dot onward is checked
                    ' for \ / ? * < > |. A name with no dot makes Substring(-1) throw, and the
                    ' Catch turns that into False.
                    If InStr(strDestFileName.Substring(strDestFileName.LastIndexOf(".")), "?", CompareMethod.Binary) = 0 AndAlso _
                       InStr(strDestFileName.Substring(strDestFileName.LastIndexOf(".")), "\", CompareMethod.Binary) = 0 AndAlso _
                       InStr(strDestFileName.Substring(strDestFileName.LastIndexOf(".")), "/", CompareMethod.Binary) = 0 AndAlso InStr(strDestFileName.Substring(strDestFileName.LastIndexOf(".")), "*", CompareMethod.Binary) = 0 AndAlso _
                       InStr(strDestFileName.Substring(strDestFileName.LastIndexOf(".")), "<", CompareMethod.Binary) = 0 AndAlso _
                       InStr(strDestFileName.Substring(strDestFileName.LastIndexOf(".")), ">", CompareMethod.Binary) = 0 AndAlso InStr(strDestFileName.Substring(strDestFileName.LastIndexOf(".")), "|", CompareMethod.Binary) = 0 Then
                        ' A cut is sent when a drag has blnFlagDragCopy off, or when strCutorCopy
                        ' is "Cut". All other cases jump to Copy1. The extension comes from the
                        ' source path, not the destination name.
                        If blnDragOrCopy AndAlso Not blnFlagDragCopy Then
                        ElseIf Not strCutorCopy = "Cut" Then
                            GoTo Copy1
                        End If

                        mySocket.SendMessage(mySocket.clientsocket, "CUT5" & strReceiveFilePath & ">" & strDestPath & "\" & strMaxFileID & strReceiveFilePath.ToString.Substring(strReceiveFilePath.LastIndexOf(".")) & ">")
                        GoTo Copy2
Copy1:
                        ' A copy is sent when a drag has blnFlagDragCopy on, or when strCutorCopy
                        ' is "Copy". If neither holds, nothing is sent.
                        If blnDragOrCopy AndAlso blnFlagDragCopy Then
                        ElseIf Not strCutorCopy = "Copy" Then
                            GoTo Copy2
                        End If
                        mySocket.SendMessage(mySocket.clientsocket, "COP5" & strReceiveFilePath & ">" & strDestPath & "\" & strMaxFileID & strReceiveFilePath.ToString.Substring(strReceiveFilePath.LastIndexOf(".")) & ">")
Copy2:
                    Else

                        XtraMessageBox.Show(Message("A62") & "" & vbNewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If

                Else


                    If blnDragOrCopy AndAlso Not blnFlagDragCopy Then
                    ElseIf Not strCutorCopy = "Cut" Then
                        GoTo Cut1
                    End If
                    ' For extensionless sources, the two characters after the last backslash
                    ' choose the format: "FL" items get strDestPath\id, while "FD" folders get
                    ' strDestPath alone. Fewer than two characters there throws and returns False.
                    If (strReceiveFilePath.ToString().Substring(strReceiveFilePath.LastIndexOf("\") + 1, 2)) = "FL" Then
                        mySocket.SendMessage(mySocket.clientsocket, "CUT5" & strReceiveFilePath & ">" & strDestPath & "\" & strMaxFileID & ">")
                    ElseIf (strReceiveFilePath.ToString().Substring(strReceiveFilePath.LastIndexOf("\") + 1, 2)) = "FD" Then
                        mySocket.SendMessage(mySocket.clientsocket, "CUT5" & strReceiveFilePath & ">" & strDestPath & ">")
                    End If
                    GoTo Cut2
Cut1:
                    If blnDragOrCopy AndAlso blnFlagDragCopy Then
                    ElseIf Not strCutorCopy = "Copy" Then
                        GoTo Cut2
                    End If
                    If (strReceiveFilePath.ToString().Substring(strReceiveFilePath.LastIndexOf("\") + 1, 2)) = "FL" Then
                        mySocket.SendMessage(mySocket.clientsocket, "COP5" & strReceiveFilePath & ">" & strDestPath & "\" & strMaxFileID & ">")
                    ElseIf (strReceiveFilePath.ToString().Substring(strReceiveFilePath.LastIndexOf("\") + 1, 2)) = "FD" Then

                        mySocket.SendMessage(mySocket.clientsocket, "COP5" & strReceiveFilePath & ">" & strDestPath & ">")
                    End If
                End If


' Every connected path waits here for the server reply, even when no request was sent, and the
' reply decides the result.
Cut2:
                If mySocket.RecevieMessage = True Then
                    Return True
                Else
                    Return False
                End If


            Else
                ' A lost connection is shown with message A66 and returns False.
                XtraMessageBox.Show(Message("A66"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally

        End Try
    End Function
#End Region

End Class
End Namespace
