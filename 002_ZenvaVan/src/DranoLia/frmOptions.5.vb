' Handlers and helpers for an options dialog. Settings are saved through editXml or to the current
' user's registry, and a few of them switch timers on the main form. Buttons open modal
' sub-dialogs that are disposed once they close. The longest path moves the document repository:
' copyDirectoryRepo copies it, the shared blnCopyRepException flag reports failure,
' DeleteFolderRep removes the old tree, and then globals, registry, indexing, service and database
' connection are pointed at the new place. Most handlers catch exceptions, pass them to WriteLog,
' and show them only when Show_Error is set.
Option Strict Off

Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic


Imports Microsoft.Win32
Imports DevExpress.Utils

Imports System.Management
Imports System.Data.SqlClient
Imports System.Data.OleDb

Imports TaskScheduler

Namespace DranoLia
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Switches between two saved copies of the user's Normal.dot Word template, chosen by the
    ''' Boolean's "True" or "False" text. The current Normal.dot is always copied out before the
    ''' other copy replaces it, so nothing is lost. False saves the current file as
    ''' Normal_DVProfPost and restores Normal_DVProfPre. True does the reverse. If a copy is
    ''' missing, that step is skipped.
    ''' </summary>
    Private Sub NormalDotSetting(ByVal boolEnable As Boolean)
        Try
            Select Case boolEnable.ToString
                Case "False"
                    If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot") Then
                        File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProfPost", True)
                    End If

                    If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProfPre") Then
                        File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProfPre", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot", True)
                    End If
                Case "True"
                    If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot") Then
                        File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProfPre", True)
                    End If

                    If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProfPost") Then
                        File.Copy(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal_DVProfPost", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Normal.dot", True)
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAddTaskMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The member dialog is modal, so Dispose runs only after the user closes it.
            Dim objFrmTaskMember As New frmTaskMember
            objFrmTaskMember.ShowDialog()
            objFrmTaskMember.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdServerSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Both arguments are passed as True. What connectionLost does with them is decided by
            ' that method.
            connectionLost(True, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkOpenFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOpenFile.CheckedChanged
        Try
            ' Turning the option off also unchecks chkpdfeditor, so a hidden PDF-editor choice is
            ' never saved while it is disabled.
            If chkOpenFile.Checked = True Then
                rbtnOpen.Enabled = True
                chkpdfeditor.Enabled = True
            Else
                rbtnOpen.Enabled = False
                chkpdfeditor.Enabled = False
                chkpdfeditor.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim result As DialogResult
        Dim objFolderBrowse As New FolderBrowserDialog
        Try
            result = objFolderBrowse.ShowDialog()
            If result = System.Windows.Forms.DialogResult.OK Then
                If objFolderBrowse.SelectedPath Is Nothing Then
                    Return
                End If
                ' The path is stored with a trailing backslash so later code can append file names
                ' directly. For example, "D:\Scan" becomes "D:\Scan\", while a root such as "C:\"
                ' is kept as it is.
                If objFolderBrowse.SelectedPath.EndsWith("\") Then
                    txtChkFld.Text = objFolderBrowse.SelectedPath
                Else
                    txtChkFld.Text = objFolderBrowse.SelectedPath & "\"
                End If
                ' Listing the folder throws if it cannot be read, and the outer catch then logs
                ' the error. The text box already holds the path by then.
                Dim files() As String = Directory.GetFiles(txtChkFld.Text)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            objFolderBrowse.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The checkboxes mean "do not" options, so checking one stops the matching timer on the main
    ''' form. For example, checking cbxPopUpReminders disables tmrReminder.
    ''' </summary>
    Private Sub SaveTaskOptions()
        Try
            editXml("Donotpopupreminder", cbxPopUpReminders.Checked.ToString, False)
            editXml("donotnotifytask", cbxSysTrayNotification.Checked.ToString, False)
            ' Convert.ToInt32 rounds a fractional spin value to the nearest even integer, so 2.5
            ' is stored as 2.
            editXml("FileTaskDuration", Convert.ToInt32(spinMarkDone.Value), False)
            If cbxPopUpReminders.Checked = True Then
                objMain.tmrReminder.Enabled = False
            Else
                objMain.tmrReminder.Enabled = True
            End If
            If cbxSysTrayNotification.Checked = True Then
                objMain.tmrCheckForNewTasks.Enabled = False
            Else
                objMain.tmrCheckForNewTasks.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SaveOthersOptions()
        Try
            ' The burner is saved by list position, not by name, so the device list must load in
            ' the same order when it is read back. No selection saves -1.
            editXml("BurningDevice", cmbDevice.SelectedIndex, False)
            editXml("CDWriteSpeed", cmbCD.Text, False)
            editXml("DVDWriteSpeed", cmbDVD.Text, False)

            If cbxVerifyData.Checked = True Then
                editXml("VerifyData", "True", False)
            Else
                editXml("VerifyData", "False", False)
            End If
            ' ShowCDForm is saved as the opposite of the direct-burn checkbox: direct burn checked
            ' means no CD form is shown.
            If cbxDirectBurn.Checked = True Then
                editXml("ShowCDForm", "False", False)
            Else
                editXml("ShowCDForm", "True", False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuery.Click
        Try
            ' The arguments 1 and an empty string pick the audit view that frmAuditevents opens
            ' with.
            Dim objFrmAuditeventsLogin As New frmAuditevents(1, "")
            objFrmAuditeventsLogin.ShowDialog()
            objFrmAuditeventsLogin.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a folder tree depth-first, so each subfolder is already gone when its parent's
    ''' non-recursive Directory.Delete runs. Files are reset to Normal attributes so read-only files
    ''' can be deleted.
    ''' </summary>
    Private Sub DeleteFolderRep(ByVal dirName As String)
        Dim blnFileDeleted As Boolean
        Try
            Dim dir As New DirectoryInfo(dirName)
            blnFileDeleted = False
            Dim dirs() As DirectoryInfo = dir.GetDirectories
            Dim i As Int16

            For i = 0 To dirs.Length - 1
                DeleteFolderRep(dirs(i).FullName)
            Next

            Dim files() As FileInfo = dir.GetFiles

            For i = 0 To files.Length - 1
                ' A file that cannot be deleted is skipped silently. Its folder then stays
                ' non-empty, Directory.Delete throws, and the outer catch logs it.
                Try
                    files(i).Attributes = FileAttributes.Normal
                    System.IO.File.Delete(files(i).FullName)
                Catch ex As Exception
                End Try
            Next

            If blnFileDeleted = False Then
                dir.Attributes = FileAttributes.Normal
                System.IO.Directory.Delete(dirName)
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies a folder tree recursively and overwrites existing files. It returns True when this
    ''' level finishes. On an exception it logs the error and returns the Boolean default, False.
    ''' </summary>
    Public Function copyDirectory(ByVal oldDir As String, ByVal newDir As String) As Boolean
        Try
            If Not Directory.Exists(newDir) Then Directory.CreateDirectory(newDir)
            Dim objects() As String = Directory.GetFileSystemEntries(oldDir)

            Dim obj As String

            For Each obj In objects
                If File.Exists(obj) Then
                    File.Copy(obj, newDir + "\" + Path.GetFileName(obj), True)
                ElseIf Directory.Exists(obj) Then
                    ' Each recursive call has its own Try, so an error in a subfolder is handled
                    ' at that level and does not stop the loop here.
                    copyDirectory(obj, newDir + "\" + Path.GetFileName(obj))
                End If
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' An access-denied message clears the shared blnAccess flag for callers to check after
            ' the copy.
            If InStr(ex.ToString, "Access to the path") <> 0 Then
                blnAccess = False
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the repository tree. The return value means "an error happened": True after any
    ''' exception. Normal completion falls off the end and returns the default, False. The shared
    ''' blnCopyRepException flag carries a failure up through every level of recursion, so the
    ''' caller must reset it to False before the first call.
    ''' </summary>
    Public Function copyDirectoryRepo(ByVal oldDir As String, ByVal newDir As String) As Boolean
        Try
            ' If the flag is already set, no new folder is created and the copy is abandoned at
            ' once.
            If blnCopyRepException = True Then
                Return blnCopyRepException
            End If
            If Not Directory.Exists(newDir) Then
                Directory.CreateDirectory(newDir)
            End If
            Dim dirinfo As New DirectoryInfo(newDir)
            ' Clearing attributes on the target folder lets later copies and deletes work on a
            ' folder created read-only or hidden.
            dirinfo.Attributes = FileAttributes.Normal
            Dim objects() As String = Directory.GetFileSystemEntries(oldDir)

            Dim obj As String

            For Each obj In objects
                If File.Exists(obj) Then
                    System.IO.File.Copy(obj, newDir & "\" & Path.GetFileName(obj), True)
                ElseIf Directory.Exists(obj) Then
                    copyDirectoryRepo(obj, newDir & "\" & Path.GetFileName(obj))
                End If
                ' The flag is checked after each entry so that a failure in a deeper level unwinds
                ' this loop without copying more.
                If blnCopyRepException = True Then
                    Return blnCopyRepException
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            blnCopyRepException = True
            Return blnCopyRepException
        End Try
    End Function

    Private Sub chkOutlookIntegrate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutlookIntegrate.CheckedChanged
        ' The start option only has meaning when Outlook integration is on, so it is disabled
        ' otherwise.
        If chkOutlookIntegrate.Checked = True Then
            chkStartDV.Enabled = True

        Else
            chkStartDV.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' When blnCheckStatus is False, checks whether Word, Excel or PowerPoint is running and sets
    ''' blnGeneral to match. GetObject without a path attaches to a running instance and throws if
    ''' none exists. Each failed attempt leaves officeObj as it was, so any one running application
    ''' leaves it set. For example, if Word is running and Excel is not, officeObj still holds Word.
    ''' </summary>
    Private Sub chkIntegrateMSOffice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntegrateMSOffice.CheckedChanged
        Dim officeObj As Object
        If blnCheckStatus = False Then

            Try
                officeObj = GetObject(, "Word.Application")
            Catch ex As Exception

            End Try

            Try
                officeObj = GetObject(, "Excel.Application")
            Catch ex As Exception

            End Try

            Try
                officeObj = GetObject(, "Powerpoint.Application")
            Catch ex As Exception

            End Try

            If Not officeObj Is Nothing Then

                ' The warning is shown only when an Office application was found, and blnGeneral
                ' records that case for other code.
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A159"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                blnGeneral = True
            Else
                blnGeneral = False
            End If

        End If

    End Sub

    Private Sub btnCustomizeFlag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomizeFlag.Click
        Try
            Dim objFrmFlag As New frmFlag
            objFrmFlag.ShowDialog()
            objFrmFlag.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        Try
            ' The flag stays True only while the backup dialog is open. It is reset in Finally, so
            ' an exception cannot leave it set.
            blnBackupRestoreRunning = True
            Dim objBackupRestore As New frmBackupRestore(True)
            objBackupRestore.ShowDialog(Me)
            objBackupRestore.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            blnBackupRestoreRunning = False
        End Try
    End Sub

    Private Sub cmdRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestore.Click
        Try
            blnBackupRestoreRunning = True
            ' False opens the same form as the backup button, but in its restore mode.
            Dim objBackupRestore As New frmBackupRestore(False)
            objBackupRestore.ShowDialog(Me)
            objBackupRestore.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            blnBackupRestoreRunning = False
        End Try
    End Sub

    Private Sub cmdOptimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOptimize.Click
        Try
            If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A34"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                ' DoEvents lets the form finish repainting after the confirmation closes and
                ' before the optimization, which may take a long time, blocks the UI thread.
                Application.DoEvents()
                Dim obj As New clsOptimize(True)
                ' Passing False and the True given to clsOptimize set how the optimizer runs. Its
                ' Boolean result chooses the success message or the error message.
                If obj.Optimize(False) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("OP2"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("OP3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmbOptInterval_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOptInterval.SelectedIndexChanged
        Try
            ' Maps list positions to day counts saved as strings: 0 is 15, 1 is 30, 2 is 45. Any
            ' other index writes nothing. OpenSubKey returns Nothing when the key is missing, so
            ' SetValue then throws and the error is logged.
            Select Case cmbOptInterval.SelectedIndex
                Case 0
                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimizeDays", "15")
                Case 1
                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimizeDays", "30")
                Case 2
                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimizeDays", "45")
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the repository list from the XML file and shows the first row whose CURR column is
    ''' '1'. If the file or the tbRep table is missing, or no row matches, the controls stay
    ''' unchanged. Unlike the other handlers, this catch does not call WriteLog.
    ''' </summary>
    Public Sub getRep()
        Try
            Dim ds As New System.Data.DataSet
            Dim dr() As System.Data.DataRow
            If File.Exists(xmlDocsRepo) = True Then
                ds.ReadXml(xmlDocsRepo)
                dr = ds.Tables("tbRep").Select("CURR = '1'")
                If dr.Length > 0 Then
                    lbl6.Text = dr(0).Item("DESCRIPTION")
                    txtRepository.Text = dr(0).Item("LOCATION")
                    txtRepository.ToolTip = txtRepository.Text
                End If
            End If
        Catch ex As Exception
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Moves the repository to a new folder the user picks. The service is stopped, the tree is
    ''' copied, and the old copy is deleted only after a good copy. Then strDocsLocation,
    ''' strDocsPath, the registry, indexing, the service and the database connection are all
    ''' repointed.
    ''' </summary>
    Private Sub cmdBrowseRepLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseRepLocation.Click

        Dim objIndex As New ClsIndexing
        Dim destFolRepo As String
        Dim ctl As Int32
        Try

            If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A34"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ctl = Me.Handle.ToInt32
                Dim strFolderRepo As String = NormalBrowseFolder()

                ' The flag is set before the empty-path check, and the Finally block clears it on
                ' every exit, including Exit Sub.
                blnBackupRestoreRunning = True
                If strFolderRepo <> "" Then
                    WaitCursor()
                    Dim sourceFolRepo As String = txtRepository.Text
                    ' The repository always sits in a "DVPro Data" subfolder of the chosen path.
                    ' For example, "D:\Store" and "D:\Store\" both give "D:\Store\DVPro Data\".
                    destFolRepo = IIf(strFolderRepo.Trim.EndsWith("\"), strFolderRepo.Trim & "DVPro Data" & "\", strFolderRepo.Trim & "\" & "DVPro Data" & "\")
                    ' Refuses the move if the target already exists, or if the chosen folder's
                    ' path contains the current repository's folder name. For example, with source
                    ' "C:\Data\DVPro Data\" and chosen folder "C:\Data\DVPro Data\Sub", the name
                    ' "DVPro Data" is found, so the copy cannot land inside itself. Under Option
                    ' Strict Off, a non-zero InStr result counts as True.
                    If Directory.Exists(destFolRepo) Or InStr(System.IO.Path.GetDirectoryName(System.IO.Path.GetDirectoryName(destFolRepo)), System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(sourceFolRepo))) Then
                        DefaultCursorProf()
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("CR1"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        Stop_Service(False)
                        Dim CapRetail As String = ""
                        Dim msgRetail As String = "Transferring repository..." & vbNewLine & "This may take some time. Please wait..."
                        Dim sizeRetail As New Size(300, 80)
                        Dim WaitDialog As New DevExpress.Utils.WaitDialogForm(CapRetail, msgRetail, sizeRetail)
                        ' The flag must be reset here, because copyDirectoryRepo returns at once
                        ' if a past failure left it True.
                        blnCopyRepException = False
                        ' True means the copy failed. The old repository is kept, and the service
                        ' and database object are brought back on the unchanged location.
                        If copyDirectoryRepo(sourceFolRepo, destFolRepo) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Message("CR2"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            WaitDialog.Dispose()

                            DefaultCursorProf()
                            objIndex.RemoveIndexing(strDocsLocation)

                            Start_Service()
                            objDB = New clsDBOperation(connectionString)
                            Exit Sub
                        Else
                            ' Here the copy succeeded, so the old tree is deleted and every
                            ' global, setting and connection is switched to the new folder.
                            DeleteFolderRep(sourceFolRepo)
                            WaitDialog.Dispose()
                            strDocsLocation = destFolRepo
                            strDocsPath = strDocsLocation & "Docs\"
                            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DocsLocation", destFolRepo)
                            ' The machine-wide key is updated only if possible. Opening HKLM for
                            ' writing can fail without enough rights, and the user-level value
                            ' alone is kept then.
                            Try
                                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DocsLocation", destFolRepo)
                            Catch ex As Exception
                            End Try
                            Dim DirectoryRepo As New DirectoryInfo(strDocsPath)
                            DirectoryRepo.Attributes = FileAttributes.Normal
                            objIndex.CreateIndexing(strDocsLocation & "Docs")
                            Start_Service()

                            ' The database path is rebuilt from the new location, so the Firebird
                            ' file is always expected at Tab\DVPro.FDB under the repository.
                            connectionString = "Server=" & Environment.MachineName & ";Database=" & strDocsLocation & "Tab\" & "DVPro.FDB;User=SYSDBA;" & PasswordPair(dbPwd)
                            objDB = New clsDBOperation(connectionString)

                            txtRepository.Text = destFolRepo

                            DefaultCursorProf()
                            DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR2"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    End If

                End If
            End If

        Catch ex As Exception
            ' If only the service could not be reopened, the database object is still recreated so
            ' data access keeps working with the current connection string.
            If InStr(ex.Message, "Cannot open MelranexOCRPro service on computer") > 0 Then
                objDB = New clsDBOperation(connectionString)
            End If
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            blnBackupRestoreRunning = False
        End Try
    End Sub

    Private Sub cmdArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArchive.Click
        Try
            ' The first radio choice opens the archive-to-CD dialog. Any other choice exports the
            ' whole repository instead.
            If rbtnArchive.SelectedIndex = 0 Then
                Dim objFrmArchiveToCD As New frmArchiveToCD()

                objFrmArchiveToCD.ShowDialog()
                objFrmArchiveToCD.Dispose()
            Else
                ExporEntireRepository()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
