Imports System.IO
Imports Xunit

Public Class UpdaterTests
    ' Start with no SQL Server to reach: the connection fails, the update log (frmErrorLog) shows
    ' why, and OK ends the program cleanly. SqlClient's event source must start under Mono (it
    ' failed on kernel32's GetCurrentProcessId, and the connection's finalizer then took the
    ' updater down at End, exit code 255; in this runner the process ended 0 all the same, so the
    ' log tells). End ends the whole process: the updater runs in a runner of its own, which runs
    ' this test with UPDATER_RUN=1.
    <Fact>
    Public Sub StartWithoutAServerShowsTheLogAndEndsCleanly()
        If Environment.GetEnvironmentVariable("UPDATER_RUN") = "1" Then
            Dim answer As New Timer With {.Interval = 300}
            AddHandler answer.Tick, Sub()
                                        Dim frm As Updater.frmErrorLog = Application.OpenForms.OfType(Of Updater.frmErrorLog)().FirstOrDefault()
                                        If frm Is Nothing Then Return
                                        answer.Stop()
                                        Console.WriteLine("log: " & frm.txtBody.Text)
                                        frm.cmdOK.PerformClick()
                                    End Sub
            answer.Start()
            Updater.mainMod.main()
            Return
        End If
        Dim exitCode As Integer
        Dim output As String = VeldaLixTests.RunAlone("UpdaterTests.StartWithoutAServerShowsTheLogAndEndsCleanly", "UPDATER_RUN", "1", exitCode)
        Assert.Contains("Database connection error", output)
        Assert.DoesNotContain("SqlClientEventSource", output)
        Assert.Equal(0, exitCode)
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
