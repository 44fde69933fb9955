Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Xunit
Imports DranoLia
Imports DranoLia.MainModule
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Services

' 002 App: the backup and restore wizard, the scheduled backup and optimising. Each test works
' on a scratch copy of the install's DVPro.FDB in a data folder of its own (Docs, Idx Data, Tab), named
' through the program's own strDocsLocation and connectionString; the shared database is only read.
' Needs the install step, the Firebird server and a display (Xvfb).
Public Class AppBackupTests
    Implements IDisposable

    <DllImport("libc")>
    Private Shared Function umask(ByVal mask As Integer) As Integer
    End Function

    ' The dialogs the wizard opens: message boxes are answered OK / Yes (their text is kept), the
    ' account form and the task stand-in's schedule sheet are confirmed.
    Private Shared shown As New List(Of String)
    Private WithEvents closer As Timer
    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim t As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                shown.Add(If(t Is Nothing, "", CStr(t.GetValue(f))))
                Dim b As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text.Replace("&", "") = "OK" OrElse x.Text.Replace("&", "") = "Yes")
                If b Is Nothing Then f.Close() Else b.PerformClick()
            ElseIf TypeOf f Is frmUserInformation Then
                CType(f, frmUserInformation).txtPassword.Text = "secret"
                CType(f, frmUserInformation).cmdOK.PerformClick()
            ElseIf f.Text.EndsWith(" - Schedule") Then
                f.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    ' A forms timer ticks on the thread that made it: each test makes its own.
    Public Sub New()
        closer = New Timer With {.Interval = 100}
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
    End Sub

    Shared Sub New()
        xmldoc.Load(New StreamReader(GetType(frmMain).Assembly.GetManifestResourceStream(GetType(MainModule), "message.xml")))
    End Sub

    Private Shared Sub Click(ByVal frm As Form, ByVal handler As String)
        frm.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {frm, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ' Pumps the form until the wizard's worker thread has ended.
    Private Shared Sub WaitForWorker(ByVal frm As frmBackupRestore)
        Dim t As Threading.Thread = CType(GetType(frmBackupRestore).GetField("thread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Threading.Thread)
        Assert.NotNull(t)
        Dim until As Date = Now.AddSeconds(60)
        While t.IsAlive AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Application.DoEvents()
    End Sub

    ' A data folder of its own holding a document, an index file and a copy of the install's
    ' database; the globals name it as ServerLogin names the install's one. It is made in the
    ' install's data folder, whose default ACL (install step) lets the database server write in it.
    Private Shared Function Scratch(ByVal tag As String) As String
        Dim installedDocs As String = CStr(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"))
        Dim root As String = installedDocs & tag & Guid.NewGuid().ToString("N").Substring(0, 8) & "/"
        Directory.CreateDirectory(root & "Docs/FD99999912")
        Directory.CreateDirectory(root & "Idx Data")
        Directory.CreateDirectory(root & "Tab")
        File.WriteAllText(root & "Docs/FD99999912/FL99999912.txt", "Backup document")
        File.WriteAllText(root & "Idx Data/Backup.idx", "index")
        Dim installed As String = "Server=localhost;Database=" & installedDocs & "Tab/DVPro.FDB;User=SYSDBA;Password=masterkey"
        Dim gbk As String = root & "seed.gbk"
        Dim bk As New FbBackup(installed)
        bk.BackupFiles.Add(New FbBackupFile(gbk))
        bk.Verbose = True
        bk.Execute()
        Dim rs As New FbRestore("Server=localhost;Database=" & root & "Tab/DVPro.FDB;User=SYSDBA;Password=masterkey")
        rs.BackupFiles.Add(New FbBackupFile(gbk))
        rs.Verbose = True
        rs.Options = FbRestoreFlags.Create Or FbRestoreFlags.Replace
        rs.Execute()
        File.Delete(gbk)
        strDocsLocation = root
        connectionString = "Server=localhost;Database=" & root & "Tab/DVPro.FDB;User=SYSDBA;Password=masterkey;Pooling=false"
        strDBVersion = CStr(AppDocumentsTests.Scalar("select dbversion from setting where SR_NO = 1"))
        strSoftVersion = strDBVersion
        objDB = New clsDBOperation(connectionString)
        Return root
    End Function

    Private Shared Sub RemoveFolder(ByVal dir As String)
        If Directory.Exists(dir) Then
            For Each f As String In Directory.GetFiles(dir, "*", SearchOption.AllDirectories)
                File.SetAttributes(f, FileAttributes.Normal)
            Next
            Directory.Delete(dir, True)
        End If
    End Sub

    ' A full backup to a folder made by the wizard (File > Backup) restores, through the
    ' wizard's Restore (File > Restore), into a working DVPro.FDB with the documents and index; at
    ' the usual umask 022 the Tab folder the restore makes anew is writable for the database server.
    ' With its document archive corrupt the same set's restore fails and keeps the documents.
    <Fact>
    Public Sub FullBackupToAFolderRestoresIntoAWorkingDatabase()
        Dim oldDocs As String = strDocsLocation, oldCon As String = connectionString, oldDB As clsDBOperation = objDB
        Dim dvKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
        Dim oldBackup As Object = dvKey.GetValue("BackupLocation"), oldRestore As Object = dvKey.GetValue("RestoreLocation")
        Dim oldMask As Integer = umask(&O22)
        Dim root As String = Scratch("BackupData")
        Dim target As String = Path.Combine(Path.GetTempPath(), "BackupTarget" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(target)
        Try
            Dim drawers As Object = AppDocumentsTests.Scalar("select count(*) from DRAWER")
            Dim frm As New frmBackupRestore(True)
            frm.Show()
            Application.DoEvents()
            frm.rbtnBackup.SelectedIndex = 0
            Click(frm, "cmdNext_Click")
            Assert.Equal(1, frm.tcBackupRestore.SelectedTabPageIndex)
            frm.rbtnBackupType.SelectedIndex = 0
            frm.rbtnFullIncremental.SelectedIndex = 0
            frm.txtBackupLocation.Text = target
            Click(frm, "cmdNext_Click")
            WaitForWorker(frm)
            Assert.Equal("Backup completed successfully.", frm.lblMessage.Text)
            Click(frm, "cmdCancel_Click")
            frm.Dispose()

            ' After the backup: the document is lost and the database changed.
            File.Delete(root & "Docs/FD99999912/FL99999912.txt")
            Using con As New FbConnection(connectionString)
                con.Open()
                Using cmd As New FbCommand("create table AFTERBACKUP (X integer)", con)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            ' The restore wizard opens on the set the backup recorded (RestoreLocation).
            Dim rst As New frmBackupRestore(False)
            rst.Show()
            Application.DoEvents()
            Assert.Equal(1, rst.cmbBackupIncrements.Properties.Items.Count)
            Assert.StartsWith("Full ", CStr(rst.cmbBackupIncrements.Properties.Items(0)))
            rst.cmbBackupIncrements.SelectedIndex = 0
            rst.rbtnRestoreType.SelectedIndex = 0
            Click(rst, "cmdNext_Click")
            WaitForWorker(rst)
            Assert.Equal("Restore completed successfully.", rst.lblMessage.Text)
            rst.Dispose()

            Assert.Equal("Backup document", File.ReadAllText(root & "Docs/FD99999912/FL99999912.txt"))
            Assert.True(File.Exists(root & "Idx Data/Backup.idx"))
            Assert.Equal(drawers, AppDocumentsTests.Scalar("select count(*) from DRAWER"))
            Assert.Equal(0, CInt(AppDocumentsTests.Scalar("select count(*) from RDB$RELATIONS where RDB$RELATION_NAME = 'AFTERBACKUP'")))

            ' The same set with its document archive made corrupt: the restore fails, says so, and
            ' puts the documents back from its safe point.
            File.WriteAllText(root & "Docs/FD99999912/FL99999912.txt", "Kept document")
            File.WriteAllText(Directory.GetFiles(target, "FL99999912.txt.zip", SearchOption.AllDirectories)(0), "not a zip")
            rst = New frmBackupRestore(False)
            rst.Show()
            Application.DoEvents()
            rst.cmbBackupIncrements.SelectedIndex = 0
            rst.rbtnRestoreType.SelectedIndex = 0
            Click(rst, "cmdNext_Click")
            WaitForWorker(rst)
            Assert.Equal("Restore failed due to errors.", rst.lblMessage.Text)
            rst.Dispose()
            Assert.Equal("Kept document", File.ReadAllText(root & "Docs/FD99999912/FL99999912.txt"))
            Assert.Equal(drawers, AppDocumentsTests.Scalar("select count(*) from DRAWER"))
        Finally
            umask(oldMask)
            If objDB IsNot Nothing AndAlso objDB IsNot oldDB Then objDB.Dispose()
            dvKey.SetValue("BackupLocation", oldBackup)
            dvKey.SetValue("RestoreLocation", If(oldRestore, ""))
            FbConnection.ClearAllPools()
            strDocsLocation = oldDocs : connectionString = oldCon : objDB = oldDB
            RemoveFolder(target)
            RemoveFolder(root)
        End Try
    End Sub

    ' The wizard's checks before a backup starts: no location chosen, and a name holding a
    ' character a folder name cannot hold. Nothing is written and the wizard stays on its page.
    <Theory>
    <InlineData("", "Backup name", "BR4")>
    <InlineData("LOCATION", "Backup:name", "BR11")>
    Public Sub BackupIsRefusedWithoutLocationOrWithABadName(ByVal location As String, ByVal name As String, ByVal msg As String)
        Dim target As String = Path.Combine(Path.GetTempPath(), "RefusedBackup" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(target)
        Dim frm As New frmBackupRestore(True)
        Try
            frm.Show()
            Application.DoEvents()
            frm.rbtnBackup.SelectedIndex = 0
            Click(frm, "cmdNext_Click")
            frm.rbtnBackupType.SelectedIndex = 0
            frm.rbtnFullIncremental.SelectedIndex = 0
            frm.txtBackupLocation.Text = location.Replace("LOCATION", target)
            frm.txtLocalBackupFileName.Text = name
            shown.Clear()
            Click(frm, "cmdNext_Click")
            Dim until As Date = Now.AddSeconds(5)
            While shown.Count = 0 AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Assert.Contains(Message(msg), String.Join("|", shown))
            Assert.Equal(1, frm.tcBackupRestore.SelectedTabPageIndex)
            Assert.Empty(Directory.GetFileSystemEntries(target))
        Finally
            frm.Dispose()
            RemoveFolder(target)
        End Try
    End Sub

    ' A restore from a folder that holds a document but no backup of the index and database fails,
    ' says so, and puts the documents and the database back from its safe point.
    <Fact>
    Public Sub RestoreFromAFolderThatIsNotABackupFailsAndKeepsTheDatabase()
        Dim oldDocs As String = strDocsLocation, oldCon As String = connectionString, oldDB As clsDBOperation = objDB
        Dim root As String = Scratch("BadRestoreData")
        Dim notBackup As String = Path.Combine(Path.GetTempPath(), "NotABackup" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(notBackup)
        File.WriteAllText(Path.Combine(notBackup, "DVbackconf.dvf"), "not a backup" & vbCrLf)
        Directory.CreateDirectory(Path.Combine(notBackup, "Full 01-Jan-2026 10.00/Docs/FD99999912"))
        File.WriteAllText(Path.Combine(notBackup, "FL99999912.txt"), "not this one")
        Dim zip As New DevelopDotNet.Compression.ZipArchive(Path.Combine(notBackup, "Full 01-Jan-2026 10.00/Docs/FD99999912/FL99999912.txt.zip"), FileMode.CreateNew)
        zip.Add(Path.Combine(notBackup, "FL99999912.txt"))
        zip.Close()
        Try
            Dim drawers As Object = AppDocumentsTests.Scalar("select count(*) from DRAWER")
            Dim rst As New frmBackupRestore(False)
            rst.Show()
            Application.DoEvents()
            rst.txtRestorePath.Text = notBackup
            rst.cmbBackupIncrements.Properties.Items.Clear()
            rst.cmbBackupIncrements.Properties.Items.Add("Full 01-Jan-2026 10.00")
            rst.cmbBackupIncrements.SelectedIndex = 0
            rst.rbtnRestoreType.SelectedIndex = 0
            Click(rst, "cmdNext_Click")
            WaitForWorker(rst)
            Assert.Equal("Restore failed due to errors.", rst.lblMessage.Text)
            rst.Dispose()
            Assert.Equal(drawers, AppDocumentsTests.Scalar("select count(*) from DRAWER"))
            Assert.Equal("Backup document", File.ReadAllText(root & "Docs/FD99999912/FL99999912.txt"))
        Finally
            If objDB IsNot Nothing AndAlso objDB IsNot oldDB Then objDB.Dispose()
            FbConnection.ClearAllPools()
            strDocsLocation = oldDocs : connectionString = oldCon : objDB = oldDB
            RemoveFolder(notBackup)
            RemoveFolder(root)
        End Try
    End Sub

    ' The restore's space check on a folder without a backup config (DVbackconf.dvf) cannot read
    ' the backup's size: it answers 2, which stops the restore, not 0 ("it fits").
    <Fact>
    Public Sub RestoreCheckWithoutABackupConfigStopsTheRestore()
        Dim empty As String = Path.Combine(Path.GetTempPath(), "NoBackupConf" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(empty)
        Dim rst As New frmBackupRestore(False)
        Try
            rst.Show()
            Application.DoEvents()
            rst.txtRestorePath.Text = empty
            rst.cmbBackupIncrements.Properties.Items.Clear()
            rst.cmbBackupIncrements.Properties.Items.Add("Full 01-Jan-2026 10.00")
            rst.cmbBackupIncrements.SelectedIndex = 0
            Assert.Equal(2S, rst.restoreCheck(True))
        Finally
            rst.Dispose()
            RemoveFolder(empty)
        End Try
    End Sub

    ' A scheduled full backup is a task (the Task Scheduler stand-in) running dvpScheduleBackup.exe
    ' (020) with \F under the account given in frmUserInformation; without a location none is made.
    <Fact>
    Public Sub ScheduledFullBackupIsATaskRunningTheScheduleProgram()
        Dim tasks As String = Path.Combine(Path.GetTempPath(), "BackupTasks" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Dim oldTasks As String = Environment.GetEnvironmentVariable("MELRANEX_TASKS")
        Environment.SetEnvironmentVariable("MELRANEX_TASKS", tasks)
        Dim dvKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
        Dim oldName As Object = dvKey.GetValue("schBackupFileName"), oldLocation As Object = dvKey.GetValue("schBackupLocation")
        Dim frm As New frmBackupRestore(True)
        Try
            frm.Show()
            Application.DoEvents()
            frm.rbtnBackup.SelectedIndex = 1
            Click(frm, "cmdNext_Click")
            Assert.Equal(2, frm.tcBackupRestore.SelectedTabPageIndex)
            Assert.Equal("<Not Created>", frm.cmbFullBackupSchedule.Text)

            frm.txtSchBackupLocation.Text = ""
            Click(frm, "cmdScheduleFullBackup_Click")
            Assert.Null(New TaskScheduler.ScheduledTasks().OpenTask("ZenvaVan Full Backup"))

            frm.txtSchBackupLocation.Text = tasks
            Click(frm, "cmdScheduleFullBackup_Click")
            Dim task As TaskScheduler.Task = New TaskScheduler.ScheduledTasks().OpenTask("ZenvaVan Full Backup")
            Assert.NotNull(task)
            Assert.EndsWith("dvpScheduleBackup.exe", task.ApplicationName)
            Assert.Equal("\F", task.Parameters)
            Assert.Equal(Environment.UserName, task.AccountName)
            Assert.Equal(task.Triggers(0).ToString(), frm.cmbFullBackupSchedule.Text)
            Assert.Equal("Edit", frm.cmdScheduleFullBackup.Text)

            ' Finish keeps the schedule's name and location for 020.
            Click(frm, "cmdCancel_Click")
            Assert.Equal(tasks, CStr(dvKey.GetValue("schBackupLocation")))
        Finally
            frm.Dispose()
            dvKey.SetValue("schBackupFileName", oldName)
            dvKey.SetValue("schBackupLocation", oldLocation)
            Environment.SetEnvironmentVariable("MELRANEX_TASKS", oldTasks)
            RemoveFolder(tasks)
        End Try
    End Sub

    ' Optimising (Options > Optimize, or frmOptimize at start) backs the database up and
    ' restores it through Firebird's services: a new database file with the same data, no safe point
    ' left, only the program's new connection attached; the temp folder Melranex, made as the e-mail
    ' export makes it, is not writable for the database server; the umask is the usual 022.
    <Fact>
    Public Sub OptimiseBacksUpAndRestoresTheDatabase()
        Dim oldDocs As String = strDocsLocation, oldCon As String = connectionString, oldDB As clsDBOperation = objDB
        RemoveFolder(Path.GetTempPath() & "Melranex")
        Directory.CreateDirectory(Path.GetTempPath() & "Melranex")
        Process.Start("chmod", "755 " & Path.GetTempPath() & "Melranex").WaitForExit()
        Dim oldMask As Integer = umask(&O22)
        Dim root As String = Scratch("OptimiseData")
        Try
            Dim drawers As Object = AppDocumentsTests.Scalar("select count(*) from DRAWER")
            Dim before As Date = File.GetLastWriteTime(root & "Tab/DVPro.FDB")
            Threading.Thread.Sleep(1100)
            Assert.True(New clsOptimize(True).Optimize(False))
            Assert.True(File.GetLastWriteTime(root & "Tab/DVPro.FDB") > before)
            Assert.False(Directory.Exists(root & "Tab1"))
            Assert.Equal(drawers, AppDocumentsTests.Scalar("select count(*) from DRAWER"))
            Assert.Equal(1, CInt(AppDocumentsTests.Scalar("select count(*) from MON$ATTACHMENTS where MON$SYSTEM_FLAG = 0 and MON$ATTACHMENT_ID <> current_connection")))
        Finally
            umask(oldMask)
            If objDB IsNot Nothing AndAlso objDB IsNot oldDB Then objDB.Dispose()
            FbConnection.ClearAllPools()
            strDocsLocation = oldDocs : connectionString = oldCon : objDB = oldDB
            RemoveFolder(root)
        End Try
    End Sub

    ' An optimisation whose backup fails (the server refuses the login) reports failure and leaves
    ' the database where it was.
    <Fact>
    Public Sub OptimiseThatCannotBackUpFailsAndKeepsTheDatabase()
        Dim oldDocs As String = strDocsLocation, oldCon As String = connectionString, oldDB As clsDBOperation = objDB
        Dim root As String = Scratch("BadOptimiseData")
        Try
            connectionString = connectionString.Replace("Password=masterkey", "Password=wrong")
            Assert.False(New clsOptimize(False).Optimize(False))
            Assert.True(File.Exists(root & "Tab/DVPro.FDB"))
            Assert.False(Directory.Exists(root & "Tab1"))
        Finally
            If objDB IsNot Nothing AndAlso objDB IsNot oldDB Then objDB.Dispose()
            FbConnection.ClearAllPools()
            strDocsLocation = oldDocs : connectionString = oldCon : objDB = oldDB
            RemoveFolder(root)
        End Try
    End Sub

End Class
