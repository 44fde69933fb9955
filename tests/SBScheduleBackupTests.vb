Imports System.IO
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
End Class
