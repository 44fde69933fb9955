' Runs a backup and restore form. It checks whether a chosen backup fits on the documents drive
' before a restore, and it keeps backup and schedule locations in the current user's registry. It
' also registers full and incremental backup runs with the Windows Task Scheduler and writes
' backups to optical media. A media backup starts in MediaBackup and goes into BurnMedia, which
' prepares the data once through PrepareBackUp, imports earlier sessions, checks the free space
' and burns. When the data does not fit, BurnMedia asks for a new disc and calls itself again, or
' calls EraseMedia when a used disc must first be erased. The disc counter SplitsBurnOnDisk, the
' prepared-data flag and the progress timer carry state between these repeated calls, and burn
' errors are logged and rethrown up to MediaBackup, which reports them and removes the temp
' folder.
Imports System.IO
Imports System.Runtime.InteropServices
Imports FirebirdSql.Data.FirebirdClient
Imports TaskScheduler

Namespace DranoLia
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Enums "

    ''' <summary>
    ''' Chooses in SaveBackupSetting whether the backup folder and file name are saved, or only the
    ''' restore path.
    ''' </summary>
    Private blnBackup As Boolean
    ''' <summary>
    ''' This field and the next three are filled from the registry by GetBackupSettings.
    ''' </summary>
    Private BackupLocation As String
    Private RestoreLocation As String
    Private schBackupFileName As String
    Private schBackupLocation As String
    ''' <summary>
    ''' Started by PrepareBackUp to call tmrProgress_Tick every 500 ms; BurnMedia stops it when
    ''' burning fails.
    ''' </summary>
    Private tmrProgress As System.Threading.Timer
    ''' <summary>
    ''' Invoked on the UI thread by BurnMedia after the compilation is prepared and before Burn is
    ''' called.
    ''' </summary>
    Private ip As dlg


#End Region

    Friend WithEvents cbxFinalizeDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbBackupFolder As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbRestoreDevice As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents picProcessImage As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbIncrementalBackupSchedule As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbFullBackupSchedule As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmdScheduleFullBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdScheduleIncrementalBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtSchBackupFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSchBackupLocation As DevExpress.XtraEditors.TextEdit

#Region "Partial code"


#Region "Properties"


    ''' <summary>
    ''' Counts the discs written in one media backup; BurnMedia uses it to number the folder name on
    ''' every disc after the first.
    ''' </summary>
    Private SplitsBurnOnDisk As String

#End Region


#End Region


#Region "Methods"

#Region "Public"
    ''' <summary>
    ''' Returns 0 when the drive of the documents location has more free space than the backup size
    ''' read from the config file. It returns 1 when the space is enough only after adding the size
    ''' of the documents folder, and 2 when even that is too small or a later step fails.
    ''' blnCreateSafePoint is set True for 0 and False for 1. Example: 3 GB free, a 2 GB documents
    ''' folder and a 4 GB backup give 1.
    ''' </summary>
    Public Function restoreCheck(ByVal LocalRestore As Boolean) As Short
        Try

            ' First two characters of the documents location, for example "C:", used as the WMI
            ' device id queried below.
            Dim strDBLocation As String = MainModule.strDocsLocation.Substring(0, 2)
            Dim sr As StreamReader
            Dim lngMelranexSize As Long
            Dim objStorage As Object
            Dim lineIndex As Short


            If LocalRestore Then
                sr = File.OpenText(txtRestorePath.Text & "\DVbackconf.dvf")
                ' When blnVerConfig is set, the config holds one extra leading line that is
                ' skipped first.
                If blnVerConfig Then
                    sr.ReadLine()
                End If
                ' Each increment takes four lines with its size last, so the loop skips (index +
                ' 1) * 4 - 1 lines. For index 0 it skips 3 and reads the fourth line; for index 1
                ' it skips 7 and reads the eighth.
                For lineIndex = 1 To ((cmbBackupIncrements.SelectedIndex + 1) * 4) - 1
                    sr.ReadLine()
                Next
                lngMelranexSize = sr.ReadLine()
                sr.Close()
            Else
                ' The first three characters of the device entry, for example "E:\", are joined to
                ' the chosen backup folder.
                Dim strTempString As String = cmbRestoreDevice.Text.Substring(0, 3).Trim & cmbBackupFolder.Text & _
                 "\"
                sr = File.OpenText(strTempString & "\DVbackconf.dvf")
                ' In the media config the size is on the fourth line and the database version,
                ' kept in strRestoreDBVer, is on the fifth.
                sr.ReadLine()
                sr.ReadLine()
                sr.ReadLine()
                lngMelranexSize = sr.ReadLine
                strRestoreDBVer = sr.ReadLine
                sr.Close()
            End If
            Try
                objStorage = New System.Management.ManagementObject("win32_logicaldisk.deviceid='" & strDBLocation & "'")
                objStorage.Get()
            Catch ex As Exception
                ' Without WMI (not to be had under Mono) the free space is unknown: the check is
                ' skipped and a safe point is made.
                WriteLog(ex.ToString)
                blnCreateSafePoint = True
                Return 0
            End Try

            ' FreeSpace comes from WMI as an unsigned value and is turned into a Long through its
            ' text before the comparison.
            If CLng(CType(objStorage("FreeSpace"), ULong).ToString) > lngMelranexSize Then
                blnCreateSafePoint = True
                Return 0
            Else
                ' Adds the size of the folder holding the documents location to the free space;
                ' only this case clears blnCreateSafePoint.
                If CLng(CType(objStorage("FreeSpace"), ULong).ToString) + GetFolderSize(IO.Path.GetDirectoryName(MainModule.strDocsLocation)) > lngMelranexSize Then
                    blnCreateSafePoint = False
                    Return 1
                Else
                    Return 2
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
            ' A config that cannot be read, or a size line that is not a number, gives no size to
            ' check, so the restore is stopped as for a backup that does not fit.
            Return 2
        End Try
    End Function

