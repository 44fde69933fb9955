' Manages document files with plain file-system calls, although a socket field and four-character
' command codes are declared alongside them. DownloadFile opens a fetched file in its associated
' program, or copies it into the checkout folder or to an export path taken from strFileNamePath,
' which the caller sets beforehand. FileMove, FileDelete, copyDirectory and uploadfile work on
' absolute paths and report failure by returning False or rethrowing. DoAction takes an Action
' value and runs cut, copy, delete, rename, download, upload or xcopy, mostly on paths relative to
' strDocsPath. Throughout, the read-only attribute is cleared before a file is overwritten or
' deleted, because File.Copy with overwrite and File.Delete both throw on read-only files.
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Windows.Forms
Imports System.Data
Namespace DranoLia
Public Class clsClientSocket

#Region " Socket Routine """
    ''' <summary>
    ''' Set True by the constructor and cleared by FileMove and uploadfile when they fail.
    ''' SearchFiles reads it to decide whether to decode its buffer.
    ''' </summary>
    Public blnScoketSuccess As Boolean = False
    Public clientsocket As System.Net.Sockets.Socket = Nothing
    Public strSourcePhysicalPath, strFileNamePath As String
    ''' <summary>
    ''' DoAction has branches for Cut, Copy, Delete, Rename, Download, Upload and Xcopy. Every other
    ''' member, Receive included, skips to the final Return True and changes nothing.
    ''' </summary>
    Public Enum Action
        Cut
        Copy
        Delete
        Rename
        Download
        Upload
        Index
        RetriveIndex
        Send
        Receive
        Length
        Quit
        Xcopy
    End Enum
    Public Const SocketConnect As String = "CON5"
    Public Const SEND As String = "SEN5"
    Public Const USER As String = "USE5"
    Public Const DOWNLOAD As String = "DOW5"
    Public Const UPLOAD As String = "UPL5"
    Public Const DELETE As String = "DEL5"
    Public Const INDEX As String = "IND5"
    Public Const COPY As String = "COP5"
    Public Const DIRCOPY As String = "DCO5"
    Public Const CUT As String = "CUT5"
    Public Const QUIT As String = "QUI5"
    Public Const RECEIVE As String = "REC5"
    Public Const RENAME As String = "REN5"
    Public Const LIMIT As String = "LIM5"
    Public Const LENGTH As String = "LEN5"
    Public Const FILENOTEFOUND As String = "NOT5"
    Public Const SEARCH As String = "SER5"
    Public Const REGULAR As String = "REG5"
    Public Const ERRORINSOCKET As String = "ERR5"
    Public Const COMPLITE As String = "COM5"
    Public Const STOPSENDING As String = "SSP5"
    Public Const EXPORT As String = "EXP5"

    ''' <summary>
    ''' Always set to 3831 by the constructor.
    ''' </summary>
    Private intPortNo As Int32
    Private serverIPAddress As String
    Private bollocked As Boolean = False
    Friend blnFlnComp As Boolean = False
    Public strSourcePath, strDestinationPath As String
    Private strTempPath, strCheckoutpath As String
    Dim VarExt(4) As String
    Dim strExtArr As System.Collections.ArrayList
    Public strVersionNote As String
    Public dtFileRow As DataRow
    Public intAction As Short
    Public blnAskOWMsg As Boolean = True


    ''' <summary>
    ''' Takes the server name from MainModule and makes sure a working subfolder exists under the
    ''' user's temp folder. Path.GetTempPath already ends in a separator, so the path stored in
    ''' MainModule.strDownloadPath is the temp folder with the subfolder name appended directly.
    ''' </summary>
    Public Sub New()
        Dim SrverName As String
        blnScoketSuccess = True

        SrverName = MainModule.strServerName
        serverIPAddress = SrverName
        intPortNo = 3831
        If Not Directory.Exists(Path.GetTempPath & "\Docsvault") = True Then
            Directory.CreateDirectory(Path.GetTempPath & "\Docsvault")
        End If
        MainModule.strDownloadPath = Path.GetTempPath & "Docsvault"
    End Sub

    ''' <summary>
    ''' Works in three modes. With blnDownloadFile False, it opens the file in its associated
    ''' program, marked read-only unless blnIsCheckoutFile is True, so only a checked-out copy can
    ''' be saved over. With blnDownloadFile True and blnExport False, strFileNamePath is treated as
    ''' relative to MainModule.strCheckoutFilePath. For example, "C:\Out" with "\A\b.doc" creates
    ''' "C:\Out\A" and copies to "C:\Out\A\b.doc". With blnExport True, strFileNamePath is the full
    ''' target path.
    ''' </summary>
    Public Function DownloadFile(ByVal strOpenFilePath As String, Optional ByVal blnIsCheckoutFile As Boolean = False, Optional ByVal blnExport As Boolean = False, Optional ByVal blnDownloadFile As Boolean = False) As Boolean
        Try

            If blnDownloadFile = False Then
                If blnIsCheckoutFile = False Then
                    ' A failure to change the attribute is ignored, so the file still opens.
                    Try
                        System.IO.File.SetAttributes(strOpenFilePath, System.IO.FileAttributes.ReadOnly)
                    Catch ex As Exception
                    End Try
                    Process.Start(strOpenFilePath)
                Else
                    Try
                        System.IO.File.SetAttributes(strOpenFilePath, FileAttributes.Normal)
                    Catch ex As Exception
                    End Try
                    Process.Start(strOpenFilePath)
                End If
            Else
                If blnExport = False Then
                    If Directory.Exists(MainModule.strCheckoutFilePath & Path.GetDirectoryName(Me.strFileNamePath)) = False Then
                        Directory.CreateDirectory(MainModule.strCheckoutFilePath & Path.GetDirectoryName(Me.strFileNamePath))
                    End If
                    File.Copy(strOpenFilePath, MainModule.strCheckoutFilePath & Me.strFileNamePath, True)
                Else
                    If Directory.Exists(Path.GetDirectoryName(Me.strFileNamePath)) = False Then
                        Directory.CreateDirectory(Path.GetDirectoryName(Me.strFileNamePath))
                    End If
                    ' An existing export target may be read-only. Its attribute is cleared so that
                    ' File.Copy with overwrite does not throw.
                    If File.Exists(Me.strFileNamePath) Then
                        Try
                            System.IO.File.SetAttributes(Me.strFileNamePath, FileAttributes.Normal)
                        Catch ex As Exception
                        End Try
                    End If

                    File.Copy(strOpenFilePath, Me.strFileNamePath, True)
                End If
            End If
            Return True
        Catch exc As Exception
            ' Compares against the exception's message text, so access-denied is only detected
            ' when that English wording appears. Any failure returns False.
            If InStr(exc.ToString, "Access to the path") Then
                blnAccessPath = False
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' File.Move will not overwrite, so an existing destination is first renamed with a "MOVE"
    ''' suffix, and the source is then moved in. For example, "D:\x\a.pdf" becomes "D:\x\a.pdfMOVE".
    ''' The backup is deleted once the move succeeds, and an error during that cleanup is swallowed
    ''' because the move has already worked.
    ''' </summary>
    Public Function FileMove(ByVal strSourceFilePath As String, ByVal strDestinationFilePath As String) As Boolean
        Try
            If Directory.Exists(Path.GetDirectoryName(strDestinationFilePath)) = False Then
                Directory.CreateDirectory(Path.GetDirectoryName(strDestinationFilePath))
            End If

            If File.Exists(strDestinationFilePath) Then
                File.Move(strDestinationFilePath, strDestinationFilePath & "MOVE")
            End If
            File.Move(strSourceFilePath, strDestinationFilePath)
            Try
                If File.Exists(strDestinationFilePath & "MOVE") = True Then
                    Try
                        System.IO.File.SetAttributes(strDestinationFilePath & "MOVE", FileAttributes.Normal)
                    Catch ex As Exception
                    End Try
                    File.Delete(strDestinationFilePath & "MOVE")
                End If
            Catch ex As Exception
            End Try
            Return True
        Catch exc As Exception
            ' On failure the error is logged, blnScoketSuccess is cleared, and the renamed backup,
            ' if one was made, is moved back under the destination name.
            WriteLog(exc.ToString)
            blnScoketSuccess = False
            If File.Exists(strDestinationFilePath & "MOVE") Then
                Try
                    System.IO.File.SetAttributes(strDestinationFilePath & "MOVE", FileAttributes.Normal)
                Catch ex As Exception
                End Try
                File.Move(strDestinationFilePath & "MOVE", strDestinationFilePath)
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mid is 1-based, so LastIndexOf("\") + 2 points at the first character after the last
    ''' backslash. For "C:\s\FD00012" the last backslash is at index 4, so Mid starts at position 6
    ''' and reads "FD". A name starting "FD" is removed as a folder through MainModule.DeleteFolder,
    ''' and anything else is removed as a file. A Nothing or missing path returns True.
    ''' </summary>
    Public Function FileDelete(ByVal strPath As String) As Boolean
        Try
            If Not strPath Is Nothing Then
                If Mid(strPath, strPath.LastIndexOf("\") + 2, 2).ToString.StartsWith("FD") Then
                    If Directory.Exists(strPath) Then
                        MainModule.DeleteFolder(strPath)
                    End If
                Else
                    If File.Exists(strPath) Then
                        Try
                            System.IO.File.SetAttributes(strPath, FileAttributes.Normal)
                        Catch ex As Exception
                        End Try
                        File.Delete(strPath)
                    End If
                End If
            End If
            Return True
        Catch exc As Exception
            WriteLog(exc.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies a tree recursively and overwrites existing files. For example, Src "C:\a" holding
    ''' "x.txt" and folder "sub", with Dst "D:\b", gives "D:\b\x.txt" and a recursive call from
    ''' "C:\a\sub" to "D:\b\sub".
    ''' </summary>
    Public Sub copyDirectory(ByVal Src As String, ByVal Dst As String)
        Dim Files() As String

        Try
            ' Adding the trailing separator lets entry names be appended directly to Dst in the
            ' loop below.
            If Not Dst.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
                Dst = Dst & System.IO.Path.DirectorySeparatorChar
            End If

            ' The destination folder is created even when Src turns out not to exist.
            If Not System.IO.Directory.Exists(Dst) Then
                System.IO.Directory.CreateDirectory(Dst)
            End If

            ' A folder that holds no document yet has no store folder: nothing to copy. Other
            ' errors are logged and thrown on, so a failure partway reaches the caller.
            If Not System.IO.Directory.Exists(Src) Then Exit Sub
            Files = System.IO.Directory.GetFileSystemEntries(Src)

            ' Copy the files, overwriting existing ones
            Dim Element As String
            For Each Element In Files
                ' Recursive call for sub folders
                If System.IO.Directory.Exists(Element) Then
                    copyDirectory(Element, Dst & System.IO.Path.GetFileName(Element))

                Else
                    ' A read-only target would make the overwriting copy throw, so its attribute
                    ' is cleared first.
                    If File.Exists(Dst & System.IO.Path.GetFileName(Element)) Then
                        Try
                            System.IO.File.SetAttributes(Dst & System.IO.Path.GetFileName(Element), FileAttributes.Normal)
                        Catch ex As Exception
                        End Try
                    End If
                    System.IO.File.Copy(Element, Dst & System.IO.Path.GetFileName(Element), True)
                End If
            Next
        Catch exc As Exception

            WriteLog(exc.ToString)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies a local file to an absolute destination, overwriting it and creating its folder if
    ''' needed. A failure is logged, clears blnScoketSuccess and returns False.
    ''' </summary>
    Public Function uploadfile(ByVal strSourceFilePath As String, ByVal strDestinationFilePath As String) As Boolean
        Try
            If Directory.Exists(Path.GetDirectoryName(strDestinationFilePath)) = False Then
                Directory.CreateDirectory(Path.GetDirectoryName(strDestinationFilePath))
            End If
            If File.Exists(strDestinationFilePath) Then
                Try
                    System.IO.File.SetAttributes(strDestinationFilePath, FileAttributes.Normal)
                Catch ex As Exception
                End Try
            End If
            File.Copy(strSourceFilePath, strDestinationFilePath, True)
            Return True
        Catch exc As Exception
            WriteLog(exc.ToString)
            blnScoketSuccess = False
            Return False
        End Try
    End Function

    Public Function SearchFiles() As String()
        ' VB array bounds are upper indices, so New [Byte](256) holds 257 bytes.
        Dim incomingData As Byte() = New [Byte](256) {}
        Dim strRecvData As String
        If blnScoketSuccess = False Then

        Else
            ' The buffer is decoded as ASCII only when blnScoketSuccess is True.
            strRecvData = System.Text.Encoding.ASCII.GetString(incomingData)
            Try
            Catch ex As Exception
                WriteLog(ex.ToString)
                ' Detecting a dropped connection relies on the exact English message text. In that
                ' case connectionLost(False, False) is called, and Show_Error decides whether the
                ' full exception is shown.
                If ex.Message = "An existing connection was forcibly closed by the remote host" Or ex.Message = "An established connection was aborted by the software in your host machine" Then
                    connectionLost(False, False)
                End If
                If Show_Error Then

                    MsgBox(ex.ToString)
                End If
            End Try
        End If

    End Function
#End Region
    '*****************************
    Public Function DoAction(ByVal Action As Action, Optional ByVal srcPath As String = "", Optional ByVal dstPath As String = "", Optional ByVal dtRow As DataRow = Nothing) As Boolean
        ' Stores dtRow in dtFileRow only when one is given, so an earlier row is kept otherwise,
        ' and records the action in intAction before dispatching. Relative paths are joined to
        ' strDocsPath with a backslash; the Upload source, the Download target and both Xcopy
        ' paths are absolute. Any unhandled exception returns False, with details shown only when
        ' Show_Error is set.
        Try
            Dim FLN As Integer
            If dtRow IsNot Nothing Then
                Me.dtFileRow = dtRow
            End If
            intAction = Action

            Select Case Action
                Case Action.Cut
                    ' The two characters after the last backslash mark the item type. For example,
                    ' "A\FL0007.doc" has its last backslash at index 1, so Substring(2, 2) gives
                    ' "FL". A path without the FL mark skips this case and returns True at the end
                    ' unchanged.
                    If srcPath.Substring(srcPath.LastIndexOf("\") + 1, 2) = "FL" Then
                        If File.Exists(strDocsPath & "\" & srcPath) Then
                            ' The test checks dstPath itself as a directory, but the call creates
                            ' only its parent, the text before the last backslash. CreateDirectory
                            ' does nothing when that parent already exists.
                            If Directory.Exists(strDocsPath & "\" & dstPath) = False Then
                                Directory.CreateDirectory(strDocsPath & "\" & dstPath.ToString.Substring(0, dstPath.ToString.LastIndexOf("\")))
                            End If
                            Try
                                System.IO.File.SetAttributes(strDocsPath & "\" & srcPath, FileAttributes.Normal)
                            Catch ex As Exception
                            End Try
                            ' DoEvents lets the UI handle pending messages between the file steps.
                            Application.DoEvents()
                            If File.Exists(strDocsPath & "\" & dstPath) Then
                                Try
                                    System.IO.File.SetAttributes(strDocsPath & "\" & dstPath, FileAttributes.Normal)
                                Catch ex As Exception
                                End Try
                                Application.DoEvents()
                            End If
                            ' A cut is a copy that overwrites, followed by deleting the source. If
                            ' the delete throws, the copy remains and the outer handler returns
                            ' False.
                            File.Copy(strDocsPath & "\" & srcPath, strDocsPath & "\" & dstPath, True)
                            Application.DoEvents()
                            File.Delete(strDocsPath & "\" & srcPath)
                            Application.DoEvents()
                            Return True
                        Else
                            ' A missing source shows message "A47" and returns False.
                            XtraMessageBox.Show(Message("A47"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    End If
                ' Works like Cut, but leaves the source in place.
                Case Action.Copy
                    If srcPath.Substring(srcPath.LastIndexOf("\") + 1, 2) = "FL" Then
                        If File.Exists(strDocsPath & "\" & srcPath) Then
                            If Directory.Exists(strDocsPath & "\" & dstPath) = False Then
                                Directory.CreateDirectory(strDocsPath & "\" & dstPath.ToString.Substring(0, dstPath.ToString.LastIndexOf("\")))
                            End If
                            Try
                                System.IO.File.SetAttributes(strDocsPath & "\" & srcPath, FileAttributes.Normal)
                            Catch ex As Exception
                            End Try
                            Application.DoEvents()
                            If File.Exists(strDocsPath & "\" & dstPath) Then
                                Try
                                    System.IO.File.SetAttributes(strDocsPath & "\" & dstPath, FileAttributes.Normal)
                                Catch ex As Exception
                                End Try
                            End If
                            File.Copy(strDocsPath & "\" & srcPath, strDocsPath & "\" & dstPath, True)
                            Application.DoEvents()
                            Return True
                        Else
                            XtraMessageBox.Show(Message("A47"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    End If
                ' An FL file is deleted only after a read-locked open succeeds, and a missing FL
                ' file returns False. An FD folder is removed through DeleteFolder, and a missing
                ' FD folder still returns True.
                Case Action.Delete
                    If srcPath.Substring(srcPath.LastIndexOf("\") + 1, 2) = "FL" Then

                        If File.Exists(strDocsPath & "\" & srcPath) Then
                            Application.DoEvents()
                            Try
                                System.IO.File.SetAttributes(strDocsPath & "\" & srcPath, FileAttributes.Normal)
                            Catch ex As Exception
                            End Try
                            Application.DoEvents()
                            Try
                                FLN = FreeFile()
                                ' If the file cannot be opened with a read lock, it is left in
                                ' place and False is returned.
                                FileOpen(FreeFile(), strDocsPath & "\" & srcPath, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
                                FileClose(FLN)
                            Catch ex As Exception
                                Return False
                            End Try
                            File.Delete(strDocsPath & "\" & srcPath)
                            Application.DoEvents()
                            Return True
                        Else
                            Return False
                        End If
                    ElseIf srcPath.Substring(srcPath.LastIndexOf("\") + 1, 2) = "FD" Then
                        If Directory.Exists(strDocsPath & "\" & srcPath) Then
                            DeleteFolder(strDocsPath & "\" & srcPath)
                        End If
                    End If
                    Return True
                Case Action.Rename
                    ' FileMove sets an existing target aside with a "MOVE" suffix, because File.Move
                    ' will not overwrite, and puts it back if the move fails. A missing source
                    ' returns True without changes.
                    If File.Exists(strDocsPath & "\" & srcPath) Then
                        If File.Exists(strDocsPath & "\" & dstPath) Then
                            Try
                                System.IO.File.SetAttributes(strDocsPath & "\" & dstPath, FileAttributes.Normal)
                            Catch ex As Exception
                            End Try
                            Application.DoEvents()
                        End If
                        Try
                            System.IO.File.SetAttributes(strDocsPath & "\" & srcPath, FileAttributes.Normal)
                        Catch ex As Exception
                        End Try
                        Application.DoEvents()
                        If Not FileMove(strDocsPath & "\" & srcPath, strDocsPath & "\" & dstPath) Then Return False
                        If InStr(dstPath.ToString, "FD00000001") = 0 Then
                            Dim strtxt As String = dstPath.ToString.Substring(dstPath.ToString.LastIndexOf("\") + 1).ToString
                            If InStr(dstPath.ToString.Substring(dstPath.ToString.LastIndexOf("\") + 1).ToString, ".") = 0 Then
                            End If
                        End If
                        Return True
                    End If
                    Return True
                ' Copies from the store to an absolute dstPath. A dstPath over 250 characters
                ' shows message "A67" and returns True without copying.
                Case Action.Download
                    Try
                        If dstPath.ToString.Length > 250 Then
                            XtraMessageBox.Show(Message("A67"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return True
                        End If
                        ' dstPath must contain a backslash. If it does not, Substring(0, -1)
                        ' throws, and the handler below shows the message and returns False.
                        If Directory.Exists(dstPath.ToString.Substring(0, dstPath.ToString.LastIndexOf("\"))) = False Then
                            Directory.CreateDirectory(dstPath.ToString.Substring(0, dstPath.ToString.LastIndexOf("\")))
                        End If
                        If File.Exists(strDocsPath & "\" & srcPath) Then
                            Try
                                System.IO.File.SetAttributes(strDocsPath & "\" & srcPath, FileAttributes.Normal)
                                Application.DoEvents()
                            Catch e As Exception
                                If Show_Error Then
                                    MessageBox.Show(e.ToString)
                                End If
                            End Try
                        Else
                            ' A missing source in the store shows message "A93" and returns False.
                            XtraMessageBox.Show(Message("A93"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If

                        ' The prompt joins message "A176", the quoted file name after the last
                        ' backslash, and message "A177". Answering No returns True without
                        ' copying. With blnAskOWMsg False, the target is always replaced.
                        If File.Exists(dstPath) Then
                            If (blnAskOWMsg) Then
                                If XtraMessageBox.Show(Message("A176") & "'" & dstPath.ToString.Substring(dstPath.ToString.LastIndexOf("\") + 1) & "'. " & Message("A177"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                    Return True
                                End If
                            End If
                            ' The target is deleted here because the copy below does not
                            ' overwrite. If the delete fails for a reason other than the file
                            ' being in use, the copy then throws on the existing file.
                            Try
                                System.IO.File.SetAttributes(dstPath, FileAttributes.Normal)
                                System.IO.File.Delete(dstPath)
                            Catch ex As Exception
                                If Err.Number = 57 Then 'File is being used by another process.
                                    Return True
                                End If
                            End Try
                        End If
                        Try
                            System.IO.File.SetAttributes(strDocsPath & "\" & srcPath, FileAttributes.Normal)

                        Catch ex As Exception
                        End Try
                        Application.DoEvents()
                        ' A failure in this branch shows only the exception message and returns
                        ' False, without reaching the outer handler.
                        File.Copy(strDocsPath & "\" & srcPath, dstPath)
                        Return True
                    Catch ex As Exception
                        XtraMessageBox.Show(ex.Message, strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End Try
                Case Action.Receive
                ' srcPath is a local absolute path and dstPath is relative to strDocsPath. The
                ' target folder is created even when the source is missing, and a missing source
                ' still returns True without copying.
                Case Action.Upload
                    If Directory.Exists(strDocsPath & "\" & Path.GetDirectoryName(dstPath)) = False Then
                        Directory.CreateDirectory(strDocsPath & "\" & Path.GetDirectoryName(dstPath))
                    End If
                    If File.Exists(srcPath) Then
                        If File.Exists(strDocsPath & "\" & dstPath) Then
                            Try
                                System.IO.File.SetAttributes(strDocsPath & "\" & dstPath, FileAttributes.Normal)
                            Catch ex As Exception
                            End Try
                        End If
                        Application.DoEvents()
                        File.Copy(srcPath, strDocsPath & "\" & dstPath, True)
                    End If
                    Return True
                ' Moves between two absolute paths by copying with overwrite and then deleting the
                ' source. A missing source returns False. dstPath needs a backslash, or Substring
                ' throws and the outer handler returns False.
                Case Action.Xcopy
                    If Not File.Exists(srcPath) Then Return False
                    If Directory.Exists(dstPath.Substring(0, dstPath.LastIndexOf("\"))) = False Then
                        Directory.CreateDirectory(dstPath.Substring(0, dstPath.LastIndexOf("\")))
                    End If
                    If File.Exists(dstPath) Then
                        Try
                            System.IO.File.SetAttributes(dstPath, FileAttributes.Normal)
                        Catch ex As Exception
                        End Try
                        Application.DoEvents()
                    End If
                    File.Copy(srcPath, dstPath, True)
                    Try
                        ' The source's read-only flag is cleared so that File.Delete does not
                        ' throw on it.
                        System.IO.File.SetAttributes(srcPath, FileAttributes.Normal)
                    Catch ex As Exception
                    End Try
                    File.Delete(srcPath)
                    Return True
            End Select
            ' Reached by actions without a branch and by Cut or Copy paths whose last segment does
            ' not start with FL.
            Return True

        Catch ex As Exception
            ' Show_Error decides whether the full exception text is shown. False is returned
            ' either way.
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            Return False
        End Try

    End Function
End Class
End Namespace
