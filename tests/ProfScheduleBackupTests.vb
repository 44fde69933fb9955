Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Services
Imports Microsoft.Win32
Imports Xunit

Public Class ProfScheduleBackupTests
    ' The scheduled full backup (argument \F) of the install's DVPro.FDB and store: each document
    ' is zipped, the set is described in DVbackconf.dvf, and the database backup it wrote is
    ' restored by Firebird into a database holding the version the backup recorded. A later
    ' incremental run joins the same set.
    <Fact>
    Public Sub FullBackupWritesASetThatFirebirdRestores()
        Dim dvKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
        Dim oldLocation As Object = dvKey.GetValue("schBackupLocation")
        Dim backupRoot As String = Path.Combine(Path.GetTempPath(), "ProfScheduleBackupTry")
        Dim docDir As String = Path.Combine(CStr(dvKey.GetValue("DocsLocation")), "Docs", "FD99999990")
        Dim restored As String = Path.Combine(Path.GetTempPath(), "ProfScheduleBackupRestored.FDB")
        Directory.CreateDirectory(docDir)
        File.WriteAllText(Path.Combine(docDir, "FL99999990.txt"), "document to back up")
        dvKey.SetValue("schBackupLocation", backupRoot)
        Try
            ProfScheduleBackup.modMain.main(New String() {"\F"})

            Dim setDir As String = Directory.GetDirectories(Path.Combine(backupRoot, CStr(dvKey.GetValue("schBackupFileName"))))(0)
            Dim conf As String() = File.ReadAllLines(Path.Combine(setDir, "DVbackconf.dvf"))
            Dim fullDir As String = Path.Combine(setDir, conf(3))
            Assert.True(File.Exists(Path.Combine(fullDir, "Docs", "FD99999990", "FL99999990.txt.zip")))

            Dim restore As New FbRestore("Server=localhost;Database=" & restored & ";User=SYSDBA;Password=masterkey")
            restore.BackupFiles.Add(New FbBackupFile(Path.Combine(fullDir, "DVPro.gbk")))
            restore.Verbose = True
            restore.Options = FbRestoreFlags.Create Or FbRestoreFlags.Replace
            restore.Execute()
            Using con As New FbConnection("Server=localhost;Database=" & restored & ";User=SYSDBA;Password=masterkey")
                con.Open()
                Using cmd As New FbCommand("select dbversion from setting where SR_NO = 1", con)
                    Assert.Equal(conf(2), CStr(cmd.ExecuteScalar()))
                End Using
            End Using
            FbConnection.ClearAllPools()
            FbConnection.DropDatabase("Server=localhost;Database=" & restored & ";User=SYSDBA;Password=masterkey")

            ' Any other argument adds an incremental to the newest set, found by its description.
            ProfScheduleBackup.modMain.main(New String() {"\I"})
            conf = File.ReadAllLines(Path.Combine(setDir, "DVbackconf.dvf"))
            Assert.Equal(7, conf.Length)
            Assert.StartsWith("Inc ", conf(5))
            Assert.True(Directory.Exists(Path.Combine(setDir, conf(5))))
        Finally
            dvKey.SetValue("schBackupLocation", oldLocation)
            Directory.Delete(docDir, True)
            If Directory.Exists(backupRoot) Then
                For Each f As String In Directory.GetFiles(backupRoot, "*", SearchOption.AllDirectories)
                    File.SetAttributes(f, FileAttributes.Normal)
                Next
                Directory.Delete(backupRoot, True)
            End If
        End Try
    End Sub

    ' An incremental run that finds no finished set makes a full set: its description holds the
    ' start date and the database version, so the next incremental joins that set. The program
    ' runs as the scheduled task starts it, in a process of its own.
    <Fact>
    Public Sub IncrementalWithoutASetMakesAFullSetThatTheNextIncrementalJoins()
        Dim dvKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
        Dim oldLocation As Object = dvKey.GetValue("schBackupLocation")
        Dim backupRoot As String = Path.Combine(Path.GetTempPath(), "ProfScheduleBackupIncTry")
        Dim backup As New ProcessStartInfo("mono", """" & GetType(ProfScheduleBackup.modMain).Assembly.Location & """ \I") With {.UseShellExecute = False}
        dvKey.SetValue("schBackupLocation", backupRoot)
        dvKey.Flush()
        Try
            Process.Start(backup).WaitForExit(600000)
            Dim setDir As String = Directory.GetDirectories(Path.Combine(backupRoot, CStr(dvKey.GetValue("schBackupFileName"))))(0)
            Dim conf As String() = File.ReadAllLines(Path.Combine(setDir, "DVbackconf.dvf"))
            Assert.StartsWith("Full ", conf(3))
            Assert.Equal(Now.Year, Date.ParseExact(conf(1), "MM/dd/yyyy hh:mm tt", Globalization.CultureInfo.CurrentCulture).Year)
            Using con As New FbConnection("Server=localhost;Database=" & CStr(dvKey.GetValue("DocsLocation")) & "Tab/DVPro.FDB;User=SYSDBA;Password=masterkey;Pooling=false")
                con.Open()
                Using cmd As New FbCommand("select dbversion from setting where SR_NO = 1", con)
                    Assert.Equal(CStr(cmd.ExecuteScalar()), conf(2))
                End Using
            End Using

            Process.Start(backup).WaitForExit(600000)
            conf = File.ReadAllLines(Path.Combine(setDir, "DVbackconf.dvf"))
            Assert.Equal(7, conf.Length)
            Assert.StartsWith("Inc ", conf(5))
        Finally
            dvKey.SetValue("schBackupLocation", oldLocation)
            If Directory.Exists(backupRoot) Then
                For Each f As String In Directory.GetFiles(backupRoot, "*", SearchOption.AllDirectories)
                    File.SetAttributes(f, FileAttributes.Normal)
                Next
                Directory.Delete(backupRoot, True)
            End If
        End Try
    End Sub
End Class