#End Region

#Region "Private"
    ''' <summary>
    ''' Lets the user pick the scheduled backup folder; a cancelled dialog leaves an empty path and
    ''' changes nothing.
    ''' </summary>
    Private Sub cmdBackupLocationSchFull_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBackupLocationSchFull.Click
        Try
            Dim objFolderBrowser As New FolderBrowserDialog
            objFolderBrowser.ShowNewFolderButton = True
            objFolderBrowser.Description = "Select a location:"
            objFolderBrowser.ShowDialog()
            Dim noOfRemovableDrives As Short
            If objFolderBrowser.SelectedPath.Length = 0 Then
                Exit Sub
            End If
            ' rmDrives entries are compared with the first two characters of the path, for example
            ' "E:". A folder on any listed drive is refused with a message, and the text box keeps
            ' its old value.
            For noOfRemovableDrives = 0 To rmDrives.Count - 1
                If objFolderBrowser.SelectedPath.Substring(0, 2) = rmDrives.Item(noOfRemovableDrives) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("BR1") & ControlChars.NewLine & _
                    MainModule.Message("BR2"), _
                     MainModule.strDVTitle)
                    Exit Sub
                End If
            Next
            txtSchBackupLocation.Text = objFolderBrowser.SelectedPath
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


    Private Sub cmdBackupLocationSchIncremental_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Creates or edits the scheduled task for full backups, which runs dvpScheduleBackup.exe from
    ''' the startup folder with the parameter "\F".
    ''' </summary>
    Private Sub cmdScheduleFullBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdScheduleFullBackup.Click
        Dim mySched As TaskScheduler.ScheduledTasks = New TaskScheduler.ScheduledTasks
        Dim myTask As TaskScheduler.Task
        Dim taskI As Short
        Try
            ' The scheduled file name and location must both pass checkScheduleData before any
            ' task is opened or created.
            If checkScheduleData() = False Then
                Exit Sub
            End If

            ' Open Task Scheduler  
            mySched = New TaskScheduler.ScheduledTasks
            ' OpenTask returns Nothing when no task of that name exists, which selects the create
            ' path below.
            myTask = mySched.OpenTask("ZenvaVan Full Backup")
            'If no task is present
            If myTask Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("BR17"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The account entered in this dialog is stored with the task; cancelling the
                ' dialog creates nothing.
                Dim frmUnXml As New frmUserInformation
                If frmUnXml.ShowDialog = Windows.Forms.DialogResult.OK Then
                    myTask = mySched.CreateTask("ZenvaVan Full Backup")
                    myTask.ApplicationName = Application.StartupPath + "\dvpScheduleBackup.exe"
                    myTask.WorkingDirectory = Application.StartupPath
                    myTask.Parameters = "\F"
                    myTask.SetAccountInformation(frmUnXml.txtUserName.Text, frmUnXml.txtPassword.Text)
                    ' The new task is saved only when the user confirms the schedule page;
                    ' otherwise nothing is saved and the combo keeps its text.
                    If myTask.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                        myTask.Save()
                        cmbFullBackupSchedule.Properties.Items.Clear()
                        ' Only the first trigger of a newly created task is listed.
                        cmbFullBackupSchedule.Properties.Items.Add(myTask.Triggers.Item(0).ToString)
                        cmbFullBackupSchedule.SelectedIndex = 0
                        cmdScheduleFullBackup.Text = "Edit"
                    End If
                Else
                    Exit Sub
                End If
                'if task present
            Else
                'Show Property Sheet 
                If myTask.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                    myTask.Save()
                    cmbFullBackupSchedule.Properties.Items.Clear()
                    ' After an edit every trigger is listed. If all triggers were removed, the
                    ' combo shows "<Not Scheduled>" and the button returns to "Schedule", which is
                    ' the text SaveBackupSetting tests for.
                    For taskI = 0 To myTask.Triggers.Count - 1
                        cmbFullBackupSchedule.Properties.Items.Add(myTask.Triggers.Item(taskI).ToString)
                    Next
                    If cmbFullBackupSchedule.Properties.Items.Count = 0 Then
                        cmbFullBackupSchedule.Properties.Items.Add("<Not Scheduled>")
                        cmbFullBackupSchedule.SelectedIndex = 0
                        cmdScheduleFullBackup.Text = "Schedule"
                    Else
                        cmbFullBackupSchedule.SelectedIndex = 0
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the full backup handler, using the incremental task name, the
    ''' parameter "\I" and the incremental combo and button.
    ''' </summary>
    Private Sub cmdScheduleIncrementalBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdScheduleIncrementalBackup.Click
        Dim mySched As TaskScheduler.ScheduledTasks = New TaskScheduler.ScheduledTasks
        Dim myTask As TaskScheduler.Task
        Dim taskI As Short
        Try
            If checkScheduleData() = False Then
                Exit Sub
            End If

            ' Open Task Scheduler  
            mySched = New TaskScheduler.ScheduledTasks
            myTask = mySched.OpenTask("ZenvaVan Incremental Backup")
            'If no task is present
            If myTask Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("BR17"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Dim frmUnXml As New frmUserInformation
                If frmUnXml.ShowDialog = Windows.Forms.DialogResult.OK Then
                    myTask = mySched.CreateTask("ZenvaVan Incremental Backup")
                    myTask.ApplicationName = Application.StartupPath + "\dvpScheduleBackup.exe"
                    myTask.WorkingDirectory = Application.StartupPath
                    myTask.Parameters = "\I"
                    myTask.SetAccountInformation(frmUnXml.txtUserName.Text, frmUnXml.txtPassword.Text)
                    If myTask.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                        myTask.Save()
                        cmbIncrementalBackupSchedule.Properties.Items.Clear()
                        cmbIncrementalBackupSchedule.Properties.Items.Add(myTask.Triggers.Item(0).ToString)
                        cmbIncrementalBackupSchedule.SelectedIndex = 0
                        cmdScheduleIncrementalBackup.Text = "Edit"
                    End If
                Else
                    Exit Sub
                End If
                'if task present
            Else
                'Show Property Sheet 
                If myTask.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                    myTask.Save()
                    cmbIncrementalBackupSchedule.Properties.Items.Clear()
                    For taskI = 0 To myTask.Triggers.Count - 1
                        cmbIncrementalBackupSchedule.Properties.Items.Add(myTask.Triggers.Item(taskI).ToString)
                    Next
                    If cmbIncrementalBackupSchedule.Properties.Items.Count = 0 Then
                        cmbIncrementalBackupSchedule.Properties.Items.Add("<Not Scheduled>")
                        cmbIncrementalBackupSchedule.SelectedIndex = 0
                        cmdScheduleIncrementalBackup.Text = "Schedule"
                    Else
                        cmbIncrementalBackupSchedule.SelectedIndex = 0
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the four locations from the current user's registry key. If the key cannot be opened,
    ''' or BackupLocation, schBackupFileName or schBackupLocation is missing, the backup defaults
    ''' are applied and the read is repeated. The loop therefore ends only once those three values
    ''' are present, while RestoreLocation may stay empty.
    ''' </summary>
    Public Sub GetBackupSettings()
        Do
            Try
                BackupLocation = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("BackupLocation")
                RestoreLocation = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("RestoreLocation")
                schBackupFileName = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupFileName")
                schBackupLocation = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("schBackupLocation")
                If BackupLocation = Nothing Or _
                schBackupFileName = Nothing Or schBackupLocation = Nothing Then
                    Throw New Exception
                End If
            Catch ex As Exception
                ApplicationDefaultSettings(MainModule.Modules.backup)
                Continue Do
            End Try
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Returns True only when the scheduled file name is not blank, contains none of
    ''' restrictedChars and the location is not blank. Each failed check shows its own message and
    ''' leaves the result False, as does any exception.
    ''' </summary>
    Public Function checkScheduleData() As Boolean
        Dim strInvalidcharacter As String
        Try
            If txtSchBackupFileName.Text.Trim = "" Then

                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("BR3"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            If txtSchBackupFileName.Text.IndexOfAny(restrictedChars) >= 0 Then
                ' The forbidden characters are shown in front of the message text.
                strInvalidcharacter = "\/:*?<>|"" " + MainModule.Message("BR11")
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, strInvalidcharacter, MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            If txtSchBackupLocation.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("BR4"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            Return True 'Success
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                System.Windows.Forms.MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function

    ''' <summary>
    ''' Saves the settings of the current tab only. Tab 2 writes the scheduled name and location,
    ''' and tab 4 writes backup or restore locations for any backup type other than media. Other
    ''' tabs write nothing and return True. On an exception the defaults are written and the same
    ''' tab is saved again.
    ''' </summary>
    Public Function SaveBackupSetting() As Boolean

        Do
            Try
                Select Case tcBackupRestore.SelectedTabPageIndex
                    Case 2
                        ' Characters 1 to 3 of "<Not Scheduled>" are "Not", so the schedule fields
                        ' are checked and saved when at least one of the two backups has a
                        ' schedule. A failed check returns False without writing.
                        If cmbFullBackupSchedule.Text.Substring(1, 3) <> "Not" Or cmbIncrementalBackupSchedule.Text.Substring(1, 3) <> "Not" Then
                            If checkScheduleData() Then
                                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("schBackupFileName", txtSchBackupFileName.Text)
                                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("schBackupLocation", txtSchBackupLocation.Text)
                            Else
                                Return False
                            End If
                        End If
                    Case 4
                        If rbtnBackupType.SelectedIndex <> Backup_Type.mediabackup Then
                            ' After a backup, the restore location is the backup folder joined
                            ' with the file name, so "D:\Backups" and "Week1" give
                            ' "D:\Backups\Week1".
                            If blnBackup Then
                                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("BackupLocation", txtBackupLocation.Text)
                                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("RestoreLocation", txtBackupLocation.Text & "\" & txtLocalBackupFileName.Text)
                            Else
                                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("RestoreLocation", txtRestorePath.Text)
                            End If
                        End If
                End Select
                Return True

            Catch ex As Exception
                ApplicationDefaultSettings(MainModule.Modules.backup)
            End Try
        Loop
    End Function

#Region "Media"

    ''' <summary>
    ''' Stages the data under TmpDir in a subfolder named after the backup, then burns it. Any
    ''' failure is logged and reported by its type, the whole TmpDir is deleted and cbc is invoked.
    ''' </summary>
    Private Sub MediaBackup()
        Try
            strBackupSubDirectory = TmpDir & "\Melranex Temp Folder\" & strBackupFileName
            BurnMedia()
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' A thread abort, or a Firebird error matched by its message text, is reported to the
            ' user as an aborted backup.
            If TypeOf ex Is System.Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("BR12"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Backup aborted by user."
                Me.Invoke(wl)
                Me.Invoke(hp)
            ElseIf ex.Message = "File Size Exception" Then
                Me.Invoke(hp)
                strLabelMessage = "Backup failed due to file size greater than the total storage capacity of the media."
                Me.Invoke(wl)

            Else
                Me.Invoke(hp)
            End If
            ' Runs for every failure, so staged data is removed whichever message was shown.
            If Directory.Exists(TmpDir) Then
                DeleteFolder(TmpDir)
            End If
            Me.Invoke(cbc)
        End Try
    End Sub

    Private Sub BurnMedia()
        Dim lngDirSize As Long
        Dim lngFreeBlocks As Long
        Try
            Me.Invoke(New dlg(Sub() cmdCancel.Text = "&Cancel"))
            If cbxEraseDisk.Checked = True Then
                ' A used disc with sessions is erased first; this call returns after starting the
                ' erase and does not burn.
                If Not MCDBurner.TotalBlocksOnDisc = MCDBurner.FreeBlocksOnDisc And Not MCDBurner.SessionsOnDisc = 0 Then
                    EraseMedia()
                    Exit Sub
                End If
                ' The split size is the free space in bytes less 5 MB. For example, 100,000 free
                ' blocks give 204,800,000 - 5,242,880 = 199,557,120 bytes.
                splitSize = (MCDBurner.FreeBlocksOnDisc * 2048) - (5 * 1024 * 1024)
            End If
            ' PrepareBackUp stages the data only on its first call, so repeat calls for later
            ' discs reuse what is already staged.
            Call PrepareBackUp()
            Application.DoEvents()
            ' Each pass clears the compilation, and with sessions on a writable disc it imports
            ' session 0 at the root. A nonzero result ends the loop, while a zero result shows
            ' message BR10 and tries again. A disc without sessions, or one that is not writable,
            ' ends the loop at once.
            While True 'Import any previous sessions from other DISCs
                MCDBurner.ClearAll()
                If MCDBurner.SessionsOnDisc > 0 And MCDBurner.Writable Then
                    Dim intImportResult As Integer = CInt(MCDBurner.ImportSession(0, "\"))
                    strLabelMessage = "Importing previous sessions..."
                    Me.Invoke(wl)
                    If intImportResult <> 0 Then
                        Exit While
                    End If
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("BR10"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Exit While
                End If
            End While
            Me.Invoke(New dlg(Sub() picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "MediaBackup.gif"))))
            Dim strBackUpFolderWithOutBackUpSlash As String = IIf(txtMediaBackupFileName.Text.EndsWith("\"), txtMediaBackupFileName.Text.Substring(0, txtMediaBackupFileName.Text.Length - 1), txtMediaBackupFileName.Text)
            MCDBurner.JolietFS = True
            MCDBurner.BurnProof = True
            MCDBurner.FinalizeDisc = cbxFinalizeDisk.Checked
            ' Free space in bytes, at 2048 bytes per block, compared below with the size of the
            ' staged folder.
            lngFreeBlocks = MCDBurner.FreeBlocksOnDisc * 2048
            strLabelMessage = "Adding files to compilation..."
            Me.Invoke(wl)
            ' Val reads the leading number of the label, for example 16 from "16x (2400 KB/s)".
            ' The drive takes KB/s in the steps of 176.46 that the speed list probed, eight steps to
            ' each x of a DVD (DiscIs above 4), so 16x on a CD asks for 2823.
            Dim intWriteSpeed As Integer = Math.Round(Val(cmbSpeed.Text) * IIf(MCDBurner.DiscIs > 4, 8, 1) * 176.46)
            MCDBurner.SetDeviceSpeed(intWriteSpeed, intWriteSpeed)
            ' The first disc uses the plain name. The second appends "1" to the name typed in the
            ' wizard, so a retry on another disc does not append it twice, and later discs replace
            ' the previous number, so "Backup1" becomes "Backup2".
            If SplitsBurnOnDisk > 0 Then
                If SplitsBurnOnDisk > 1 Then
                    strBackupFileName = strBackupFileName.Substring(0, strBackupFileName.Length - SplitsBurnOnDisk.ToString.Length) & SplitsBurnOnDisk
                    strBackupSubDirectory = strBackupSubDirectory.Substring(0, strBackupSubDirectory.Length - SplitsBurnOnDisk.ToString.Length) & SplitsBurnOnDisk
                Else
                    strBackupFileName = txtMediaBackupFileName.Text & SplitsBurnOnDisk
                    strBackupSubDirectory = TmpDir & "\Melranex Temp Folder\" & strBackupFileName
                End If
            End If
            lngDirSize = GetFolderSize(strBackupSubDirectory)
            ' When the staged folder fits, it is added with its subfolders as a folder of the same
            ' name at the disc root. The counter advances before the burn, so the next disc gets
            ' the next number.
            If lngFreeBlocks >= lngDirSize Then  'check for the media size
                MCDBurner.CreateDir("\", strBackupFileName)
                MCDBurner.InsertDir("\" & strBackupFileName, strBackupSubDirectory, "*.*", True, False)
                SplitsBurnOnDisk = SplitsBurnOnDisk + 1 ' This variable is for maintaing counter for number of split files backedup in different disks of cd/dvd
                MCDBurner.Prepare()
                Me.Invoke(ip)

                Dim blnResult As Boolean = MCDBurner.Burn
                strLabelMessage = "Burning backup to media at " & cmbSpeed.Text & "..."
                Me.Invoke(wl)
            Else
                ' When the folder does not fit, the disc is ejected and the user is asked for
                ' another. OK loads it, waits until the unit is ready and starts over through
                ' BurnMedia, or through EraseMedia when erasing is on and the disc is used. Cancel
                ' asks whether to abort: any answer but Yes asks for a disc again, and Yes closes
                ' the form.
                Do
                    strLabelMessage = ""
                    Me.Invoke(wl)
                    MCDBurner.EjectMedium()
                    If DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("BR23"), MainModule.strDVTitle, _
                     MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                        MCDBurner.LoadMedium()
                        Application.DoEvents()
                        ' Busy wait, with no timeout, until the drive reports ready.
                        Do
                        Loop Until MCDBurner.TestUnitReady()
                        If cbxEraseDisk.Checked = True Then
                            If (MCDBurner.TotalBlocksOnDisc = MCDBurner.FreeBlocksOnDisc) Or _
                            MCDBurner.SessionsOnDisc = 0 Then
                                BurnMedia()
                                Exit Sub
                            Else
                                EraseMedia()
                                Exit Sub
                            End If
                        Else
                            BurnMedia()
                            Exit Sub
                        End If
                    End If
                Loop While DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("BR27"), MainModule.strDVTitle, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes
                strLabelMessage = "Backup aborted by user."
                Me.Invoke(wl)
                Me.Invoke(New dlg(AddressOf Close))
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Not tmrProgress Is Nothing Then
                ' A due time of Infinite stops further ticks before the error is rethrown to
                ' MediaBackup.
                tmrProgress.Change(System.Threading.Timeout.Infinite, 500)
            End If
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' With an erasable disc, the cancel button is disabled. A blank disc ends the method without
    ''' erasing; otherwise the erase type index 0 or 1 picks the EraseDisc argument, the label is
    ''' set and the method returns, and any other index erases nothing. A disc that is not erasable
    ''' but has free blocks is ejected with message BR12 and checked again, while one with no free
    ''' blocks ends the loop.
    ''' </summary>
    Private Sub EraseMedia()
        Dim blnProcessPending As Boolean
        Try
            Do
                If MCDBurner.Erasable() Then
                    Me.Invoke(New dlg(Sub() cmdCancel.Enabled = False))
                    If MCDBurner.FreeBlocksOnDisc = MCDBurner.TotalBlocksOnDisc Then
                        Exit Do
                    Else
                        If cmbEraseType.SelectedIndex = 0 Then
                            MCDBurner.EraseDisc(True)
                        End If
                        If cmbEraseType.SelectedIndex = 1 Then
                            MCDBurner.EraseDisc(False)
                        End If
                        strLabelMessage = "Erasing medium..."
                        Me.Invoke(wl)
                        Exit Sub
                    End If
                Else
                    If MCDBurner.FreeBlocksOnDisc = 0 Then
                        blnProcessPending = True
                    Else
                        MCDBurner.EjectMedium()
                        DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("BR12"), MainModule.strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Loop Until blnProcessPending = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Stages the database, the index and the documents, then writes the config, and then starts
    ''' the progress timer at once and every 500 ms after. The Static flag makes later calls return
    ''' True at once, but it is set only after every step succeeds, so after a failure the next call
    ''' stages everything again.
    ''' </summary>
    Private Function PrepareBackUp() As Boolean
        Static blnPrepareDone As Boolean
        Try
            If blnPrepareDone Then
                Return True
            End If
            strLabelMessage = "Preparing data for backup..."
            Me.Invoke(wl)
            BackUpDB()
            BackUpIndex()
            BackUpDocs(strDocsLocation)
            Writeconfig()
            blnPrepareDone = True
            tmrProgress = New System.Threading.Timer(AddressOf Me.tmrProgress_Tick, Nothing, 0, 500)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            Throw ex
        End Try
    End Function

#End Region

#End Region

#End Region

End Class

End Namespace
