' A FileSystemWatcher subclass catches PDF files created in a watch folder, asks the user to file
' each one through frmAddFileFolder, and then moves the source file to the Recycle Bin. The
' Created handler filters by isValidFile and size. Zero-length or declined files are recycled at
' once, while accepted ones are queued in htDropFileList. Turning EnableRaisingEvents on starts a
' background thread running WatchForCompletedFiles, which drains that queue; turning it off ends
' the loop and aborts the thread. The list is shared between event callbacks and that thread, and
' is guarded with SyncLock.
Imports System.IO
Imports System.Data.OleDb
Imports GalbeRio
Namespace ZenvaVan
    Public Class clsPDFPrintWatcher : Inherits FileSystemWatcher
        Private Watcherthread As System.Threading.Thread
        Private RunWatcher As Boolean = False
        ''' <summary>
        ''' After each failure DeleteFile increments its count and then compares with this limit. It
        ''' therefore gives up on the 11th failed attempt, after about 5.5 seconds of 500 ms waits.
        ''' </summary>
        Private Const tryCountLimit As Int16 = 10
        Private frmImport As frmAddFileFolder
        Private strDropFile As DropFileList
        ''' <summary>
        ''' Holds the DropFileList entries the user accepted that are still waiting to be recycled.
        ''' </summary>
        Private htDropFileList As New ArrayList
        ''' <summary>
        ''' Holds the path whose import dialog is open, so a repeat Created event for it is ignored.
        ''' It is cleared when the dialog closes.
        ''' </summary>
        Private LastCreatedFile As String

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Path As String)
            MyBase.new(Path)
        End Sub
        Public Sub New(ByVal Path As String, ByVal Filter As String)
            MyBase.new(Path, Filter)
        End Sub

        ''' <summary>
        ''' Overloads hides the base property so that starting or stopping the worker thread is tied
        ''' to enabling events. The filter is set to DirectoryName first, then replaced by
        ''' PDFPrintwatchfolder's filter ORed with the file-related flags.
        ''' </summary>
        Public Overloads Property EnableRaisingEvents() As Boolean
            Get
                Return MyBase.EnableRaisingEvents
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    Me.NotifyFilter = NotifyFilters.DirectoryName
                    Me.NotifyFilter = PDFPrintwatchfolder.NotifyFilter Or IO.NotifyFilters.FileName Or IO.NotifyFilters.Attributes Or IO.NotifyFilters.CreationTime Or IO.NotifyFilters.LastWrite
                    RunWatcher = True
                    Watcherthread = New System.Threading.Thread(AddressOf WatchForCompletedFiles)
                    Watcherthread.IsBackground = True
                    Watcherthread.Start()
                Else
                    RunWatcher = False
                    ' Clearing RunWatcher lets the loop end; Abort also stops the thread in the
                    ' middle of a sleep or delete.
                    If Watcherthread IsNot Nothing Then Watcherthread.Abort()
                End If
                MyBase.EnableRaisingEvents = value
            End Set
        End Property

        ''' <summary>
        ''' Rebuilds a Created event for each queued entry. An empty queue gives a zero-length
        ''' array, and any exception gives Nothing.
        ''' </summary>
        Public ReadOnly Property FileInQueue() As IO.FileSystemEventArgs()
            Get
                Try
                    Dim PendingTasks(htDropFileList.Count - 1) As IO.FileSystemEventArgs
                    For iItem As Integer = 0 To PendingTasks.Length - 1
                        Dim queued As DropFileList = htDropFileList(iItem)
                        PendingTasks(iItem) = New IO.FileSystemEventArgs(IO.WatcherChangeTypes.Created, IO.Path.GetDirectoryName(queued.SourceFilePath), IO.Path.GetFileName(queued.SourceFilePath))
                    Next
                    Return PendingTasks
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
        End Property

        Private Sub ExtendedFileSystemWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles Me.Changed
        End Sub

        ''' <summary>
        ''' Skips paths that are already queued, invalid, of unreadable size, or already showing a
        ''' dialog. Zero-length files are recycled. Otherwise a modal import dialog is shown: OK
        ''' queues the file with filePath(1) as DVFileID and filePath(0) as DVLocation, and anything
        ''' else recycles it.
        ''' </summary>
        Private Sub ExtendedFileSystemWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles Me.Created
            Try
                'suspend the created for 1 sec. 
                System.Threading.Thread.Sleep(1000)
                'If file name found in the htDropFilelist then return
                SyncLock htDropFileList
                    ' Exit Sub inside SyncLock still releases the lock.
                    For Each FileName As DropFileList In htDropFileList
                        If FileName.SourceFilePath = e.FullPath Then
                            Exit Sub
                        End If
                    Next
                End SyncLock

                If isValidFile(e.FullPath) = False Then Exit Sub
                'GET FILE SIZE         
                Dim FileLength As Long
                Dim objFileInfo As New FileInfo(e.FullPath)
                Try
                    ' Reading Length throws if the file has already vanished, and the event is
                    ' then dropped.
                    FileLength = objFileInfo.Length
                Catch ex As Exception
                    Exit Sub
                Finally
                    objFileInfo = Nothing
                End Try

                'If file is already being highlighted then do not Call
                ' Form Open again
                If e.FullPath = LastCreatedFile Then Exit Sub
                If FileLength = 0 Then
                    DeleteFile(e.FullPath)
                    System.Windows.Forms.Application.DoEvents()
                    Exit Sub
                Else
                    LastCreatedFile = e.FullPath
                End If

                ' The add, remove and import-delete controls are hidden and the form is kept
                ' topmost, so the dialog deals only with this one file.
                frmImport = New frmAddFileFolder(frmAddFileFolder.ImportFrom.WatchFolder, e.FullPath)
                frmImport.ShowInTaskbar = False
                frmImport.chkImportDelete.Visible = False
                frmImport.btnAdd.Visible = False
                frmImport.btnRemove.Visible = False
                frmImport.TopMost = True

                If frmImport.ShowDialog() = DialogResult.OK Then

                    strDropFile = New DropFileList 'we need to initialize the structure
                    strDropFile.SourceFilePath = e.FullPath
                    strDropFile.SourceFileName = e.Name
                    strDropFile.FileSize = FileLength
                    strDropFile.DVFileID = frmImport.filePath(1)
                    strDropFile.DVLocation = frmImport.filePath(0)
                    SyncLock htDropFileList
                        htDropFileList.Add(strDropFile)
                    End SyncLock
                Else
                    DeleteFile(e.FullPath)
                    System.Windows.Forms.Application.DoEvents()
                End If
                frmImport.Dispose()
                LastCreatedFile = ""
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub
        ''' <summary>
        ''' The first check admits only extensions starting with ".pdf", case-insensitively. Later
        ''' checks reject temporary, hidden and directory entries and names starting with "~". For
        ''' example, "~draft.pdf" is rejected by the name check. An attribute value of -1 is what
        ''' FileInfo reports for a path that does not exist. Any exception counts as invalid.
        ''' </summary>
        Private Function isValidFile(ByVal FullPath As String) As Boolean
            Try
                Dim objFileInfo As New FileInfo(FullPath)
                'CHECK FOR EXTENSION FIRST
                If IO.Path.GetExtension(FullPath).ToString.ToLower.StartsWith(".pdf") = False Then
                    Return False
                ElseIf (objFileInfo.Attributes And FileAttributes.Temporary) = FileAttributes.Temporary Or (objFileInfo.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then
                    Return False
                ElseIf objFileInfo.Attributes = (FileAttributes.Directory Or FileAttributes.NotContentIndexed) Or _
                    objFileInfo.Attributes = FileAttributes.Directory Then
                    Return False
                ElseIf objFileInfo.Attributes = CType(-1, FileAttributes) Or _
                        objFileInfo.Attributes = (FileAttributes.Hidden Or FileAttributes.Archive Or FileAttributes.NotContentIndexed) Then
                    Return False
                ElseIf IO.Path.GetExtension(FullPath).StartsWith(".~") Then
                    Return False
                ElseIf IO.Path.GetFileName(FullPath).StartsWith("~") Then
                    Return False
                ElseIf IO.Path.GetExtension(FullPath).ToUpper = ".TMP" Then
                    Return False
                ElseIf IO.Path.GetExtension(FullPath).StartsWith("._") Then
                    Return False
                ElseIf IO.Path.GetExtension(FullPath) = "" Then
                    If objFileInfo.Length = 0 Then Return False
                    Return True
                Else
                    Return True
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Polls every 200 ms while RunWatcher is True. Each queued entry waits one second, is
        ''' recycled and is then removed from the list.
        ''' </summary>
        Private Sub WatchForCompletedFiles()
            Dim strDropFile As DropFileList
            Dim hIndex As Integer
            While RunWatcher
                If htDropFileList.Count > 0 Then
                    ' Walking from the last index down keeps RemoveAt from shifting entries that
                    ' have not yet been visited.
                    For hIndex = htDropFileList.Count - 1 To 0 Step -1
                        SyncLock htDropFileList
                            strDropFile = htDropFileList.Item(hIndex)
                        End SyncLock
                        System.Threading.Thread.Sleep(1000)
                        DeleteFile(strDropFile.SourceFilePath)
                        SyncLock htDropFileList
                            htDropFileList.RemoveAt(hIndex)
                        End SyncLock
                    Next
                End If
                System.Threading.Thread.Sleep(200)
                System.Windows.Forms.Application.DoEvents()
            End While
        End Sub
        ''' <summary>
        ''' Retries the move to the Recycle Bin every 500 ms while it throws. After the limit it
        ''' logs the last error and returns without rethrowing.
        ''' </summary>
        Private Sub DeleteFile(ByVal strpath As String)
            Dim tryCount As Int16 = 0
            Do
                Try
                    System.Windows.Forms.Application.DoEvents()
                    SHFileOperation.MoveToRecycleBinSuppress(strpath)
                    System.Windows.Forms.Application.DoEvents()
                    Exit Do
                Catch ex As Exception
                    tryCount += 1
                    System.Threading.Thread.Sleep(500)
                    If tryCount > tryCountLimit Then
                        WriteLog(ex.ToString)
                        If show_error = True Then
                            MessageBox.Show(ex.ToString)
                        End If
                        Exit Do
                    End If
                End Try
            Loop
        End Sub
    End Class
End Namespace
