Imports Xunit
Imports Microsoft.Win32
Imports VeldaLix

' 014 VeldaLix, the server manager. Needs the install step's registry key HKLM Software\Melranex\DVPro
' and a display (Xvfb). Its SQL Server jobs are followed through the code, not run here.
Public Class VeldaLixTests
    Implements IDisposable

    ' The program's own message boxes (no WMI under Mono, licence notices) are closed as they open,
    ' while a test of this class runs; their texts are kept in shown.
    Private WithEvents closer As New Timer With {.Interval = 200}
    Private ReadOnly shown As New List(Of String)
    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                shown.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
                f.Close()
            End If
        Next
    End Sub

    Public Sub New()
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
    End Sub

    Private Shared Function DVPro(Optional ByVal writable As Boolean = False) As RegistryKey
        Return Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", writable)
    End Function

    ' Start: Sub main loads the embedded messages and icon, reads the skin and builds the manager
    ' window before it looks at the mode (an argument no mode takes stops there).
    <Fact>
    Public Sub StartLoadsTheMessagesAndBuildsTheManagerWindow()
        Module_AdvSetting.main(New String() {"-"})
        Assert.Equal("Your trial period has expired. Please activate Melranex.", Module_AdvSetting.Message("LC9"))
        Assert.NotNull(Module_AdvSetting.newImage)
        Assert.NotNull(Module_AdvSetting.objSerMan)
    End Sub

    ' Mode P (frmChangeSapwd): OK with no password shows its message, Cancel then ends the program
    ' (End), and the process ends cleanly. A message box still owned by an undisposed dialog at exit is
    ' taken from it by its finalizer, which lays the dialog out, at times after the fonts' finalizers:
    ' a GDI+ error, exit code 255. End ends the whole process: the mode runs in a runner of its own (no
    ' app domain), which runs this test with VELDALIX_MODE=P and tells at exit what the dialog owns.
    <Fact>
    Public Sub ModePEndsCleanlyWhenCancelledAfterItsMessage()
        If Environment.GetEnvironmentVariable("VELDALIX_MODE") = "P" Then
            Dim dlg As frmChangeSapwd = Nothing
            Dim answer As New Timer With {.Interval = 300}
            AddHandler answer.Tick, Sub()
                                        dlg = Application.OpenForms.OfType(Of frmChangeSapwd)().FirstOrDefault()
                                        If dlg Is Nothing Then Return
                                        answer.Stop()
                                        dlg.btnOk.PerformClick()
                                        dlg.btnCancel.PerformClick()
                                    End Sub
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.WriteLine("owned at exit: " & dlg.OwnedForms.Length)
            answer.Start()
            Module_AdvSetting.main(New String() {"P"})
            Return
        End If
        Dim exitCode As Integer
        Assert.Contains("owned at exit: 0", RunAlone("VeldaLixTests.ModePEndsCleanlyWhenCancelledAfterItsMessage", "VELDALIX_MODE", "P", exitCode))
        Assert.Equal(0, exitCode)
    End Sub

    ' Runs test Tests.<method> in an xunit runner of its own (no app domain, so that a program's End
    ' ends that runner only) with variable set to value; returns what it printed, and its exit code.
    Friend Shared Function RunAlone(method As String, variable As String, value As String, ByRef exitCode As Integer) As String
        Dim psi As New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" -noshadow -parallel none -appdomains denied -method Tests.{2}",
                                                              Environment.GetCommandLineArgs()(0), GetType(VeldaLixTests).Assembly.Location, method)) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables(variable) = value
        Using p As Process = Process.Start(psi)
            Dim output As Threading.Tasks.Task(Of String) = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(120000) Then p.Kill()
            exitCode = p.ExitCode
            Return output.Result
        End Using
    End Function

    ' Services > Change (frmSrvChangeLogon): a password and a confirmation that differ are refused
    ' with a message that says so, and the dialog stays open.
    <Fact>
    Public Sub TheLogonChangeRefusesAPasswordUnlikeItsConfirmation()
        Module_AdvSetting.main(New String() {"-"})
        Using frm As New frmSrvChangeLogon("MelranexOCRPro", "ocrservice")
            frm.Show()
            frm.rgLocalAccount.SelectedIndex = 1
            frm.txtPwd.Text = "abc"
            frm.txtConPwd.Text = "xyz"
            frm.btnOK.PerformClick()
            Assert.Equal(New String() {"The password and the confirmation do not match."}, shown.ToArray())
            Assert.Equal(DialogResult.None, frm.DialogResult)
        End Using
    End Sub

    ' Database settings, Change (frmDBChange), Check Connection...: an instance name with a ";"
    ' makes no connection string; that is logged, and no error leaves the link's handler.
    <Fact>
    Public Sub TheDatabaseCheckTakesAnInstanceNameThatMakesNoConnectionString()
        Using frm As New frmDBChange()
            frm.txtInstanceName.Text = "host;x"
            Assert.Null(Record.Exception(Sub() frm.hlSAValidate.ShowBrowser()))
        End Using
    End Sub

    ' Database settings, Change (frmDBChange), Check Connection...: the check logs in as 'sa' with
    ' the password typed in the 'sa' password field, not as the Windows user.
    <Fact>
    Public Sub TheDatabaseCheckLogsInAsSaWithTheTypedPassword()
        Using frm As New frmDBChange()
            frm.txtInstanceName.Text = "localhost,1"
            frm.txtpwd.Text = "wrongpass"
            frm.hlSAValidate.ShowBrowser()
            Dim used As New Data.SqlClient.SqlConnectionStringBuilder(Module_AdvSetting.connectionString)
            Assert.False(used.IntegratedSecurity)
            Assert.Equal(New String() {"sa", "wrongpass"}, New String() {used.UserID, used.Password})
        End Using
    End Sub

    ' Licence: with no activation the trial of this machine counts as over, and keys that break
    ' the key rules are refused.
    <Fact>
    Public Sub TheTrialIsOverAndMadeUpKeysAreRefused()
        Assert.True(Module_AdvSetting.IsTrialPeriodExpired())
        Assert.False(Module_AdvSetting.ValidateKeyDranoLia("ABCDE", "FGHIJ", "KLMNO", "PQRST", "UVWXY"))
        Assert.False(Module_AdvSetting.ValidateKeyDranoLia("ABCD", "FGHIJ", "KLMNO", "PQRST", "UVWXY"))
        Assert.False(Module_AdvSetting.ValidateKeyDranoLia("", "", "", "", ""))
    End Sub

    ' Services tab: the list names the file server and the OCR service; with no such services on
    ' this machine both show as stopped, and no SQL Server row without an instance of its own.
    <Fact>
    Public Sub TheServicesListShowsFileServerAndOcrServiceStopped()
        Module_AdvSetting.blnSQLhandleByUS = False
        Using frm As New frmAdvSetting()
            Dim t As DataTable = frm.TableService()
            Assert.Equal(New String() {"Melranex File Server", "OCR Service"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))).ToArray())
            Assert.All(t.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("Stopped", CStr(r("Status"))))
        End Using
    End Sub

    ' Services tab, Restart on the OCR service row asks the restart question (SR1), not the
    ' stop-all one; answered otherwise than Yes, nothing is restarted.
    <Fact>
    Public Sub RestartingTheOcrServiceAsksTheRestartQuestion()
        Module_AdvSetting.main(New String() {"-"})
        Module_AdvSetting.blnSQLhandleByUS = False
        Using frm As New frmAdvSetting()
            frm.gcServices.DataSource = frm.TableService()
            frm.gvServices.FocusedRowHandle = 1
            GetType(frmAdvSetting).GetMethod("btnRestart_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, New Object() {Nothing, EventArgs.Empty})
            Assert.Equal(New String() {Module_AdvSetting.Message("SR1")}, shown.ToArray())
        End Using
    End Sub

    ' OCR settings: the "OCR imported PDF files" switch is kept in the registry value the OCR
    ' service and the summary read.
    <Fact>
    Public Sub TheOcrPdfSwitchIsSavedInTheRegistry()
        Dim before As Object = DVPro().GetValue("OCRPDFImports")
        Try
            Using frm As New frmAdvSetting()
                frm.ceOCRPDF.Checked = True
                Assert.Equal("True", CStr(DVPro().GetValue("OCRPDFImports")))
                frm.ceOCRPDF.Checked = False
                Assert.Equal("False", CStr(DVPro().GetValue("OCRPDFImports")))
            End Using
        Finally
            If before Is Nothing Then DVPro(True).DeleteValue("OCRPDFImports", False) Else DVPro(True).SetValue("OCRPDFImports", before)
        End Try
    End Sub

    ' OCR summary from the registry: with no OCR activation on this machine the status reads as
    ' a trial.
    <Fact>
    Public Sub TheOcrSummaryShowsTheTrialStatus()
        Using frm As New frmAdvSetting()
            frm.Display_OCR()
            Assert.StartsWith("Trial", frm.OCRStatus.Text)
        End Using
    End Sub

    ' Repository settings, Edit... (frmDocsChange): on a data folder on this machine's own disk
    ' (the install's DocsLocation_Local, read as Sub main reads it) the dialog opens on Local Drive
    ' with the current repository, a path with no backslash.
    <Fact>
    Public Sub TheRepositoryEditorOpensOnTheCurrentLocalRepository()
        Module_AdvSetting.blnLocaNetwork = CBool(DVPro().GetValue("DocsLocation_Local"))
        Using frm As New frmDocsChange()
            frm.Show()
            Application.DoEvents()
            Assert.Equal(0, frm.rgDocsLocation.SelectedIndex)
            Assert.Equal(CStr(DVPro().GetValue("DocsLocation")).TrimEnd("/"c), frm.txtDocsLocation.Text)
        End Using
    End Sub

    ' Repository settings, Edit..., Network share or NAS: a password unlike its reconfirmation is
    ' refused with BR10, a field left empty with ER8, and the dialog stays open.
    <Fact>
    Public Sub TheRepositoryEditorRefusesAShareLogonItCannotUse()
        Module_AdvSetting.main(New String() {"-"})
        Dim share As String = "/tmp/share" & Guid.NewGuid().ToString("N")
        IO.Directory.CreateDirectory(share)
        Try
            Using frm As New frmDocsChange()
                frm.Show()
                frm.rgDocsLocation.SelectedIndex = 1
                frm.txtDocsLocation.Text = share.Replace("/", "\").Insert(0, "\")
                frm.txtDocsUser.Text = "docs"
                frm.txtDocspwd.Text = "abc"
                frm.txtDocsRecpwd.Text = "xyz"
                frm.btnOK.PerformClick()
                frm.txtDocsRecpwd.Text = "abc"
                frm.txtDocsUser.Text = ""
                frm.btnOK.PerformClick()
                Assert.Equal(New String() {"The password and the confirmation do not match.", "Please enter the user name and password."}, shown.ToArray())
                Assert.True(frm.Visible)
            End Using
        Finally
            IO.Directory.Delete(share, True)
        End Try
    End Sub

    ' The notes of the manager and its dialogs come from the forms' resources.
    <Fact>
    Public Sub TheNotesOfTheManagerAndItsDialogsHaveText()
        Using adv As New frmAdvSetting(), docs As New frmDocsChange(), db As New frmDBChange(), logon As New frmSrvChangeLogon("MelranexOCRPro", "ocrservice")
            For Each note As String In New String() {adv.lblSqlinstallbyus.Text, adv.lblP114.Text, docs.lblLocalDrive.Text, db.lblExistInstance.Text, logon.lblDocsNote.Text}
                Assert.False(String.IsNullOrEmpty(note))
            Next
        End Using
    End Sub
End Class
