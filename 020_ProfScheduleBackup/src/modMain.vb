' Backs up a document store, its search-index folder and a Firebird database into a backup-set
' folder, as a full or an incremental run chosen from the first command-line argument. main picks
' or creates the set and a timestamped subfolder, then calls BackUpDB, BackUpIndex and BackUpDocs
' in that order, and last WriteConfig. WriteConfig records the run in the set's DVbackconf.dvf,
' which later incremental runs read to find when the previous backup started. Module fields carry
' the backup type, set name, target subfolder, last backup date and database version between these
' calls. On failure main removes what this run wrote and, for an incremental run, restores the
' config file from a copy taken beforehand.
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports DevelopDotNet.Compression
Imports System.Text
Imports System.Management
Imports System.ServiceProcess
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Services

Module modMain

    ''' <summary>
    ''' Shared writer used only by WriteConfig, which sets it back to Nothing in its Finally block.
    ''' </summary>
    Dim sw As StreamWriter
    Dim sr As StreamReader
    ''' <summary>
    ''' Root of the document tree, built from a registry base path plus "Docs". If the base is
    ''' "C:\Data\", this is "C:\Data\Docs", and Path.GetDirectoryName of it gives "C:\Data", where
    ''' the "Idx Data" and "Tab" folders are expected. This is evaluated when the module
    ''' initializes, so a missing registry key fails before main runs.
    ''' </summary>
    Dim strDocsLocation As String = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "Docs"
    ''' <summary>
    ''' Folder that holds DVPro.FDB: the same registry base with "Tab" appended.
    ''' </summary>
    Dim strDBLocation As String = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DocsLocation") & "Tab"
    Dim strBackupType As String
    Dim dtBackupDate As Date
    Dim strBackupLocation As String
    Dim strBackupFileName As String
    Dim strBackupSubDirectory As String
    ''' <summary>
    ''' Nothing (Date.MinValue) means there is no previous backup time, and BackUpDocs then copies
    ''' every file.
    ''' </summary>
    Dim dtLastBackupDate As Date = Nothing
    ''' <summary>
    ''' Name of the set folder under backup location\file name. It stays Nothing until an existing
    ''' set is found or a new one is named.
    ''' </summary>
    Dim strBackupSet As String
    Dim docsIndexer As ServiceController
    Dim strDBVersion As String
    Dim strIncrementName As String
    Dim blnShowError As Boolean = False

    ''' <summary>
    ''' An args(0) of "\F" forces a full backup. Any other value asks for an incremental one, which
    ''' falls back to full when no earlier set with a config file exists.
    ''' </summary>
    Public Sub main(ByVal args() As String)

        Try
            docsIndexer = New ServiceController("MelranexOCRPro")

            strBackupLocation = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation")
            strBackupFileName = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupFileName")

            'Check for enough free space on the backup location
            If strBackupLocation.StartsWith("\\") = False Then
                Dim letter As String
                Dim disk As Object
                Dim freeSpace As ULong
                letter = strBackupLocation.Substring(0, 2)
                Try
                    disk = New ManagementObject("win32_logicaldisk.deviceid='" + letter + "'")
                    disk.Get()
                    freeSpace = disk("FreeSpace")
                Catch ex As Exception
                    ' Without WMI (not to be had under Mono) the free space is unknown: the check is skipped.
                    WriteLog(ex.ToString)
                    disk = Nothing
                End Try
                ' Free bytes are compared with the uncompressed size of the docs, index and
                ' database folders, even for an incremental run.
                If disk IsNot Nothing AndAlso CLng(freeSpace.ToString) < backupsize() Then
                    WriteLog("Backup could not be started due to lack of free space available on the specified backup location.")
                    Exit Sub
                End If
            End If

            If args(0) = "\F" Then
                strBackupType = "Full"
                ' Dots replace colons in the time because colons are not allowed in Windows folder
                ' names. The same timestamp format names the subfolder below.
                strBackupSet = "Set Created On " & Format(Now, "dd-MMM-yyyy HH.mm")
                strBackupSubDirectory = strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\" & ("Full " & Format(Now, "dd-MMM-yyyy HH.mm")).Trim
                Get_DBVersion()
                dtBackupDate = Now
            Else
                strBackupType = "Incremental"
                'Find the most recently created backup set in case of an incremental
                If IO.Directory.Exists(strBackupLocation & "\" & strBackupFileName) Then
                    Dim diDirInfo As New DirectoryInfo(strBackupLocation & "\" & strBackupFileName)
                    Dim daDirArray() As DirectoryInfo = diDirInfo.GetDirectories()
                    Dim intCounter As Int16
                    Dim dtCreationTime As New DateTime
                    For intCounter = 0 To daDirArray.Length - 1
                        If IO.File.Exists(daDirArray(intCounter).FullName & "\DVbackconf.dvf") Then
                            If dtCreationTime = Nothing Then
                                dtCreationTime = daDirArray(intCounter).CreationTime
                                strBackupSet = daDirArray(intCounter).Name
                            ElseIf daDirArray(intCounter).CreationTime > dtCreationTime Then
                                dtCreationTime = daDirArray(intCounter).CreationTime
                                strBackupSet = daDirArray(intCounter).Name
                            End If
                        End If
                    Next
                End If
                'If a backup set exists, get the start time of the last backup in it
                If strBackupSet IsNot Nothing Then
                    'copy the config file to new one
                    IO.File.Copy(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf", strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf1.dvf")
                    strBackupSubDirectory = strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\" & ("Inc " & Format(Now, "dd-MMM-yyyy HH.mm")).Trim
                    Dim strStarttime As String
                    Dim strPrevstarttime As String
                    ' A full run writes the config as name, start time, version, subfolder and
                    ' size, and each incremental run appends a subfolder and size pair. The loop
                    ' reads a line and skips the one after it unless the line is exactly three
                    ' characters long. So reading stays on the subfolder-name lines only when the
                    ' version line has three characters, and strPrevstarttime ends as the last
                    ' subfolder name.
                    sr = File.OpenText(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\\DVbackconf.dvf")
                    Do
                        strPrevstarttime = strStarttime
                        strStarttime = sr.ReadLine()
                        If strStarttime Is Nothing Then Exit Do
                        If strStarttime.Length <> 3 Then
                            sr.ReadLine()
                        End If
                    Loop Until strStarttime = Nothing
                    sr.Close()
                    ' Drops the "Full " or "Inc " prefix, so "Inc dd-MMM-yyyy HH.mm" becomes
                    ' "dd-MMM-yyyy HH.mm".
                    strPrevstarttime = strPrevstarttime.Substring(strPrevstarttime.IndexOf(" ") + 1)
                    ' The dots go back to colons so the implicit string-to-Date conversion, done
                    ' under the current culture, can parse the time. The result is only
                    ' minute-precise.
                    dtLastBackupDate = Replace(strPrevstarttime, ".", ":")
                Else
                    strBackupType = "Full"
                    strBackupSet = "Set Created On " & Format(Now, "dd-MMM-yyyy HH.mm")
                    strBackupSubDirectory = strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\" & ("Full " & Format(Now, "dd-MMM-yyyy HH.mm")).Trim
                    Get_DBVersion()
                    dtBackupDate = Now
                End If
            End If

            ' CreateDirectory also creates any missing set and parent folders.
            IO.Directory.CreateDirectory(strBackupSubDirectory)

            ' The config is written last, so it lists a subfolder only after the database, index
            ' and documents were all backed up without an exception.
            BackUpDB()
            BackUpIndex()
            BackUpDocs(strDocsLocation)
            WriteConfig()
            WriteLog("Backup completed successfully")
        Catch exp As Exception
            WriteLog(exp.ToString)
            ' A failed full run deletes its whole set. A failed incremental run deletes only its
            ' own subfolder and restores the earlier config.
            If strBackupType = "Full" Then
                If IO.Directory.Exists(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet) Then
                    DeleteFolder(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet)
                End If
            Else
                If IO.Directory.Exists(strBackupSubDirectory) Then
                    DeleteFolder(strBackupSubDirectory)
                End If
                Try
                    ' The read-only flag set by WriteConfig must be cleared first, since
                    ' File.Delete fails on read-only files.
                    IO.File.SetAttributes(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf", FileAttributes.Normal)
                    IO.File.SetAttributes(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf1.dvf", FileAttributes.Normal)
                Catch ex As Exception

                End Try

                IO.File.Delete(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf")
                IO.File.Move(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf1.dvf", strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf")
                Try
                    IO.File.SetAttributes(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf", FileAttributes.ReadOnly)
                Catch ex As Exception

                End Try
            End If

            WriteLog("backup failed")
            If blnShowError = True Then MessageBox.Show(exp.ToString)
        Finally
            ' The copy is removed whether the run succeeded or failed. After a restore, the Move
            ' has already consumed it.
            If IO.File.Exists(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf1.dvf") = True Then
                Try
                    IO.File.SetAttributes(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf1.dvf", FileAttributes.Normal)
                Catch ex As Exception

                End Try
                IO.File.Delete(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf1.dvf")
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors the document tree under the backup subfolder by recursion, putting each file in its
    ''' own archive named after the file plus ".zip". Any exception is logged and thrown again, so
    ''' main can clean up.
    ''' </summary>
    Private Sub BackUpDocs(ByVal dirName As String)
        Try
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(dirName)
            ' Everything up to the root's last separator is removed to get the relative path. With
            ' root "C:\Data\Docs" that separator is at index 7, so "C:\Data\Docs\A" becomes
            ' "Docs\A".
            IO.Directory.CreateDirectory(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1))
            Dim subdirs() As DirectoryInfo = dirInfo.GetDirectories()
            Dim files() As FileInfo = dirInfo.GetFiles()
            Dim i As Int16

            For i = 0 To files.Length - 1

                ' A full run copies everything. An incremental run copies only files created or
                ' written at or after the previous backup's start time. FileMode.Create overwrites
                ' any archive of the same name.
                If strBackupType = "Full" OrElse dtLastBackupDate = Nothing Then
                    Dim zipArchive As New ZipArchive(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1) & "\" & files(i).Name & ".zip", FileMode.Create)
                    zipArchive.Add(files(i).FullName, False)
                    zipArchive.Close()
                Else
                    If files(i).CreationTime >= dtLastBackupDate OrElse files(i).LastWriteTime >= dtLastBackupDate Then
                        Dim zipArchive As New ZipArchive(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOf(Path.DirectorySeparatorChar) + 1) & "\" & files(i).Name & ".zip", FileMode.Create)
                        zipArchive.Add(files(i).FullName, False)
                        zipArchive.Close()
                    End If
                End If
            Next

            For i = 0 To subdirs.Length - 1
                BackUpDocs(subdirs(i).FullName)
            Next
        Catch exp As Exception
            WriteLog(exp.ToString)
            If blnShowError = True Then MessageBox.Show(exp.ToString)
            Throw exp
        End Try
    End Sub


    ''' <summary>
    ''' Stops the indexing service while its files are copied and restarts it in Finally, even after
    ''' a failure. Only files directly inside "Idx Data" are zipped; its subfolders are not.
    ''' </summary>
    Private Sub BackUpIndex()
        Try
            stop_indexing()
            Dim dirInfo As New DirectoryInfo(Path.GetDirectoryName(strDocsLocation) & "\Idx Data")
            IO.Directory.CreateDirectory(strBackupSubDirectory & "\Idx data")
            Dim subdirs() As FileInfo = dirInfo.GetFiles
            Dim intCounter As Int16

            For intCounter = 0 To subdirs.Length - 1
                ' FileMode.CreateNew fails if the archive already exists, which cannot happen in
                ' the freshly created subfolder.
                Dim zipArchive As New ZipArchive(strBackupSubDirectory & "\Idx data\" & subdirs(intCounter).Name & ".zip", FileMode.CreateNew)
                zipArchive.Add(subdirs(intCounter).FullName)
                zipArchive.Close()
            Next
        Catch exp As Exception
            WriteLog(exp.ToString)
            If blnShowError = True Then MessageBox.Show(exp.ToString)
            Throw exp
        Finally
            start_indexing()
        End Try
    End Sub

    ''' <summary>
    ''' Produces DVPro.gbk with the Firebird services backup, which the database server on this
    ''' machine writes. For UNC targets, network drives or a drive type WMI could not report, the
    ''' file is written to the temp folder and then copied.
    ''' </summary>
    Private Sub BackUpDB()
        Dim sParentDrive As String
        Dim dParenthd As Object
        Dim fbBackup As New FbBackup
        Try
            If strBackupSubDirectory.StartsWith("\\") = False Then
                sParentDrive = strBackupSubDirectory.Substring(0, 2)
                Try
                    dParenthd = New ManagementObject("win32_logicaldisk.deviceid='" + sParentDrive + "'")
                    dParenthd.Get()
                Catch ex As Exception
                    ' Without WMI (not to be had under Mono) the drive type is unknown: the backup
                    ' goes through the temp folder, as for a network drive.
                    WriteLog(ex.ToString)
                    dParenthd = Nothing
                End Try
            End If

            Dim strDBpwd As String
            ' The password is kept encrypted in the registry. These Decrypt arguments must match
            ' the ones in Get_DBVersion and the ones used when the value was stored.
            strDBpwd = Decrypt(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)
            fbBackup.ConnectionString = "Server=" & Environment.MachineName & ";Database=" & strDBLocation & "\DVPro.FDB;User=SYSDBA;Password=" & strDBpwd
            fbBackup.Verbose = True
            fbBackup.Options = FbBackupFlags.IgnoreLimbo
            ' The WMI DriveType value is converted and compared with DriveType.Network.
            ' Short-circuiting ensures dParenthd is read only when it was set.
            If strBackupSubDirectory.StartsWith("\\") = True OrElse dParenthd Is Nothing OrElse dParenthd("DriveType").ToString = DriveType.Network Then

                ' The database file's length is passed as the size of the backup file.
                fbBackup.BackupFiles.Add(New FbBackupFile((Path.GetTempPath & "\DVPro.gbk").Replace("\", Path.DirectorySeparatorChar), FileLen(Path.GetDirectoryName(strDocsLocation) & "\Tab\DVPro.FDB")))

                fbBackup.Execute()


                File.Copy(Path.GetTempPath & "DVPro.gbk", strBackupSubDirectory & "\DVPro.gbk")
                System.Windows.Forms.Application.DoEvents()

                Try
                    IO.File.Delete(Path.GetTempPath & "DVPro.gbk")
                Catch ex As Exception

                End Try
                dParenthd = Nothing
                Exit Sub
            End If
            ' For a local drive, the server writes the backup straight into the subfolder.
            fbBackup.BackupFiles.Add(New FbBackupFile(strBackupSubDirectory & "\DVPro.gbk", FileLen(Path.GetDirectoryName(strDocsLocation) & "\Tab\DVPro.FDB")))

            fbBackup.Execute()

        Catch exp As Exception
            WriteLog(exp.ToString)
            If blnShowError = True Then MessageBox.Show(exp.ToString)
            Throw exp
        End Try
    End Sub


    ''' <summary>
    ''' Reverses a Rijndael CBC encryption of a Base64 string. The key is derived by
    ''' PasswordDeriveBytes from the passphrase, ASCII salt, hash name and iteration count, and
    ''' keySize is in bits, so 192 gives 24 key bytes. The ASCII IV must match the cipher's block
    ''' size.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Int32, ByVal initVector As String, ByVal keySize As Int32) As String

        Dim plainText As String

        Try

            Dim initVectorBytes As Byte()
            Dim saltValueBytes As Byte()
            Dim cipherTextBytes As Byte()

            'Plain text is the clear value and cipher string is the encrypted value
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)
            cipherTextBytes = Convert.FromBase64String(cipherText)

            Dim password As PasswordDeriveBytes

            'Generate the key from the shared secret and the salt
            password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(CInt(keySize / 8))

            'Create the rijndael provider and set the mode
            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged
            symmetricKey.Mode = CipherMode.CBC

            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim cipherTextstream As MemoryStream
            cipherTextstream = New MemoryStream(cipherTextBytes)

            'Setup the buffer large enough to hold the decrypted value
            Dim plainTextBytes As Byte()
            Dim decryptByteCount As Integer
            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(cipherTextstream, decryptor, CryptoStreamMode.Read)
            ' The buffer is one byte larger than the ciphertext, and decrypted data is never
            ' longer than that. Only the first decryptByteCount bytes are decoded, so padding and
            ' the unused tail stay out of the string.
            plainTextBytes = New Byte(cipherTextBytes.Length) {}
            decryptByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)
            cipherTextstream.Close()
            cryptoStream.Close()

            plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptByteCount)
            Decrypt = plainText

        Catch ex As Exception
            WriteLog(ex.ToString)
            If blnShowError = True Then MessageBox.Show(ex.ToString)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' A full run creates the set's config with five lines: file name, start time, database
    ''' version, subfolder name and total size. An incremental run appends a subfolder name and size
    ''' pair. main later reads the last subfolder name, not the start-time line, to date the
    ''' previous backup.
    ''' </summary>
    Public Sub WriteConfig()
        Try
            If strBackupType = "Full" Then
                sw = IO.File.CreateText(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf")
                sw.WriteLine(strBackupFileName)
                sw.WriteLine(Format(dtBackupDate, "MM/dd/yyyy hh:mm tt"))
                sw.WriteLine(strDBVersion)
                sw.WriteLine(strBackupSubDirectory.Substring(strBackupSubDirectory.LastIndexOf("\") + 1))
                ' The size recorded is that of the source folders, not of the archives written.
                sw.WriteLine(backupsize())
                sw.Close()
                Try
                    IO.File.SetAttributes(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf", FileAttributes.ReadOnly)
                Catch ex As Exception

                End Try
            Else
                Try
                    ' The file is kept read-only between runs, so the flag is cleared before
                    ' appending.
                    IO.File.SetAttributes(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf", FileAttributes.Normal)
                Catch ex As Exception

                End Try
                sw = IO.File.AppendText(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf")
                sw.WriteLine(strBackupSubDirectory.Substring(strBackupSubDirectory.LastIndexOf("\") + 1))
                sw.WriteLine(backupsize())
                sw.Close()
                Try
                    IO.File.SetAttributes(strBackupLocation & "\" & strBackupFileName & "\" & strBackupSet & "\DVbackconf.dvf", FileAttributes.ReadOnly)
                Catch ex As Exception

                End Try
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If blnShowError = True Then MessageBox.Show(exp.ToString)
            Throw exp
        Finally
            sw = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Deletes depth-first: subfolders, then files after clearing their attributes, then the folder
    ''' itself. Errors are only logged, so main's cleanup carries on after a partial delete.
    ''' </summary>
    Public Sub DeleteFolder(ByVal dirName As String)
        Try
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(dirName)
            Dim dirDeleted As Boolean
            dirDeleted = False
            Dim subdirs() As DirectoryInfo = dirInfo.GetDirectories()
            Dim i As Int16

            For i = 0 To subdirs.Length - 1
                DeleteFolder(subdirs(i).FullName)
            Next
            Dim files() As FileInfo = dirInfo.GetFiles()
            For i = 0 To files.Length - 1
                files(i).Attributes = FileAttributes.Normal
                IO.File.Delete(files(i).FullName)
            Next
            dirInfo.Attributes = FileAttributes.Normal
            IO.Directory.Delete(dirName)
        Catch exp As Exception
            WriteLog(exp.ToString)
            If blnShowError = True Then MessageBox.Show(exp.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Appends a timestamped line to a log under ApplicationData. Once the log exceeds 1,000,000
    ''' bytes it is deleted and started again. Any error is swallowed, so logging never throws into
    ''' its callers.
    ''' </summary>
    Public Sub WriteLog(ByVal action As String)
        Dim writer As System.IO.StreamWriter
        Try
            If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") = False Then 'create new file if not exists
                writer = System.IO.File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            ElseIf FileLen(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log") > 1000000 Then
                IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
                writer = System.IO.File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            Else
                writer = System.IO.File.AppendText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\DVPro_Log.log")
            End If
            writer.WriteLine("[" & Now & "] " & action)
        Catch ex As Exception

        Finally
            If writer IsNot Nothing Then writer.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Total bytes of the document, index and database folders, used for the free-space check and
    ''' the size lines in the config.
    ''' </summary>
    Private Function backupsize() As Long
        Try
            Dim lngSize As Long
            lngSize = GetFolderSize(strDocsLocation)
            lngSize += GetFolderSize(Path.GetDirectoryName(strDocsLocation) & "\Idx Data")
            lngSize += GetFolderSize(Path.GetDirectoryName(strDocsLocation) & "\Tab")
            backupsize = lngSize
        Catch exp As Exception
            WriteLog(exp.ToString)
            Throw exp
        End Try
    End Function

    Dim lngTotalSize As Long
    Dim strPrevDirPath As String
    ''' <summary>
    ''' Uses the module fields as a shared accumulator. The outer call, seen by an empty
    ''' strPrevDirPath, resets the total and records its path, and nested calls add to the same
    ''' total. Only the outer call clears the marker and returns the sum, so a root holding a
    ''' 100-byte file and a subfolder with a 50-byte file gives 150.
    ''' </summary>
    Private Function GetFolderSize(ByVal FolderPath) As Long
        If strPrevDirPath = "" Then
            lngTotalSize = 0
            strPrevDirPath = FolderPath
        End If

        Dim dir As IO.DirectoryInfo = New IO.DirectoryInfo(FolderPath)
        Dim FoldersArray() As IO.DirectoryInfo = dir.GetDirectories()
        Dim FilesArray() As IO.FileInfo = dir.GetFiles()
        Dim i As Int16
        For i = 0 To FilesArray.Length - 1
            lngTotalSize += FilesArray(i).Length
        Next

        For i = 0 To FoldersArray.Length - 1
            GetFolderSize(FoldersArray(i).FullName)
        Next

        If FolderPath = strPrevDirPath Then
            strPrevDirPath = ""
            Return lngTotalSize
        End If
    End Function

    ''' <summary>
    ''' This waits for the service to report Stopped, for a minute at most.
    ''' </summary>
    Private Sub stop_indexing()
        ' The service is stopped only if it is Running. Failures, such as a missing service, are
        ' logged but not thrown, so the index backup goes ahead anyway.
        Try
            docsIndexer.Refresh()
            If docsIndexer.Status = ServiceControllerStatus.Running Then
                docsIndexer.Stop()
                docsIndexer.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A separate flag from blnShowError, used by the service and version routines; both start
    ''' False.
    ''' </summary>
    Dim show_error As Boolean = False
    Private Sub start_indexing()
        Try
            docsIndexer.Refresh()
            ' The service is restarted only from Stopped. If it was still stopping when the wait
            ' in stop_indexing ended, it is left as it is.
            If docsIndexer.Status = ServiceControllerStatus.Stopped Then
                docsIndexer.Start()
                docsIndexer.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the version from the setting row with SR_NO = 1 into strDBVersion, which WriteConfig
    ''' stores as the third config line. This runs only for full runs.
    ''' </summary>
    Public Sub Get_DBVersion()
        Dim oConnection As FbConnection = Nothing
        Try
            Dim ConStr As String
            Dim fbcmd As FbCommand
            Dim strPass As String = Decrypt(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)
            ConStr = "Server=" & Environment.MachineName & ";Database=" & strDBLocation & "\DVPro.FDB;User=SYSDBA;Password=" & strPass
            oConnection = New FbConnection(ConStr)

            oConnection.Open()
            fbcmd = New FbCommand("select dbversion from setting where SR_NO = 1", oConnection)

            strDBVersion = fbcmd.ExecuteScalar

            fbcmd.Dispose()
            oConnection.Close()
            ' Clearing the pool closes the pooled physical connection as well, not only the
            ' logical one.
            FbConnection.ClearPool(oConnection)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            If oConnection IsNot Nothing Then
                oConnection.Close()
                FbConnection.ClearPool(oConnection)
            End If
            Throw
        End Try
    End Sub

End Module
