' Extends FileSystemWatcher so that files appearing in the watched folder are offered to the user
' for import, queued, re-sent to a server when their size changes, and moved to the Recycle Bin
' once nothing holds them open. A Created event shows an import dialog: OK adds a DropFileList
' entry to htDropFileList, and Cancel moves the file to the desktop. A Changed event compares the
' file's size with its queued entry and uploads the file through mySocket when the size differs.
' Setting EnableRaisingEvents to True starts a background thread running WatchForCompletedFiles,
' which polls the queue every 200 ms. Every addition to or removal from the shared list happens
' under SyncLock on the list itself. FindWindowLike and the user32 declarations let IsClosed look
' for a window whose title matches a queued file's name.
Option Explicit On

Namespace ZenvaVan
Public Class clsFolderWatch
    Inherits IO.FileSystemWatcher
    ''' <summary>
    ''' Background thread running WatchForCompletedFiles; a new one is created each time raising is
    ''' enabled.
    ''' </summary>
    Private Watcherthread As Threading.Thread

    ''' <summary>
    ''' Loop flag read by WatchForCompletedFiles; clearing it ends the polling loop.
    ''' </summary>
    Private RunWatcher As Boolean = False

    ''' <summary>
    ''' Starts one day in the past, so the first Changed event for a file written within the last
    ''' day passes the time check. It is shared by all files, so a later event is ignored unless its
    ''' file's last write time is newer than the newest one seen for any file.
    ''' </summary>
    Private fileLastModified As Date = Date.Now.AddDays(-1)

    ''' <summary>
    ''' Retry limit used by the copy loop, TransferFileToServer and DeleteFile. Each increments its
    ''' counter before comparing, so an operation that keeps failing is tried 11 times.
    ''' </summary>
    Const tryCountLimit As Short = 10

    Private frmImport As frmAddFileFolder
    Private strDropFile As DropFileList
    ''' <summary>
    ''' Queue of DropFileList entries shared between the event handlers and the watcher thread.
    ''' Entries are read out, changed and written back, because reading an ArrayList item gives a
    ''' copy when DropFileList is a structure.
    ''' </summary>
    Dim htDropFileList As New ArrayList

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The constructors only forward to FileSystemWatcher; no thread starts until
    ''' EnableRaisingEvents is set to True.
    ''' </summary>
    Public Sub New(ByVal Path As String)
        MyBase.New(Path)

    End Sub

    Public Sub New(ByVal Path As String, ByVal Filter As String)
        MyBase.New(Path, Filter)

    End Sub

    ''' <summary>
    ''' Shadows hides the base property, so only a set made through a clsFolderWatch reference
    ''' starts or stops the watcher thread. A set through a FileSystemWatcher reference bypasses it.
    ''' </summary>
    Public Shadows Property EnableRaisingEvents() As Boolean
        Get
            Return MyBase.EnableRaisingEvents
        End Get
        Set(ByVal value As Boolean)
            If value = True Then

                'If its enabled the start our watcher thread
                Me.NotifyFilter = IO.NotifyFilters.DirectoryName
                ' This assignment replaces the previous one, so the effective filter is
                ' watchfolder's filter plus file name, attribute, creation time and last write
                ' changes.
                Me.NotifyFilter = watchfolder.NotifyFilter Or IO.NotifyFilters.FileName Or IO.NotifyFilters.Attributes Or IO.NotifyFilters.CreationTime Or IO.NotifyFilters.LastWrite
                Me.RunWatcher = True
                Me.Watcherthread = New Threading.Thread(AddressOf Me.WatchForCompletedFiles)
                ' As a background thread it does not keep the process alive after the forms close.
                Me.Watcherthread.IsBackground = True
                Me.Watcherthread.Start()
            Else

                'If its disabled then halt our watcher thread.
                Me.RunWatcher = False
                ' Disabling presumes that an earlier True setting created Watcherthread.
                Me.Watcherthread.Abort()
            End If
            'finally call the Mybase so everything "just works"
            MyBase.EnableRaisingEvents = value
        End Set
    End Property


    ''' <summary>
    ''' Builds one Created-type FileSystemEventArgs per queued entry, splitting its path into
    ''' directory and name. An empty queue gives a zero-length array, and any exception gives
    ''' Nothing. The list is read without taking the lock.
    ''' </summary>
    Public ReadOnly Property FileInQueue() As IO.FileSystemEventArgs()
        Get
            Try
                Dim BincableArray(htDropFileList.Count - 1) As IO.FileSystemEventArgs
                For iItem As Integer = 0 To BincableArray.Length - 1
                    Dim queued As DropFileList = htDropFileList(iItem)
                    BincableArray(iItem) = New IO.FileSystemEventArgs(IO.WatcherChangeTypes.Created, IO.Path.GetDirectoryName(queued.SourceFilePath), IO.Path.GetFileName(queued.SourceFilePath))
                Next
                Return BincableArray
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' For a valid file whose last write is newer than fileLastModified, finds the last queued
    ''' entry with the exact same path. If that entry is not closed and its size differs, the file
    ''' is uploaded with the new size. Example: an entry stored at 1000 bytes and edited to 1500
    ''' calls TransferFileToServer(i, 1500). Either way the size is updated and the entry moves to
    ''' the end of the list.
    ''' </summary>
    Private Sub ExtendedFileSystemWatcher_Changed(ByVal sender As Object, ByVal e As IO.FileSystemEventArgs) Handles Me.Changed
        Try
            If isValidFile(e.FullPath) Then
                Dim Fi As New IO.FileInfo(e.FullPath)
                If (Fi.LastWriteTime > fileLastModified) Then

                    fileLastModified = Fi.LastWriteTime
                    Dim iCount As Integer
                    SyncLock htDropFileList
                    For iCount = (htDropFileList.Count - 1) To 0 Step -1
                        Dim est As DropFileList = htDropFileList(iCount)
                        If (est.SourceFilePath = e.FullPath) Then
                            Dim estDrop As DropFileList = htDropFileList(iCount)
                            If estDrop.IsClosed = False Then
                                If (Fi.Length <> CType(htDropFileList(iCount), DropFileList).FileSize) Then
                                    ' The upload runs while the list is locked, so the watcher
                                    ' thread and new additions wait out its sleeps and retries.
                                    TransferFileToServer(iCount, Fi.Length)
                                End If
                                Dim strDropFile As DropFileList = htDropFileList(iCount)
                                strDropFile.FileSize = Fi.Length
                                ' Removing and re-adding moves the entry to the end, which also
                                ' shifts the indexes of the entries after it.
                                htDropFileList.RemoveAt(iCount)
                                htDropFileList.Add(strDropFile)
                                Exit For
                            End If
                        End If
                    Next
                    End SyncLock
                End If
                Fi = Nothing
            End If
        Catch ex As Exception
            ' Errors are logged, and are shown in a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Handles a new file: waits one second, ignores paths already queued, invalid files and files
    ''' whose length cannot be read. It then shows the import dialog modally and either queues the
    ''' file or moves it to the desktop. LastCreatedFile holds the path while its dialog is open, so
    ''' a repeated event for the same path is dropped until the dialog closes.
    ''' </summary>
    Private Sub ExtendedFileSystemWatcher_Created(ByVal sender As Object, ByVal e As IO.FileSystemEventArgs) Handles Me.Created
        Try
            Dim iFileSize As Long
            ' Gives the writer a second before the file's attributes and length are inspected.
            System.Threading.Thread.Sleep(1000)
            ' Duplicate check by exact path; it reads the list without the lock.
            For Each existingFile As DropFileList In htDropFileList
                If existingFile.SourceFilePath = e.FullPath Then
                    Exit Sub
                End If
            Next
            If isValidFile(e.FullPath) Then
                Dim fi As New IO.FileInfo(e.FullPath)
                ' Reading the length fails if the file disappeared during the wait; the event is
                ' then ignored.
                Try
                    iFileSize = fi.Length
                Catch ex As Exception
                    Exit Sub
                Finally
                    fi = Nothing
                End Try
                If e.FullPath = LastCreatedFile Then Exit Sub
                LastCreatedFile = e.FullPath
                'First show the Form and add the file , based on the setting made in the Options
                frmImport = New frmAddFileFolder(frmAddFileFolder.ImportFrom.WatchFolder, e.FullPath)
                frmImport.ShowInTaskbar = False
                frmImport.chkImportDelete.Visible = False
                frmImport.btnAdd.Visible = False
                frmImport.TopMost = True
                If frmImport.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    '=======Added file to List
                    strDropFile = New DropFileList
                    strDropFile.SourceFilePath = e.FullPath
                    strDropFile.SourceFileName = e.Name
                    strDropFile.FileSize = iFileSize
                    ' filePath(1) becomes the server file ID and filePath(0) the server location;
                    ' TransferFileToServer uploads only when the location is non-empty.
                    strDropFile.DVFileID = frmImport.filePath(1)
                    strDropFile.DVLocation = frmImport.filePath(0)
                    SyncLock htDropFileList
                        htDropFileList.Add(strDropFile)
                    End SyncLock
                Else
                    'Move File to desktop if cancel is clicked
                    MoveFileToDesktop(e.FullPath, 0)
                    Application.DoEvents()
                End If
                frmImport.Dispose()
                ' Cleared after either outcome so the same path can be offered again later.
                LastCreatedFile = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False for temporary or hidden files, editor lock and temp naming patterns, empty
    ''' files without an extension, and any path whose inspection throws. A directory whose
    ''' attributes are exactly Directory, or Directory plus NotContentIndexed, also triggers a
    ''' warning and is moved to the desktop.
    ''' </summary>
    Private Function isValidFile(ByVal FullPath As String) As Boolean
        Try
            Dim sourceInfo As New IO.FileInfo(FullPath)
            ' A file is rejected here when its attributes include Temporary or Hidden, also when
            ' these are combined with other flags.
            If (sourceInfo.Attributes And IO.FileAttributes.Temporary) = IO.FileAttributes.Temporary Or (sourceInfo.Attributes And IO.FileAttributes.Hidden) = IO.FileAttributes.Hidden Then
                Return False
            End If
            If sourceInfo.Attributes = (IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.Directory) Or sourceInfo.Attributes = IO.FileAttributes.Directory Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A255"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                MoveFileToDesktop(sourceInfo.FullName, 1)
                Application.DoEvents()
                Return False
            End If
            ' -1 is what FileSystemInfo reports when the path no longer exists.
            If sourceInfo.Attributes = CType(-1, IO.FileAttributes) Or sourceInfo.Attributes = (IO.FileAttributes.NotContentIndexed Or IO.FileAttributes.Archive Or IO.FileAttributes.Hidden) Then
                Return False
            End If
            ' Examples rejected here: "report.~tmp", "~$budget.docx", "data.TMP" and "photo._x".
            If IO.Path.GetExtension(FullPath).StartsWith(".~") Then Return (False)
            If IO.Path.GetFileName(FullPath).StartsWith("~") Then Return (False)
            If IO.Path.GetExtension(FullPath).ToUpper = ".TMP" Then Return (False)
            If IO.Path.GetExtension(FullPath).StartsWith("._") Then Return (False)
            ' A name with no extension is accepted only when non-empty: "README" at 0 bytes is
            ' rejected, and at 12 bytes it is accepted.
            If IO.Path.GetExtension(FullPath) = "" Then
                If sourceInfo.Length = 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Polls the queue from the last index down. It reads each entry under a short lock and runs
    ''' the slow IsClosed check outside it. For a closed file it relocks, finds the entry again by
    ''' path, marks it closed, waits a second, recycles the file and drops the entry. It repeats
    ''' every 200 ms until RunWatcher is cleared.
    ''' </summary>
    Private Sub WatchForCompletedFiles()

        Dim strDropfile As DropFileList
        While (Me.RunWatcher = True)
            If (htDropFileList.Count > 0) Then
                Dim Dropfile As DropFileList
                Dim iCount As Integer
                For iCount = (htDropFileList.Count - 1) To 0 Step -1
                    SyncLock htDropFileList
                        ' The list may have shrunk since the loop bounds were taken, because other
                        ' handlers run while the lock is released.
                        If iCount >= htDropFileList.Count Then Continue For
                        strDropfile = htDropFileList(iCount)
                    End SyncLock
                    If IsClosed(strDropfile.SourceFilePath) Then
                        SyncLock htDropFileList
                            ' Located again by path because the index can change while IsClosed
                            ' runs unlocked.
                            Dim iPos As Integer = IndexOfDropFile(strDropfile.SourceFilePath)
                            If iPos >= 0 Then
                                Dropfile = htDropFileList(iPos)
                                Dropfile.IsClosed = True
                                htDropFileList.RemoveAt(iPos)
                                htDropFileList.Insert(iPos, Dropfile)
                                ' This one-second wait and the delete retries happen with the list
                                ' locked, which blocks the event handlers meanwhile.
                                System.Threading.Thread.Sleep(1000)
                                DeleteFile(strDropfile.SourceFilePath)
                                ' The entry is removed even if DeleteFile gave up after its
                                ' retries.
                                htDropFileList.RemoveAt(iPos)
                            End If
                        End SyncLock
                    End If
                Next

            End If
            Threading.Thread.Sleep(200)
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Returns the first index whose path equals sFile exactly, or -1; callers hold the list lock.
    ''' </summary>
    Private Function IndexOfDropFile(ByVal sFile As String) As Integer
        For iPos As Integer = 0 To htDropFileList.Count - 1
            If CType(htDropFileList(iPos), DropFileList).SourceFilePath = sFile Then Return iPos
        Next
        Return -1
    End Function

    ''' <summary>
    ''' A file counts as closed when no window title matches its name and it can be opened for
    ''' ReadWrite with FileShare.None. For .TXT, .INI and .XML the expected title is the name plus "
    ''' - Notepad", for example "notes.txt - Notepad". The name is passed as a Like pattern with "*"
    ''' for any class.
    ''' </summary>
    Private Function IsClosed(ByVal sFile As String) As Boolean
        Dim hWndList() As Object
        Try

            Dim strF As String
            strF = IO.Path.GetFileName(sFile)
            If IO.Path.GetExtension(sFile).ToUpper = ".TXT" Or IO.Path.GetExtension(sFile).ToUpper = ".INI" Or IO.Path.GetExtension(sFile).ToUpper = ".XML" Then
                strF = strF & " - Notepad"
            End If
            ' FindWindowLike returns the match count, so any matching window means the file is
            ' still open.
            Dim i As Long = FindWindowLike(hWndList, 0, strF, "*", Nothing)
            If i = 0 Then
                Try
                    Dim f As System.IO.FileStream = System.IO.File.Open(sFile, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                    f.Close()
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Copies the queued file into a temp folder under the same name, clears attributes, checks the
    ''' copy can be opened exclusively, then sends a header and uploads the copy if the socket is
    ''' connected. It returns the upload result, and False when the location is empty, the socket is
    ''' down, or all 11 attempts of the outer retry fail. Each failed attempt waits 500 ms.
    ''' </summary>
    Private Function TransferFileToServer(ByVal inx As Integer, ByVal fsize As Long) As Boolean
        Dim tryCount As Short = 0
        Dim tmpPath As String

        While (True)
            Try
                If CType(htDropFileList(inx), DropFileList).DVLocation <> "" Then
                    System.Threading.Thread.Sleep(1000)
                    ' The temp copy is overwritten on each transfer of a file with that name.
                    tmpPath = (System.IO.Path.GetTempPath & "Melranex\TempWCD\" & CType(htDropFileList(inx), DropFileList).SourceFileName)
                    WaitDialogFrm("File is too long", Nothing)
                    Dim copyTries As Short = 0
                    While True
                        Try
                            ' An IOException here means the source is still locked, so the copy is
                            ' retried every 500 ms up to tryCountLimit times, after which the
                            ' dialog closes and the error goes to the outer retry; any other error
                            ' closes the dialog and goes to the outer retry.
                            My.Computer.FileSystem.CopyFile(CType(htDropFileList(inx), DropFileList).SourceFilePath, tmpPath, True)
                            Exit While
                        Catch ex As System.IO.IOException
                            copyTries = copyTries + 1
                            If copyTries > tryCountLimit Then
                                WaitDialogFormClose(False)
                                Throw
                            End If
                            System.Threading.Thread.Sleep(500)
                        Catch ex As Exception
                            WaitDialogFormClose(False)
                            Throw ex
                        End Try
                    End While
                    WaitDialogFormClose(False)

                    Application.DoEvents()
                    System.IO.File.SetAttributes(CType(htDropFileList(inx), DropFileList).SourceFilePath, IO.FileAttributes.Normal)
                    System.IO.File.SetAttributes(tmpPath, IO.FileAttributes.Normal)
                    Application.DoEvents()
                    ' An exclusive open that fails throws, sending control to the outer retry.
                    Dim fst As System.IO.FileStream = System.IO.File.Open(tmpPath, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                    fst.Close()
                    If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                        ' Header layout: "UPL5", file ID, source extension, then size and location
                        ' each followed by ">". Example: ID 42, ".docx", 1500 bytes, location L
                        ' gives "UPL542.docx>1500>L>".
                        mySocket.SendMessage(mySocket.clientsocket, ("UPL5" & CType(htDropFileList(inx), DropFileList).DVFileID & System.IO.Path.GetExtension(CType(htDropFileList(inx), DropFileList).SourceFileName) & ">" & fsize.ToString & ">" & CType(htDropFileList(inx), DropFileList).DVLocation & ">"))
                        ' uploadfile reads the path set here, so it must be assigned before the
                        ' call.
                        mySocket.strSourcePhysicalPath = tmpPath
                        If mySocket.uploadfile() = True Then Return True Else Return False
                    End If
                End If
            Catch ex As Exception
                tryCount = tryCount + 1
                System.Threading.Thread.Sleep(500)
                If tryCount <= tryCountLimit Then
                    Continue While
                Else
                    WriteLog(ex.ToString)
                    If show_error = True Then MessageBox.Show(ex.ToString)
                End If
            End Try
            ' Reached without an exception only when nothing was sent, so the function returns its
            ' default False.
            Exit While
        End While
    End Function

    ''' <summary>
    ''' FileFolder 0 moves a file, 1 moves a directory, and 2 moves each entry inside a directory
    ''' while the directory itself stays; other values do nothing. Name clashes on the desktop get
    ''' "_n" with n counting from 1: "a.doc" becomes "a_1.doc", then "a_2.doc". Directories get the
    ''' suffix at the end of their name.
    ''' </summary>
    Public Sub MoveFileToDesktop(ByVal strpath As String, ByVal FileFolder As Short)
        Try

            Dim mcount As Short
            Dim dsFileName As String
            mcount = 1
            Application.DoEvents()
            If FileFolder = 0 Then
                If IO.File.Exists(strpath) Then
                    dsFileName = IO.Path.GetFileName(strpath)
                    While (IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & dsFileName))
                        ' Each candidate is rebuilt from the original name, so suffixes do not
                        ' accumulate.
                        dsFileName = IO.Path.GetFileNameWithoutExtension(IO.Path.GetFileName(strpath)) & "_" & mcount.ToString & IO.Path.GetExtension(IO.Path.GetFileName(strpath))
                        mcount = mcount + 1
                    End While
                    ' Attributes are reset to Normal before the move, clearing flags such as
                    ' ReadOnly.
                    IO.File.SetAttributes(strpath, IO.FileAttributes.Normal)
                    My.Computer.FileSystem.MoveFile(strpath, Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & dsFileName)
                    Application.DoEvents()
                End If
            ElseIf FileFolder = 1 Then
                If IO.Directory.Exists(strpath) Then
                    dsFileName = IO.Path.GetFileName(strpath)
                    While (IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & dsFileName))
                        dsFileName = IO.Path.GetFileName(strpath) & "_" & mcount.ToString
                        mcount = mcount + 1
                    End While
                    My.Computer.FileSystem.MoveDirectory(strpath, Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & dsFileName)
                    Application.DoEvents()
                End If
            ElseIf FileFolder = 2 Then
                Dim result() As String = System.IO.Directory.GetFileSystemEntries(strpath)
                Dim fls As String
                For Each fls In result
                    ' The counter restarts for every entry, so each entry's clash numbering begins
                    ' at _1.
                    mcount = 1
                    If System.IO.Directory.Exists(fls) Then
                        dsFileName = IO.Path.GetFileName(fls)
                        While (IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & dsFileName))
                            dsFileName = IO.Path.GetFileName(fls) & "_" & mcount.ToString
                            mcount = mcount + 1
                        End While
                        Dim fldinfo As New IO.DirectoryInfo(fls)
                        fldinfo.Attributes = IO.FileAttributes.Normal
                        My.Computer.FileSystem.MoveDirectory(fls, Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & dsFileName)
                        fldinfo = Nothing
                        Application.DoEvents()
                    ElseIf System.IO.File.Exists(fls) Then
                        dsFileName = IO.Path.GetFileName(fls)
                        While (IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & dsFileName))
                            dsFileName = IO.Path.GetFileNameWithoutExtension(IO.Path.GetFileName(fls)) & "_" & mcount.ToString & IO.Path.GetExtension(IO.Path.GetFileName(fls))
                            mcount = mcount + 1
                        End While
                        IO.File.SetAttributes(fls, IO.FileAttributes.Normal)
                        My.Computer.FileSystem.MoveFile(fls, Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & dsFileName)
                        Application.DoEvents()
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Retries the recycle call every 500 ms on exception, 11 attempts in all, then logs; it never
    ''' rethrows.
    ''' </summary>
    Private Sub DeleteFile(ByVal strpath As String)
        Dim tryCount As Short = 0
        While (True)
            Try
                Application.DoEvents()
                SHFileOperation.MoveToRecycleBinSuppress(strpath)
                Application.DoEvents()
            Catch ex As Exception
                tryCount = tryCount + 1
                System.Threading.Thread.Sleep(500)
                If tryCount <= tryCountLimit Then
                    Continue While
                Else
                    WriteLog(ex.ToString)
                    If show_error = True Then MessageBox.Show(ex.ToString)
                End If
            End Try
            Exit While
        End While

    End Sub


    ''' <summary>
    ''' Path whose import dialog is open; it is empty after each dialog closes.
    ''' </summary>
    Private LastCreatedFile As String
    'Windows API Constants
    Public Const GWL_ID = -12
    ''' <summary>
    ''' GetWindow commands: 2 steps to the next sibling and 5 to the first child. GWL_ID (-12) asks
    ''' GetWindowLong for a child window's identifier.
    ''' </summary>
    Public Const GW_HWNDNEXT = 2
    Public Const GW_CHILD = 5

    'GetWindowLW
    Public Declare Function GetWindowLW Lib "user32" _
            Alias "GetWindowLongA" (ByVal hwnd As Long, _
            ByVal nIndex As Long) As Long

    ''' <summary>
    ''' Second binding of GetWindowLongA with IntPtr and Integer parameters; FindWindowLike uses it
    ''' to read window IDs.
    ''' </summary>
    Private Declare Function GetWindowID Lib "user32" _
            Alias "GetWindowLongA" (ByVal hwnd As IntPtr, _
            ByVal nIndex As Integer) As Integer

    'GetParent
    Public Declare Function GetParent Lib "user32" _
           (ByVal hwnd As Long) As Long

    'GetDesktopWindow
    Private Declare Function GetDesktopWindow Lib "user32" () As IntPtr

    'GetWindow
    Private Declare Function GetWindow Lib "user32" _
            (ByVal hwnd As IntPtr, _
             ByVal wCmd As Integer) As IntPtr

    'GetWindowText
    Private Declare Function GetWindowText Lib "user32" _
          Alias "GetWindowTextA" (ByVal hwnd As IntPtr, _
          ByVal lpString As String, _
          ByVal cch As Integer) As Integer

    'GetClassName
    Private Declare Function GetClassName Lib "user32" _
    Alias "GetClassNameA" (ByVal hwnd As IntPtr, _
           ByVal lpClassName As String, _
           ByVal nMaxCount As Integer) As Integer


    'FindWindowLike
    Public Function FindWindowLike(ByRef hWndArray() As Object, _
                    ByVal hWndStart As Object, _
                    ByVal WindowText As String, _
                    ByVal Classname As String, _
                    ByVal ID As Object) As Integer

        ' Recursion depth kept across calls; Nothing compares equal to 0, so a depth of 0 marks an
        ' outermost call. That call resets the match count and array, and starts from the desktop
        ' when hWndStart is 0. Matches are stored from index 1, and the return value is their
        ' count: two matches give hWndArray(1), hWndArray(2) and a return of 2.
        Static hWndCount As Object
        Static ArrayLen As Object
        Dim Looper As IntPtr
        Dim RetVal As Long


        Dim WinText As String
        Dim WinClass As String
        Dim WinID As Object

        'initialisieren
        If hWndCount = 0 Then
            ArrayLen = 0
            ReDim hWndArray(0)
            'falls kein Startwindow angegeben ist
            If hWndStart = 0 Then
                'wird mit dem Desktopwindow gestartet
                hWndStart = GetDesktopWindow()
            End If
        End If
        hWndCount += 1
        ' Depth-first: each child's subtree is searched before the child itself is tested.
        Looper = GetWindow(CType(hWndStart, IntPtr), GW_CHILD)
        While Looper <> IntPtr.Zero
            System.Windows.Forms.Application.DoEvents()
            'Rekursion
            RetVal = FindWindowLike(hWndArray, Looper, WindowText, Classname, ID)

            ' A 255-character buffer is filled and then cut to the length the API returns.
            WinText = Space(255)
            RetVal = GetWindowText(Looper, WinText, 255)
            WinText = Left(WinText, RetVal)

            WinClass = Space(255)
            RetVal = GetClassName(Looper, WinClass, 255)
            WinClass = Left(WinClass, RetVal)

            'ID ermitteln
            If (GetParent(CType(Looper, Long))) Then
                ' Only windows with a parent get an ID; top-level windows keep Nothing and never
                ' match when an ID filter is given.
                RetVal = GetWindowID(Looper, GWL_ID)
                WinID = CLng("&H" & Hex(RetVal))
            Else
                WinID = Nothing
            End If

            'testen
            If (WinText Like WindowText) And (WinClass Like Classname) Then
                'ohne ID oder mit ID
                If ID Is Nothing Then
                    ' With no ID filter, a window matches on title and class patterns alone.
                    ArrayLen += 1
                    ReDim Preserve hWndArray(ArrayLen)
                    hWndArray(ArrayLen) = Looper
                Else
                    'MDI-Kind-Fenster haben immer die WinID 0 
                    If (Not WinID Is Nothing) Then
                        If (CLng(WinID) = CLng(ID)) Then
                            ArrayLen += 1
                            'Anzahl der gefunden Fundstellen 
                            ReDim Preserve hWndArray(ArrayLen)
                            hWndArray(ArrayLen) = Looper
                        End If
                    End If
                End If
            End If
            ' Moves on to the next sibling; the loop ends when none remains.
            Looper = GetWindow(Looper, GW_HWNDNEXT)
        End While

        ' Depth returns to 0 when the outermost call finishes, so the next call from outside
        ' starts a fresh search.
        hWndCount -= 1
        FindWindowLike = ArrayLen
    End Function
End Class
End Namespace
