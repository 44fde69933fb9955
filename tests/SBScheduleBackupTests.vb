Imports System.IO
Imports System.Net
Imports Microsoft.Win32
Imports Xunit

Public Class SBScheduleBackupTests
    ' The repository copy of the scheduled server backup (its SQL Server part is followed): the
    ' nested store is copied whole and False says no file failed.
    <Fact>
    Public Sub RepositoryCopyTakesTheNestedStore()
        Dim root As String = Path.Combine(Path.GetTempPath(), "SBScheduleBackupTry")
        Dim src As String = Path.Combine(root, "Docs")
        Directory.CreateDirectory(Path.Combine(src, "DR00000001", "FD00000001"))
        File.WriteAllText(Path.Combine(src, "DR00000001", "FD00000001", "FL00000001.pdf"), "stored file")
        File.WriteAllText(Path.Combine(src, "FL00000002.txt"), "top file")
        SBScheduleBackup.main_module.blnCopyRepException = False
        Assert.False(SBScheduleBackup.main_module.copyDirectory(src, Path.Combine(root, "Full", "Docs")))
        Assert.Equal("stored file", File.ReadAllText(Path.Combine(root, "Full", "Docs", "DR00000001", "FD00000001", "FL00000001.pdf")))
        Assert.Equal("top file", File.ReadAllText(Path.Combine(root, "Full", "Docs", "FL00000002.txt")))
        Directory.Delete(root, True)
    End Sub

    ' An incremental run while the flag is "manual" makes a new full set; when it fails (here the
    ' database backup, no SQL Server being here) it removes that new set and leaves the last
    ' scheduled set alone. Its failure alert then waits on the SQL Server that is not here, so the
    ' run is ended once it has logged the failure and removed a set.
    <Fact>
    Public Sub FailedIncrementalWithFlagManualKeepsTheScheduledSet()
        Dim dvKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
        Dim names As String() = {"SQLInstanceName", "DBName", "schBackupLocation", "backupflag", "scheduleBackupLocation"}
        Dim old As Object() = names.Select(Function(n) dvKey.GetValue(n)).ToArray()
        Dim root As String = Path.Combine(Path.GetTempPath(), "SBScheduleBackupManualTry")
        Dim lastSet As String = Path.Combine(root, "Melranex backup 01-Jan-2020 10.00")
        Directory.CreateDirectory(lastSet)
        File.WriteAllText(Path.Combine(lastSet, "Full Backup.bak"), "last scheduled set")
        Dim log As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Melranex", "DVPro_Log.log")
        Dim logStart As Long = If(File.Exists(log), New FileInfo(log).Length, 0)
        Dim newValues As Object() = {Dns.GetHostName(), "DVPro", root, "manual", lastSet}
        For i As Integer = 0 To names.Length - 1 : dvKey.SetValue(names(i), newValues(i)) : Next
        dvKey.Flush()
        ' Mono splits the argument string as a shell does: "\\I" reaches the program as "\I".
        Dim run As Process = Process.Start(New ProcessStartInfo("mono", """" & GetType(SBScheduleBackup.main_module).Assembly.Location & """ \\I") With {.UseShellExecute = False})
        Try
            Dim logged As String = ""
            Dim waited As Stopwatch = Stopwatch.StartNew()
            Do Until Not Directory.Exists(lastSet) OrElse waited.Elapsed.TotalSeconds > 120 OrElse
                     (logged.Contains("The scheduled backup has failed") AndAlso Directory.GetDirectories(root).Length = 1)
                Threading.Thread.Sleep(200)
                If Not File.Exists(log) Then Continue Do
                Using rd As New StreamReader(New FileStream(log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete))
                    If rd.BaseStream.Length >= logStart Then rd.BaseStream.Seek(logStart, SeekOrigin.Begin)
                    logged = rd.ReadToEnd()
                End Using
            Loop
            Assert.Contains("The scheduled backup has failed", logged)
            Assert.True(File.Exists(Path.Combine(lastSet, "Full Backup.bak")))
            Assert.Equal({lastSet}, Directory.GetDirectories(root))
        Finally
            If Not run.HasExited Then run.Kill()
            For i As Integer = 0 To names.Length - 1
                If old(i) Is Nothing Then dvKey.DeleteValue(names(i), False) Else dvKey.SetValue(names(i), old(i))
            Next
            dvKey.Flush()
            Directory.Delete(root, True)
        End Try
    End Sub

    ' The backup alert is queued in the server's database. One that cannot be queued (here no
    ' database is named) is logged and leaves the run to go on: the run's catch would otherwise
    ' take a finished backup for a failed one and delete it.
    <Fact>
    Public Sub AnAlertThatCannotBeQueuedDoesNotFailTheRun()
        Dim alert As Reflection.MethodInfo = GetType(SBScheduleBackup.main_module).GetMethod("SendEmailAlert4Backup", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        Assert.Null(Record.Exception(Sub() alert.Invoke(Nothing, New Object() {True})))
    End Sub
End Class
