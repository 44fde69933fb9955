Imports Xunit
Imports Microsoft.Win32
Imports VeldaLix

' 014 VeldaLix, the server manager. Needs the install step's registry key HKLM Software\Melranex\DVPro
' and a display (Xvfb). Its SQL Server jobs are followed through the code, not run here.
Public Class VeldaLixTests
    Implements IDisposable

    ' The program's own message boxes (no WMI under Mono, licence notices) are closed as they open,
    ' while a test of this class runs.
    Private WithEvents closer As New Timer With {.Interval = 200}
    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then f.Close()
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
