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

    ' The log viewer's 21 px high buttons show their captions: dark text pixels inside the border.
    <Fact>
    Public Sub ErrorLogButtonsShowTheirCaptions()
        Using frm As New Updater.frmErrorLog
            frm.Show()
            Using bmp As New Drawing.Bitmap(frm.cmdOK.Width, frm.cmdOK.Height)
                frm.cmdOK.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, bmp.Width, bmp.Height))
                Dim dark As Integer = 0
                For x As Integer = 4 To bmp.Width - 5
                    For y As Integer = 4 To bmp.Height - 5
                        If bmp.GetPixel(x, y).GetBrightness() < 0.3 Then dark += 1
                    Next
                Next
                Assert.True(dark > 10, "no caption drawn on " & frm.cmdOK.Text)
            End Using
        End Using
    End Sub
End Class
