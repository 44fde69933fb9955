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
        Dim psi As New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" -noshadow -parallel none -appdomains denied -method Tests.UpdaterTests.StartWithoutAServerShowsTheLogAndEndsCleanly",
                                                              Environment.GetCommandLineArgs()(0), GetType(UpdaterTests).Assembly.Location)) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("UPDATER_RUN") = "1"
        Using p As Process = Process.Start(psi)
            Dim output As Threading.Tasks.Task(Of String) = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(120000) Then p.Kill()
            Assert.Contains("Database connection error", output.Result)
            Assert.DoesNotContain("SqlClientEventSource", output.Result)
            Assert.Equal(0, p.ExitCode)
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
