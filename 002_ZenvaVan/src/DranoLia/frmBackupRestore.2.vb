' Backs up a document repository, its index folder and its Firebird database into a dated
' sub-folder, and restores them from one, keeping a read-only DVbackconf.dvf file that lists each
' backup sub-folder. LocalBackup runs the backup steps and then Writeconfig, which creates or
' appends to that file. cmdRestorePath_Click reads the file back to fill the list of increments.
' LocalRestore can move the live folders aside with CreateSafePoint, then runs RestoreDocs,
' RestoreIndex and RestoreDB, and finally drops the safe point or puts it back. These methods
' share state through form fields and module variables such as strBackupSubDirectory,
' strRestoreSubDirectory and strLabelMessage.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Common
Imports FirebirdSql.Data.Services
Imports e = DevelopDotNet.Compression
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Threading
Imports DranoLia.MainModule
Imports System.Configuration
Imports DevExpress.XtraEditors.Controls
Imports TaskScheduler
Imports System.Management

#End Region

Namespace DranoLia
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables Declaration"
    ''' <summary>
    ''' Name of the backup folder under txtBackupLocation; every backup sub-folder and the
    ''' DVbackconf.dvf file live inside it.
    ''' </summary>
    Dim strBackupFileName As String
    Dim strRestoreSubDirectory As String
    ''' <summary>
    ''' When True, LocalRestore renames the live folders to "…1" copies before extracting, so a
    ''' failed restore can be rolled back.
    ''' </summary>
    Dim blnCreateSafePoint As Boolean
    Dim dtBackupDate As DateTime
    ''' <summary>
    ''' Text set just before each Invoke(wl) call, so the invoked delegate can pick up the current
    ''' status.
    ''' </summary>
    Dim strLabelMessage As String

    ''' <summary>
    ''' Each of these delegates is run through the form's Invoke, so it executes on the thread that
    ''' owns the form's controls; hp and cbc are invoked together when a backup or restore ends.
    ''' </summary>
    Dim wl As dlg
    Dim cbc As dlg
    Dim hp As dlg
    Dim up As dlg
    ''' <summary>
    ''' Set whenever a three-character line is read from DVbackconf.dvf; that line length is how the
    ''' database-version line is told apart from the others.
    ''' </summary>
    Dim blnVerConfig As Boolean

    ''' <summary>
    ''' Database version read from the chosen config file by cmdRestorePath_Click.
    ''' </summary>
    Dim strRestoreDBVer As String
#End Region

    Friend WithEvents txtRestorePath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmbBackupIncrements As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLocFileName As System.Windows.Forms.Label
    Friend WithEvents lblLocDateTime As System.Windows.Forms.Label

    ''' <summary>
    ''' Returns the total byte size of a folder tree. The Static locals carry the running total
    ''' across recursive calls. For example, a root holding a 100-byte file and a subfolder holding
    ''' a 50-byte file yields 150. Only the outermost call returns the total; nested calls return 0,
    ''' and their result is ignored. On an error the method logs it and returns 0.
    ''' </summary>
    Private Function GetFolderSize(ByVal FolderPath As Object) As Long

        ' ss remembers the root path of the current walk, and cursize accumulates across
        ' recursion. An empty ss marks the start of a new walk.
        Static ss As String
        Static cursize As Long
        Try
            If ss = "" Then
                cursize = 0
                ss = FolderPath
            End If
            Dim Folder As New System.IO.DirectoryInfo(FolderPath)

            Dim SubFolders() As System.IO.DirectoryInfo = Folder.GetDirectories
            Dim Files() As System.IO.FileInfo = Folder.GetFiles
            Dim i As Int16
            'if in the folder is 3 files to be exact   
            'so you have to do that 3 times so you till this loop    
            For i = 0 To Files.Length - 1
                cursize = cursize + Files(i).Length
            Next
            'Now we need to see if there are sub folders in the folder      
            'if any folders are there then you need to see if there are files under that sub folder    
            For i = 0 To SubFolders.Length - 1
                'so use recursion to call the function again      
                GetFolderSize(SubFolders(i).FullName)
            Next
            'when all the functions are done cursize holds the entire folder size with which you called the function

            If FolderPath = ss Then
                ' Only the call whose path equals the stored root returns the total, and it clears
                ' ss so the next call starts again from zero.
                ss = ""
                GetFolderSize = cursize

                Exit Function
            End If
        Catch ex As Exception
            ' Clears the root marker on failure as well; otherwise a later call would add onto a
            ' stale total.
            If FolderPath = ss Then ss = ""
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Runs a full or incremental backup into txtBackupLocation\strBackupFileName. The database,
    ''' index and documents are each backed up only if their folder exists. The config file is
    ''' written last, so it lists a sub-folder only after all three steps succeed. On failure it
    ''' removes what this run created and puts back the previous config.
    ''' </summary>
    Private Sub LocalBackup()
        Try
            strLabelMessage = "Backing up data. This may take longer time depending on the size of documents repository."
            Invoke(wl)

            ' A full backup gets a fresh "Full <date time>" sub-folder, with the time written as
            ' HH.mm because ':' is not allowed in folder names.
            If rbtnFullIncremental.SelectedIndex = IncrementalBackupType.FullBackup Then
                strPath(0) = ""
                strPath(1) = txtBackupLocation.Text & "\" & strBackupFileName
                IO.Directory.CreateDirectory(txtBackupLocation.Text & "\" & strBackupFileName)
                strBackupSubDirectory = txtBackupLocation.Text & "\" & strBackupFileName & "\" & ("Full " & Format(Now(), "dd-MMM-yyyy HH.mm")).Trim
            Else
                strPath(0) = ""
                strPath(1) = txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf.dvf"
                strBackupSubDirectory = ""
                ' Keeps a copy of the current config file. The catch block restores it if the
                ' incremental backup fails, and the Finally block deletes it.
                File.Copy(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf.dvf", txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf1.dvf")

                strBackupSubDirectory = txtBackupLocation.Text & "\" & strBackupFileName & "\" & ("Inc " & Format(Now(), "dd-MMM-yyyy HH.mm")).Trim
                Dim strLine As String
                Dim strTemp As String = ""
                Dim objReader As System.IO.StreamReader = File.OpenText(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf.dvf")
                ' Reads the config two lines at a time (an entry, then its size line), except that
                ' a three-character version line is read alone. When the file ends, strLine holds
                ' the last entry, which is the newest backup sub-folder name. An empty line also
                ' ends the loop, because VB compares Nothing as an empty string.
                Do

                    strLine = strTemp
                    strTemp = objReader.ReadLine()
                    If strTemp Is Nothing Then Exit Do
                    ' Version lines have no size line after them, so the next line is not skipped.
                    If strTemp.Length = 3 Then
                        blnVerConfig = True
                    Else
                        objReader.ReadLine()
                    End If

                Loop While strTemp <> Nothing
                objReader.Close()
                ' Keeps the part after the first space, dropping the "Full "/"Inc " prefix.
                ' Replacing '.' with ':' turns a time such as "14.30" back into "14:30", so the
                ' text can convert to dtLastBackupRun.
                strLine = strLine.Substring(strLine.IndexOf(" ") + 1)
                dtLastBackupRun = Replace(strLine, ".", ":")
            End If
            ' strPath is cleared before each stage so that a PathTooLongException message shows
            ' only the path from the stage that failed.
            strPath(0) = ""
            strPath(1) = ""
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab") Then
                BackUpDB()
            End If

            strPath(0) = ""
            strPath(1) = ""
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data") Then
                BackUpIndex()
            End If

            strPath(0) = ""
            strPath(1) = ""
            If IO.Directory.Exists(strDocsLocation) Then
                BackUpDocs(strDocsLocation)
            End If
            ' Runs only after every stage has succeeded, so a failed run never adds its sub-folder
            ' to the config.
            Writeconfig()
            strLabelMessage = "Backup completed successfully."
            Invoke(wl)
        Catch ex As System.Exception
            WriteLog(ex.ToString())
            ' strPath(1) still holds the path that was too long when the exception was raised.
            If TypeOf ex Is IO.PathTooLongException Then
                XtraMessageBox.Show(Message("A72") & " File Path is :" & strPath(1), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Invoke(wl)
            End If
            ' A thread abort, or a Firebird IscException with this exact message, is reported as a
            ' user abort; every other error is reported as a failure.
            If TypeOf ex Is Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                XtraMessageBox.Show(Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Backup aborted by user."
                Invoke(wl)
            Else
                strLabelMessage = "Backup failed due to errors."
                Invoke(wl)
            End If
            ' A failed full backup deletes the whole backup folder, including any older
            ' sub-folders already in it.
            If rbtnFullIncremental.SelectedIndex = IncrementalBackupType.FullBackup Then
                If IO.Directory.Exists(txtBackupLocation.Text & "\" & strBackupFileName) Then
                    DeleteFolder(txtBackupLocation.Text & "\" & strBackupFileName)
                End If
            Else
                ' A failed incremental backup deletes only its own sub-folder.
                If IO.Directory.Exists(strBackupSubDirectory) Then
                    DeleteFolder(strBackupSubDirectory)
                End If
                ' Puts back the config saved at the start of the run. Read-only attributes are
                ' cleared first because File.Delete fails on read-only files, and the restored
                ' file is made read-only again.
                If File.Exists(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf1.dvf") Then
                    If File.Exists(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf.dvf") Then
                        File.SetAttributes(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf.dvf", FileAttributes.Normal)
                    End If
                    File.SetAttributes(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf1.dvf", FileAttributes.Normal)
                    File.Delete(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf.dvf")
                    File.Move(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf1.dvf", txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf.dvf")
                    File.SetAttributes(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf.dvf", FileAttributes.ReadOnly)
                End If
            End If

            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs on success and on failure alike, after which the temporary config copy is
            ' removed.
            Invoke(hp)
            Invoke(cbc)
            If File.Exists(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf1.dvf") Then
                File.SetAttributes(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf1.dvf", FileAttributes.Normal)
                File.Delete(txtBackupLocation.Text & "\" & strBackupFileName & "\" & "DVbackconf1.dvf")
            End If
            strPath(0) = ""
            strPath(1) = ""
        End Try
    End Sub

    ''' <summary>
    ''' Records a finished backup in DVbackconf.dvf. The first local backup creates the file with
    ''' the name, date, database version, sub-folder name and size. Later backups append a
    ''' sub-folder name and size pair, which is the pairing the readers in this form expect.
    ''' Exceptions are logged and rethrown, so LocalBackup treats them as a failed backup.
    ''' </summary>
    Private Sub Writeconfig()
        Try
            Dim objWriter As IO.StreamWriter

            ' The config sits in the backup folder, which is the parent of strBackupSubDirectory.
            If Not IO.File.Exists(IO.Path.GetDirectoryName(strBackupSubDirectory) & "\" & "DVbackconf.dvf") Then
                If rbtnBackupType.SelectedIndex = Backup_Type.localbackup Then 'instant
                    objWriter = File.CreateText(IO.Path.GetDirectoryName(strBackupSubDirectory) & "\" & "DVbackconf.dvf")
                    objWriter.WriteLine(strBackupFileName)
                    ' The date is written as MM/dd/yyyy hh:mm tt; cmdRestorePath_Click relies on
                    ' these fixed positions when the text has no AM/PM marker.
                    objWriter.WriteLine(Format(dtBackupDate, "MM/dd/yyyy hh:mm tt"))
                    objWriter.WriteLine(MainModule.strDBVersion) 'Database version
                    objWriter.WriteLine(strBackupSubDirectory.Substring(strBackupSubDirectory.LastIndexOf("\") + 1))
                    objWriter.WriteLine(backupsize)
                    objWriter.Close()
                    File.SetAttributes(IO.Path.GetDirectoryName(strBackupSubDirectory) & "\" & "DVbackconf.dvf", FileAttributes.ReadOnly)
                Else 'scheduled
                    ' Drops as many trailing characters as splits has digits; for example, splits
                    ' = 12 removes the last two characters before the file is written.
                    If splits > 1 Then
                        strBackupSubDirectory = strBackupSubDirectory.Substring(0, strBackupSubDirectory.Length - splits.ToString.Length)
                    End If
                    ' Scheduled backups write the file inside strBackupSubDirectory itself, with a
                    ' different line order: name, splits, date, size, version.
                    objWriter = File.CreateText(strBackupSubDirectory & "\" & "DVbackconf.dvf")
                    objWriter.WriteLine(strBackupFileName)
                    objWriter.WriteLine(splits)
                    objWriter.WriteLine(Format(dtBackupDate, "MM/dd/yyyy hh:mm tt"))
                    objWriter.WriteLine(backupsize)
                    objWriter.WriteLine(MainModule.strDBVersion)
                    objWriter.Close()
                    File.SetAttributes(strBackupSubDirectory & "\" & "DVbackconf.dvf", FileAttributes.ReadOnly)
                End If
            Else
                ' The read-only flag is cleared only for the duration of the append.
                File.SetAttributes(IO.Path.GetDirectoryName(strBackupSubDirectory) & "\" & "DVbackconf.dvf", FileAttributes.Normal)
                objWriter = File.AppendText(IO.Path.GetDirectoryName(strBackupSubDirectory) & "\" & "DVbackconf.dvf")
                objWriter.WriteLine(strBackupSubDirectory.Substring(strBackupSubDirectory.LastIndexOf("\") + 1))
                objWriter.WriteLine(backupsize)
                objWriter.Close()
                File.SetAttributes(IO.Path.GetDirectoryName(strBackupSubDirectory) & "\" & "DVbackconf.dvf", FileAttributes.ReadOnly)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a DVbackconf.dvf file, rejects it if its first two characters (the drive,
    ''' such as "E:") match any rmDrives entry, and then loads the backup name, the date and one
    ''' list item per backup sub-folder.
    ''' </summary>
    Private Sub cmdRestorePath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRestorePath.Click
        Dim FBD As New FolderBrowserDialog
        Dim ofd As New OpenFileDialog
        Dim strVal As String
        Dim objReader As IO.StreamReader
        Dim strLine As String
        Try
            ofd.Filter = "DV backup config file  (*.dvf) |*.dvf"
            ofd.Title = "Select melranex backup configuration file"
            ofd.Multiselect = False
            ofd.CheckFileExists = True
            ofd.CheckPathExists = True
            ofd.ShowDialog(Me)
            ' A cancelled dialog leaves FileName empty, so nothing is loaded.
            If ofd.FileName.Length <> 0 Then
                For i As Int16 = 0 To rmDrives.Count - 1
                    If ofd.FileName.Substring(0, 2) = rmDrives.Item(i) Then
                        XtraMessageBox.Show(Me, Message("BR1") & vbCrLf & Message("BR9"), strDVTitle)
                        Exit Sub
                    End If
                Next
                txtRestorePath.Text = IO.Path.GetDirectoryName(ofd.FileName)
                cmbBackupIncrements.Properties.Items.Clear()
                objReader = File.OpenText(ofd.FileName)
                lblLocFileName.Text = "     File Name: " + objReader.ReadLine()
                strVal = objReader.ReadLine()
                ' The text comparison is case-insensitive, so any AM/PM marker contains "M".
                ' Without one, the date is rebuilt from the fixed positions of "MM/dd/yyyy hh:mm",
                ' with the strings converted implicitly to numbers.
                If InStr(strVal, "M", CompareMethod.Text) = 0 Then
                    Dim strBckUpDate As Date = New Date(strVal.Substring(6, 4), strVal.Substring(0, 2), strVal.Substring(3, 2), strVal.Substring(11, 2), strVal.Substring(14, 2), 0)
                    With strBckUpDate
                        strVal = .ToString
                        ' Removes the last three characters of the culture-formatted date before
                        ' showing it.
                        strVal = strVal.Substring(0, strVal.Length - 3)
                    End With
                End If
                lblLocDateTime.Text = " Backup Date: " + strVal
                ' The list keeps file order, so index 0 is the first sub-folder recorded (the one
                ' the file was created with), and later indexes are the increments appended after
                ' it.
                Do
                    strLine = objReader.ReadLine()
                    If strLine IsNot Nothing Then
                        ' Continue Do jumps to the loop test without discarding a line, because
                        ' the version line has no size line after it.
                        If strLine.Length = 3 Then ' Read version
                            blnVerConfig = True
                            strRestoreDBVer = strLine
                            Continue Do
                        Else

                            cmbBackupIncrements.Properties.Items.Add(strLine)
                        End If
                    End If
                    ' Discards the line after each entry, which Writeconfig fills with the backup
                    ' size.
                    objReader.ReadLine() 'Read Blank Line
                Loop While strLine IsNot Nothing
                objReader.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Restores documents from the chosen list entry and every entry before it, then the index and
    ''' database from the chosen entry only. On failure it rolls back to the safe point when one was
    ''' made. The Finally block always calls RestoreOptimization_StartService, which pairs with the
    ''' StopService call in RestoreDB's failure path.
    ''' </summary>
    Private Sub LocalRestore()
        Dim blnRestoreFailed As Boolean
        Try
            strLabelMessage = "Restoring data. This may take longer time depending on the size of documents repository."
            Invoke(wl)
            ' Must run before any extraction, because it moves the live folders that the
            ' extraction recreates.
            If blnCreateSafePoint Then
                CreateSafePoint()
            End If

            ' Walks from the chosen entry back to index 0. If nothing is selected (SelectedIndex =
            ' -1), this loop runs zero times and the Items(-1) lookup below throws, which ends as
            ' a failed restore.
            For i As Int16 = cmbBackupIncrements.SelectedIndex To 0 Step -1
                strRestoreSubDirectory = txtRestorePath.Text & "\" & cmbBackupIncrements.Properties.Items(i)
                RestoreDocs(strRestoreSubDirectory & "\" & "Docs")
            Next

            ' RestoreIndex and RestoreDB read from strRestoreSubDirectory, so it must point at the
            ' chosen entry again after the loop.
            strRestoreSubDirectory = txtRestorePath.Text & "\" & cmbBackupIncrements.Properties.Items(cmbBackupIncrements.SelectedIndex)
            RestoreIndex()

            RestoreDB()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If TypeOf ex Is Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                XtraMessageBox.Show(Message("BR15"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore aborted by user."
                Invoke(wl)
            ElseIf TypeOf ex Is System.IO.IOException Then
                XtraMessageBox.Show(Message("BR16"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore failed due to errors."
                Invoke(wl)
            Else
                strLabelMessage = "Restore failed due to errors."
                Invoke(wl)
            End If
            ' Rollback happens only if the live folders were moved aside earlier.
            If blnCreateSafePoint Then
                RestoreSafePoint()
            End If
            Invoke(hp)
            Invoke(cbc)
            ' Marks the failure so that the Finally block skips the success path; Exit Sub does
            ' not prevent Finally from running.
            blnRestoreFailed = True
            Exit Sub
        Finally
            If Not blnRestoreFailed Then
                If blnCreateSafePoint Then
                    DeleteSafePoint()
                End If
                strLabelMessage = "Restore completed successfully."
                Invoke(wl)
                Invoke(hp)
                Invoke(cbc)
            End If
            ' Runs after both success and failure.
            RestoreOptimization_StartService()
        End Try
    End Sub

    ''' <summary>
    ''' Moves the Docs, Idx Data and Tab folders beside strDocsLocation to names ending in "1". An
    ''' existing target folder makes the move throw, and the exception is rethrown, so LocalRestore
    ''' stops before anything is extracted.
    ''' </summary>
    Private Sub CreateSafePoint()
        Try
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs") Then
                Rename(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs", IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs1")
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data") Then
                Rename(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data", IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data1")
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab") Then
                IO.Directory.Move(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab", IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab1")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Recursively recreates the folder tree under dirName beside strDocsLocation and extracts
    ''' every file in it as a zip archive. The target path is found by stripping the
    ''' strRestoreSubDirectory prefix; for example, "&lt;sub&gt;\Docs\A" maps to
    ''' "&lt;parent&gt;\Docs\A". Each level of recursion logs and rethrows, so one error is logged
    ''' once per level.
    ''' </summary>
    Private Sub RestoreDocs(ByVal dirName As String)
        Try
            Dim folder As New System.IO.DirectoryInfo(dirName)
            ' strRestoreSubDirectory must already be set to the increment being read; otherwise
            ' the prefix removed here is wrong.
            System.IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strDocsLocation) & "\" & dirName.Remove(0, strRestoreSubDirectory.Length))
            Dim SubFolders() As System.IO.DirectoryInfo = folder.GetDirectories
            Dim Files() As System.IO.FileInfo = folder.GetFiles

            ' Every file is treated as an archive; a file that is not a zip makes the whole
            ' restore fail.
            For i As Int16 = 0 To Files.Length - 1
                Dim zip As e.ZipArchive = Nothing
                Try
                    zip = New e.ZipArchive(Files(i).FullName, FileMode.Open, FileAccess.Read)
                    zip.ExtractTo(IO.Path.GetDirectoryName(strDocsLocation) & "\" & dirName.Remove(0, strRestoreSubDirectory.Length))
                Catch ex As Exception
                    If TypeOf ex Is Threading.ThreadAbortException Then
                        Throw (ex)
                    End If
                    Throw
                Finally
                    ' Closes the archive whether or not extraction succeeded, before the exception
                    ' moves up.
                    If zip IsNot Nothing Then zip.Close()
                End Try
            Next
            'Now we need to see if there are sub folders in the folder      
            'if any folders are there then you need to see if there are files under that sub folder    
            For i As Int16 = 0 To SubFolders.Length - 1
                'so use recursion to call the function again      
                RestoreDocs(SubFolders(i).FullName)
            Next
        Catch ex As Exception
            ' Also catches a missing source folder, because GetDirectories throws once
            ' CreateDirectory has already run.
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Extracts every archive directly inside the chosen increment's Idx Data folder into the live
    ''' Idx Data folder; subfolders are not read.
    ''' </summary>
    Private Sub RestoreIndex()
        Try
            Dim folder As New System.IO.DirectoryInfo(strRestoreSubDirectory & "\" & "Idx Data")
            System.IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data")
            Dim Files() As System.IO.FileInfo = folder.GetFiles

            ' The same rethrow pattern as RestoreDocs: any failure ends the restore.
            For i As Int16 = 0 To Files.Length - 1
                Try
                    Dim zip As New e.ZipArchive(Files(i).FullName, FileMode.Open, FileAccess.Read)
                    zip.ExtractTo(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data")
                    zip.Close()
                Catch ex As Exception
                    If TypeOf ex Is Threading.ThreadAbortException Then
                        Throw (ex)
                    End If
                    Throw
                End Try
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Restores DVPro.gbk from the chosen increment into the Firebird database named by
    ''' connectionString, creating or replacing it with 8192-byte pages. A backup that is on a UNC
    ''' path, on a network drive, or on a drive whose type cannot be read is first copied to the
    ''' temp folder.
    ''' </summary>
    Private Sub RestoreDB()
        ' Declared without a type, so the WMI object's members are late-bound.
        Dim objHdd
        Try
            System.IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab")
            Dim restoreInstance As New FirebirdSql.Data.Services.FbRestore()
            ' The flags are distinct bits, so adding them is the same as combining them with Or.
            restoreInstance.Options = FbRestoreFlags.Create + FbRestoreFlags.Replace
            restoreInstance.PageSize = 8192

            ' A UNC path has no drive letter, so the WMI lookup is skipped and the path counts as
            ' network.
            If Not strRestoreSubDirectory.StartsWith("\\") Then
                Dim drv As String = strRestoreSubDirectory.Substring(0, 2)
                Try
                    objHdd = New System.Management.ManagementObject(("win32_logicaldisk.deviceid='" & drv & "'"))
                    objHdd.Get()
                Catch ex As Exception
                    ' Without WMI (not to be had under Mono) the drive type is unknown: the backup
                    ' is restored from a copy in the temp folder, as for a network drive.
                    WriteLog(ex.ToString)
                    objHdd = Nothing
                End Try
            End If

            ' In WMI, DriveType 4 is a network drive. The late-bound comparison converts the
            ' string to a number.
            If strRestoreSubDirectory.StartsWith("\\") OrElse objHdd Is Nothing OrElse objHdd("DriveType").ToString = 4 Then 'Network path or mapped drive
                ' The copy overwrites any earlier temp file. Backslashes are swapped for the
                ' platform separator before the path is given to Firebird.
                IO.File.Copy(strRestoreSubDirectory & "\" & "DVPro.gbk", IO.Path.GetTempPath() & "\" & "DVPro.gbk", True)
                restoreInstance.BackupFiles.Add(New FbBackupFile((System.IO.Path.GetTempPath() & "\" & "DVPro.gbk").Replace("\", IO.Path.DirectorySeparatorChar), FileLen(IO.Path.GetTempPath() & "\" & "DVPro.gbk")))
            Else
                restoreInstance.BackupFiles.Add(New FbBackupFile(strRestoreSubDirectory & "\" & "DVPro.gbk", FileLen(strRestoreSubDirectory & "\" & "DVPro.gbk")))
            End If

            restoreInstance.Verbose = True
            restoreInstance.ConnectionString = connectionString
            ' Restores synchronously; an error here goes to the outer catch and ends the restore
            ' as a failure.
            restoreInstance.Execute()
            'copy of DVPro file to temp folder deleted after restore
            Try
                ' Failure to delete the temp copy is ignored. This delete also runs when the
                ' backup was read in place.
                Application.DoEvents()
                IO.File.Delete(IO.Path.GetTempPath() & "\" & "DVPro.gbk")
            Catch ex As Exception

            End Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Called only on failure, before the exception is passed on to LocalRestore.
            RestoreOptimization_StopService()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Undoes CreateSafePoint. A live folder is deleted only when its "1" copy exists, so nothing
    ''' is removed without a copy to put back. Errors are reported on the form but not rethrown.
    ''' </summary>
    Public Sub RestoreSafePoint()
        Try
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs") And IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs1") Then
                DeleteFolder(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs")
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data") And IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data1") Then
                DeleteFolder(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data")
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab") And IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab1") Then
                DeleteFolder(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab")
            End If
            ' Moves each "1" copy back to its live name, including copies whose live folder was
            ' never recreated.
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs1") Then
                Rename(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs1", IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs")
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data1") Then
                Rename(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data1", IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data")
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab1") Then
                IO.Directory.Move(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab1", IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If TypeOf ex Is Threading.ThreadAbortException Then
                XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore aborted by user."
                Invoke(wl)
            Else
                strLabelMessage = "Restore failed due to errors."
                Invoke(wl)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the "1" copies after a successful restore. If any of Docs, Idx Data or Tab is
    ''' missing, it returns early and keeps all three copies.
    ''' </summary>
    Public Sub DeleteSafePoint()
        Try
            ' And evaluates all three checks; if any live folder is missing, the copies are left
            ' in place.
            If Not (IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs") And IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data") And IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab")) Then
                Exit Sub
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs1") Then
                DeleteFolder(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Docs1")
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data1") Then
                DeleteFolder(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Idx Data1")
            End If
            If IO.Directory.Exists(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab1") Then
                DeleteFolder(IO.Path.GetDirectoryName(strDocsLocation) & "\" & "Tab1")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If TypeOf ex Is Threading.ThreadAbortException Then
                XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore aborted by user."
                Invoke(wl)
            Else
                strLabelMessage = "Restore failed due to errors."
                Invoke(wl)
            End If
        End Try
    End Sub

End Class
End Namespace
