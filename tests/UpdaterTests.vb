Imports System.IO
Imports Xunit

Public Class UpdaterTests
    ' The update log viewer the updater opens after a failed update shows the log the updater
    ' wrote (both under ...\Melranex\Update_Log.log).
    <Fact>
    Public Sub ErrorLogShowsWhatTheUpdaterWrote()
        Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Melranex"))
        Updater.mainMod.WriteLogServer("Database connection error: no server for the try")
        Using frm As New Updater.frmErrorLog
            frm.Show()
            Assert.Contains("Database connection error: no server for the try", frm.txtBody.Text)
        End Using
    End Sub
End Class
