' Installer class run by setup custom actions. Install stores encrypted install date, flag and
' version values under a separate LocalMachine key. It then seeds default settings under the DVPro
' key without overwriting existing ones, copies OCR and imaging files into Bin, creates desktop
' and Start Menu shortcuts, and launches the bundled PDF printer setup and a helper. Uninstall
' works roughly in reverse: it stops running instances, deletes scheduled tasks and indexing, runs
' InstallUtil /u and the add-in and shortcut removals, then asks the user through a dialog whether
' to remove data, settings and the database. Both paths depend on appPath, which Applocation must
' set before anything builds a file path. Most steps catch their own exceptions so one failure
' does not stop the rest.
Imports System.IO
Imports System.Diagnostics
Imports System.Security.Cryptography
Imports System.Configuration.Install
Imports System.text
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports GalbeRio

Namespace ZenvaVan
''' <summary>
''' RunInstaller(True) is what lets InstallUtil and setup custom actions find and instantiate this
''' Installer subclass; Install and Uninstall are called on separate instances, so fields set in one
''' are not visible in the other.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class frmInstall
    Inherits System.Configuration.Install.Installer
    ''' <summary>
    ''' True when the ALLUSERS context parameter is non-empty; it is set only in Install and chooses
    ''' between all-users and per-user desktop and Start Menu folders in AddProgramFiles.
    ''' </summary>
    Dim blnAllUser As Boolean
    ''' <summary>
    ''' Install folder with a trailing backslash, filled by Applocation; every "AppPath &amp; name"
    ''' expression refers to this same field because VB names are case-insensitive.
    ''' </summary>
    Private appPath As String
    ''' <summary>
    ''' Desktop folder the shortcut goes to, reused by RemoveProgramfiles for the same derivation on
    ''' uninstall.
    ''' </summary>
    Private deskTop As String
    ''' <summary>
    ''' Programs folder under the Start Menu that holds the application's shortcut subfolder.
    ''' </summary>
    Private startProgram As String
    ''' <summary>
    ''' Win32 shell call that writes a folder path into the StringBuilder and returns an HRESULT,
    ''' where 0 means success; used only by GetAllUsersMenuFolder.
    ''' </summary>
    Private Declare Unicode Function SHGetFolderPath Lib "shfolder.dll" (ByVal owner As IntPtr, ByVal folder As Integer, ByVal token As IntPtr, ByVal flags As Integer, ByVal path As System.Text.StringBuilder) As Integer
#Region " Component Designer generated code "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    'Installer overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from a finalizer,
        ' following the standard dispose pattern.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Installer must always be disposed, whichever branch ran above.
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        '
        'frmInstall
        '
    End Sub


#End Region
    ''' <summary>
    ''' Order matters here: registry state is written first, appPath is resolved before anything
    ''' that builds a path, files and shortcuts come next, and the external setups run last. An
    ''' exception not caught by an inner Try skips every later step.
    ''' </summary>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        Try
            ' In VB, comparing Nothing to "" is True, so a missing ALLUSERS parameter counts as a
            ' per-user install just like an empty one.
            If Context.Parameters("ALLUSERS") = "" Then
                blnAllUser = False
            Else
                blnAllUser = True
            End If
            ' Folder creation failures are swallowed so the registry work below still runs.
            Try
                If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex") Then
                    System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex")
                End If
                If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex") Then
                    System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex")
                End If
                If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\PDF") Then
                    System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\PDF")
                End If

            Catch ex As Exception

            End Try

            ' Product version written by the setup; if the DVPro key or the value is absent, the
            ' NullReferenceException goes to the outer Catch and the whole Install body after this
            ' point is skipped.
            Dim VerVal As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("version")
            Dim InsVal As String
            Dim FqVal As String
            Dim blno As String
            ' Three cases: no SYSDK key (first install), key present but no InstallVer value, or a
            ' previous version recorded. The first two write fresh encrypted date, flag and
            ' version values.
            If Registry.LocalMachine.OpenSubKey("Software\SYSDK") Is Nothing Then

                ' Every Encrypt and Decrypt call in this class passes the same passphrase, salt,
                ' hash name, iteration count, IV and key size, so values written here can be read
                ' back by the Decrypt calls.
                FqVal = Encrypt(Format(Today, "MM/dd/yyyy"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLDATE", FqVal)
                FqVal = Encrypt("FALSE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", FqVal)
                FqVal = Encrypt(VerVal.Trim, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLVER", FqVal)

            ElseIf Registry.LocalMachine.OpenSubKey("Software\SYSDK\", False).GetValue("installver") Is Nothing Then
                FqVal = Encrypt(Format(Today, "MM/dd/yyyy"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLDATE", FqVal)
                FqVal = Encrypt("FALSE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", FqVal)
                FqVal = Encrypt(VerVal.Trim, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLVER", FqVal)

                ' OFLAG is read back and decrypted; unless it decrypts to "THREE", both Opcnt and
                ' OFLAG are reset to fixed pre-encrypted strings.
                blno = Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG")
                blno = Decrypt(blno, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                If blno <> "THREE" Then
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", "eo8Gw3XVF6FT+5c01r380g==")
                    Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", "iN78Js2Rt1r9tDW4XNzxGg==")
                End If

            Else
                ' Upgrade path: the stored version is decrypted and compared with the one the
                ' setup wrote.
                InsVal = Registry.LocalMachine.OpenSubKey("Software\SYSDK", False).GetValue("InstallVer")
                InsVal = Decrypt(InsVal, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                If VerVal.Trim <> InsVal.Trim Then
                    ' VB converts the one-character string to a number for this comparison. For
                    ' example, a stored "3.1" gives "3", and 3 < 4 is true, so the values are
                    ' rewritten and the license keys are cleared. A stored "4.0" leaves everything
                    ' as is. A non-digit first character throws, and the exception goes to the
                    ' outer Catch.
                    If InsVal.Substring(0, 1) < 4 Then
                        FqVal = Encrypt(Format(Today, "MM/dd/yyyy"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                        Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLDATE", FqVal)
                        FqVal = Encrypt("FALSE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                        Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", FqVal)
                        FqVal = Encrypt(VerVal.Trim, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                        Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLVER", FqVal)
                        blno = Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG")
                        blno = Decrypt(blno, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                        If blno <> "THREE" Then
                            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", "eo8Gw3XVF6FT+5c01r380g==")
                            Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", "iN78Js2Rt1r9tDW4XNzxGg==")
                        End If
                        ' On this older-version upgrade the DVPKEY and OCRKEY values are blanked,
                        ' unlike the two fresh-install branches.
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DVPKEY", "")
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRKEY", "")
                    End If
                End If

            End If
            ' Runs in every case, so a machine that never had OFLAG gets it initialised to the
            ' encrypted "ONE".
            If Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG") Is Nothing Then
                FqVal = Encrypt("ONE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", FqVal)
            End If
            Applocation()
            ' The resolved folder is kept in the installer state dictionary under "Path" for later
            ' installer stages.
            stateSaver.Add("Path", appPath)

            OCR_Copy()
            AddProgramFiles()
            ' Only creates the per-user DVPro key if missing; Uninstall later deletes this key
            ' with throwOnMissingSubKey set, which would throw if it did not exist.
            Dim c1 As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro", RegistryKeyPermissionCheck.[Default])

            SetRegistryValue_Current("OPlugins", "0")

            ' The Boolean is converted to the string "True" or "False" by the String parameter;
            ' RemoveProgramfiles later compares that string back to True.
            SetRegistryValue_Local("AllUser", blnAllUser)
            SetRegistryValue_Local("Server", "localhost")
            SetRegistryValue_Local("Zval", "FALSE")
            SetRegistryValue_Local("portno", "")
            SetRegistryValue_Local("DBName", "")
            SetRegistryValue_Local("SQLInstanceName", "")
            SetRegistryValue_Local("DVPKEY", "")
            SetRegistryValue_Local("OCRKEY", "")
            ' Because SetRegistryValue_Local never overwrites, these are defaults for new values
            ' only; a reinstall keeps the user's existing settings.
            SetRegistryValue_Local("Opcnt", "eo8Gw3XVF6FT+5c01r380g==")
            SetRegistryValue_Local("DVPREG", "")
            SetRegistryValue_Local("AppPath", appPath)
            SetRegistryValue_Local("Skin", "iMaginary")
            SetRegistryValue_Local("SP", "")
            SetRegistryValue_Local("BackupLocation", "")
            SetRegistryValue_Local("ContentsIndex", "FALSE")
            SetRegistryValue_Local("DVHandle", "")
            SetRegistryValue_Local("FirstRunDB", "True")
            SetRegistryValue_Local("OCRCPU", "70")
            SetRegistryValue_Local("OCREnd", "06:00")
            SetRegistryValue_Local("OCRPDFImports", "TRUE")
            SetRegistryValue_Local("OCRRunMode", "1")
            SetRegistryValue_Local("OCRService", "True")
            SetRegistryValue_Local("OCRStart", "22:00")
            SetRegistryValue_Local("RestoreLocation", "")
            SetRegistryValue_Local("schBackupFileName", "Melranex Backup")
            SetRegistryValue_Local("schBackupLocation", "")
            SetRegistryValue_Local("SendServiceAlert", "True")
            SetRegistryValue_Local("scheduleBackupLocation", "")
            SetRegistryValue_Local("backupflag", "manual")
            SetRegistryValue_Local("Full_backuplocation", "")
            SetRegistryValue_Local("incrementalCreatedate", "")
            SetRegistryValue_Local("incrementalPathlocation", "")
            SetRegistryValue_Local("lastIncrementalfolderpath", "")

            ' CheckXMLFile runs after the defaults are in place and before the external setups are
            ' launched.
            CheckXMLFile()
            Try
                ' The #appdata# token is passed literally, unexpanded, inside the printer setup's
                ' save-folder argument.
                Dim appdata As String = "#appdata#\Melranex\PDF"
                ' Builds a quoted command line for the bundled printer setup, run silently with no
                ' restart, installed under "appPath\Melranex PDF", with the helper executable as
                ' its action application.
                Dim cmdLine As String = """" & appPath & "novapv.exe""  /PrinterName=""Melranex PDF Pro"" /OEMApplication=""Melranex"" /OEMSaveFolder=""" & appdata & """ /SUPPRESSMSGBOXES /NOCANCEL /NOICONS /NORESTART /VERYSILENT /RegisterName=""Example Software House"" /RegisterKey=""YOUR-NOVAPDF-OEM-REGISTER-KEY"" /Dir=""" & appPath & "Melranex PDF"" /OEMActionApp=""" & appPath & "64bitHelper.exe"" /OEMActionAppArg=S"
                ' Wait=True with timeout -1 blocks the install until the setup process exits.
                Dim results As Integer = Shell(cmdLine, AppWinStyle.Hide, True, -1)
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

            ' Starts the helper with argument "I" without waiting; Uninstall starts the same
            ' helper with "U".
            Try
                Dim cmdLine As String = """" & AppPath & "64bitHelper.exe"""
                System.Diagnostics.Process.Start(cmdLine, "I")
            Catch ex As Exception
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

        Catch ex As Exception
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes RegVal under the LocalMachine DVPro key only when RegName has no value there yet, so
    ''' existing settings survive; it behaves the same as SetRegistryValue_Local. A missing DVPro
    ''' key throws and is only reported when show_error is set.
    ''' </summary>
    Private Sub SetRegistryValue_Current(ByVal RegName As String, ByVal RegVal As String)

        Try
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue(RegName) Is Nothing Then
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue(RegName, RegVal)
            End If
        Catch ex As Exception
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Add-only registry write: GetValue returns Nothing for an absent name, and only then is the
    ''' key reopened writable to set the value.
    ''' </summary>
    Private Sub SetRegistryValue_Local(ByVal RegName As String, ByVal RegVal As String)
        Try
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue(RegName) Is Nothing Then
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue(RegName, RegVal)
            End If
        Catch ex As Exception
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Copies the OCR engine files from Bin into Bin\Bin and several libraries from the install
    ''' root into Bin, overwriting existing copies. CreateDirectory does nothing if the folder
    ''' exists. The first failed copy skips the remaining ones.
    ''' </summary>
    Sub OCR_Copy()
        Try
            Directory.CreateDirectory(appPath & "Bin\Bin")
            File.Copy(appPath & "Bin\TOCR1.gar", appPath & "Bin\Bin\TOCR1.gar", True)
            File.Copy(appPath & "Bin\TOCR1.n3s", appPath & "Bin\Bin\TOCR1.n3s", True)
            File.Copy(appPath & "Bin\TOCR1.qnp", appPath & "Bin\Bin\TOCR1.qnp", True)
            File.Copy(appPath & "Bin\TOCR1.teh", appPath & "Bin\Bin\TOCR1.teh", True)
            File.Copy(appPath & "Bin\TOCRR.ini", appPath & "Bin\Bin\TOCRR.ini", True)
            File.Copy(appPath & "Bin\TOCRRdll.dll", appPath & "Bin\Bin\TOCRRdll.dll", True)
            File.Copy(appPath & "Bin\TOCRRService.exe", appPath & "Bin\Bin\TOCRRService.exe", True)
            File.Copy(appPath & "DBOperation.dll", appPath & "Bin\DBOperation.dll", True)
            File.Copy(appPath & "GdPicture.NET.dll", appPath & "Bin\GdPicture.NET.dll", True)
            File.Copy(appPath & "GdPicture.NET.image.gdimgplug.dll", appPath & "Bin\GdPicture.NET.image.gdimgplug.dll", True)
            File.Copy(appPath & "GdPicture.NET.pdf.gdpdfplug.dll", appPath & "Bin\GdPicture.NET.pdf.gdpdfplug.dll", True)
            File.Copy(appPath & "GalbeRio.dll", appPath & "Bin\GalbeRio.dll", True)
            Application.DoEvents()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Uses shell folder id 22 with a MAX_PATH-sized buffer; callers append "\Programs" to the
    ''' result.
    ''' </summary>
    Private Shared Function GetAllUsersMenuFolder() As String
        Dim path As StringBuilder = New StringBuilder(260)
        ' Flags 0 and a null token request the path for the current folder location without
        ' impersonation.
        Dim result As Integer = SHGetFolderPath(IntPtr.Zero, 22, IntPtr.Zero, 0, path)

        If result = 0 Then
            Return path.ToString()
        Else
            ' Obtain default value in case of call failure
            Return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
        End If
    End Function
    ''' <summary>
    ''' Creates the desktop shortcut and a Start Menu subfolder with four shortcuts, choosing
    ''' all-users or per-user folders from blnAllUser. Any exception outside the inner Trys ends the
    ''' method and skips the remaining shortcuts.
    ''' </summary>
    Sub AddProgramFiles()
        Try
            Try
                ' The scripting host control is first unregistered and then registered again,
                ' silently, using the regsvr32 copy in the install folder, so the WshShellClass
                ' objects created below and in ShortCut have a registered COM class. Failures are
                ' ignored.
                Dim cmdLine As String = """" & AppPath & "regsvr32.exe"" /u /s """ & AppPath & "wshom.ocx"""
                Dim results As Integer = Shell(cmdLine, AppWinStyle.Hide, True, -1)

                cmdLine = """" & AppPath & "regsvr32.exe"" /s """ & AppPath & "wshom.ocx"""
                results = Shell(cmdLine, AppWinStyle.Hide, True, -1)
            Catch ex As Exception

            End Try

            If blnAllUser Then
                Try
                    Dim items As IWshRuntimeLibrary.WshShellClass = New IWshRuntimeLibrary.WshShellClass
                    ' If creating the shell object fails, deskTop keeps its previous value, which
                    ' may be Nothing; the LastIndexOf below would then throw into the outer Catch.
                    deskTop = items.SpecialFolders.Item("Desktop").ToString
                Catch ex As Exception

                End Try
                deskTop = deskTop.Substring(0, deskTop.LastIndexOf("\"))
                deskTop = deskTop.Substring(0, deskTop.LastIndexOf("\") + 1) & "All Users\Desktop"
                ShortCut(deskTop & "\" & "Melranex Professional.lnk", AppPath & "dvPro.exe")
            Else
                deskTop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                ShortCut(deskTop & "\" & "Melranex Professional.lnk", AppPath & "dvPro.exe")
            End If

            If blnAllUser Then
                startProgram = GetAllUsersMenuFolder()
                startProgram = startProgram & "\Programs"
                Directory.CreateDirectory(startProgram & "\Melranex Professional")
                ShortCut(startProgram & "\Melranex Professional\Melranex Professional.lnk", AppPath & "dvPro.exe")
                ' Help and web shortcuts get an explicit icon; the executable shortcuts take their
                ' icon from the target.
                ShortCut(startProgram & "\Melranex Professional\ZenvaVan Help.lnk", "http://www.melranex.example/redir/dvp/OnlineHelp-Pro.html", AppPath & "help.ico")
                ShortCut(startProgram & "\Melranex Professional\Melranex on the Web.lnk", AppPath & "Melranex.url", AppPath & "favicon.ico")
                ShortCut(startProgram & "\Melranex Professional\Advanced Settings.lnk", AppPath & "belreVan.exe")
            Else
                ' The folder is created before any shortcut is saved into it, since ShortCut does
                ' not create parent folders.
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Melranex Professional")
                startProgram = Environment.GetFolderPath(Environment.SpecialFolder.Programs)
                ShortCut(startProgram & "\Melranex Professional\Melranex Professional.lnk", AppPath & "dvPro.exe")
                ShortCut(startProgram & "\Melranex Professional\ZenvaVan Help.lnk", "http://www.melranex.example/redir/dvp/OnlineHelp-Pro.html", AppPath & "help.ico")
                ShortCut(startProgram & "\Melranex Professional\Melranex on the Web.lnk", AppPath & "Melranex.url", AppPath & "favicon.ico")
                ShortCut(startProgram & "\Melranex Professional\Advanced Settings.lnk", AppPath & "belreVan.exe")
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Everything runs inside an outer Try with an empty Catch, so Uninstall never throws back to
    ''' the installer. appPath is recomputed here because this instance never ran Install.
    ''' </summary>
    Public Overrides Sub Uninstall(savedState As System.Collections.IDictionary)
        Try
            Try
                ' objMain is closed here if it is still loaded in this process, and then every
                ' process named dvPro is killed. Errors here are ignored.
                If Not objMain Is Nothing Then
                    objMain.Visible = False
                    objMain.dvNotify.Visible = False
                    objMain.Dispose()
                End If

                For Each tProcess As Process In Process.GetProcessesByName("dvPro")
                    tProcess.Kill()
                    tProcess.Dispose()
                Next

            Catch ex As Exception

            End Try
            Applocation()
            Try
                ' Removes the two scheduled backup tasks by name; a missing task or scheduler
                ' error is ignored.
                Dim defaultScheduler As New TaskScheduler.ScheduledTasks
                defaultScheduler.DeleteTask("ZenvaVan Full Backup")
                defaultScheduler.DeleteTask("ZenvaVan Incremental Backup")
            Catch e As Exception

            End Try
            Try
                Dim objIndex As New ClsIndexing
                ' Indexing is removed for the Docs folder under strDocsLocation, and
                ' DonotPromptIdx is then set in the DVPro key.
                objIndex.RemoveIndexing(strDocsLocation & "\Docs")
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", True)
            Catch ex As Exception
            End Try
            Try
                ' Starts the helper with "U", the counterpart of the "I" call in Install, without
                ' waiting for it.
                Dim cmdLine As String = """" & AppPath & "64bitHelper.exe"""
                System.Diagnostics.Process.Start(cmdLine, "U")
            Catch ex As Exception

            End Try
            Dim Params As String
            ' InstallUtil /u runs the uninstall installers inside the server and OCR executables,
            ' passing a /name context parameter to each; both calls wait for completion.
            Params = """" & AppPath & "InstallUtil.exe"" /u """ & AppPath & "dvProserver.exe"" /name=DranoLiaileServer"
            Dim results As Integer = Shell(Params, AppWinStyle.Hide, True, -1)
            Params = """" & AppPath & "InstallUtil.exe"" /u """ & AppPath & "Bin\dvOCRPro.exe"" /name=MelranexOCRPro"
            results = Shell(Params, AppWinStyle.Hide, True, -1)

            Try
                ' Silently runs the printer's uninstaller from the folder the Install setup used,
                ' then deletes the setup executable and the per-user PDF folder Install created.
                Params = """" & AppPath & "Melranex PDF\unins000.exe"" /SUPPRESSMSGBOXES /SILENT /NORESTART /VERYSILENT"
                results = Shell(Params, AppWinStyle.Hide, True, -1)
                If IO.File.Exists(AppPath & "novapv.exe") Then
                    IO.File.Delete(AppPath & "novapv.exe")
                End If
                Dim avppath1 As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\PDF"
                If IO.Directory.Exists(avppath1) Then
                    IO.Directory.Delete(avppath1, True)
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
            End Try


            ' This call order matters. RemoveMelranexLog already deletes the AppData folder, so
            ' the later AppData deletion usually finds nothing.
            UnregisterAddin()
            RemoveProgramfiles()
            RemoveMelranexLog()

            Dim exactpath As String
            Dim blnInstallDb As Boolean
            Dim tempPth As String = Nothing

            ' This block reads the InstallDBbyUs flag, optionally disconnects database sessions,
            ' and then asks the user how much to remove.
            Try
                Application.DoEvents()
                'Connect to Db
                blnInstallDb = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")

                ' GetValue returns Nothing when the value is absent, which converts to False, so
                ' srvconnection only runs when the flag is set.
                If blnInstallDb = True Then
                    srvconnection()
                End If

                ' A 1x1 fully transparent, topmost form placed past the bottom-right corner of the
                ' virtual screen serves as an invisible owner, so the dialog appears in front of
                ' the installer's window.
                Dim objForm2 As New Form
                objForm2.Size = New Size(1, 1)
                objForm2.StartPosition = FormStartPosition.CenterScreen

                Dim sz As Rectangle = SystemInformation.VirtualScreen
                objForm2.Location = New Point(sz.Right + 10, sz.Bottom + 10)
                objForm2.ControlBox = False
                objForm2.ShowInTaskbar = False
                objForm2.Opacity = 0

                objForm2.Show()
                objForm2.Focus()
                objForm2.BringToFront()
                objForm2.TopMost = True
                Dim objUninstall As New frmUninstaller

                objUninstall.TopMost = True
                objUninstall.Activate()
                objUninstall.Focus()
                ' Only an OK result acts: selection 0 removes nothing more, and selection 1
                ' optionally deletes the documents folder, stages the database uninstall and
                ' deletes the settings keys.
                If objUninstall.ShowDialog(objForm2) = Windows.Forms.DialogResult.OK Then
                    objUninstall.Visible = False
                    objForm2.Dispose()
                    If objUninstall.rgUnistall.SelectedIndex = 0 Then
                    ElseIf objUninstall.rgUnistall.SelectedIndex = 1 Then
                        If objUninstall.ceRemoveData.Checked = True Then
                            exactpath = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
                            If Directory.Exists(exactpath) Then
                                DeleteFolder(exactpath)
                            End If
                        End If
                        ' The database setup and post-uninstaller are copied to %TEMP%\Melranex so
                        ' they still exist after the install folder is removed; the
                        ' post-uninstaller is launched from there at the end.
                        If blnInstallDb = True Then
                            tempPth = System.IO.Path.GetTempPath
                            Directory.CreateDirectory(tempPth & "\Melranex")
                            ' The bitness-specific SQL Express package is preferred and deleted
                            ' from the install folder after copying; if it is absent, the generic
                            ' SQLEXPR.EXE is copied instead.
                            If is64Bit() Then
                                If File.Exists(AppPath & "SQLEXPR_x64_ENU.EXE") Then
                                    My.Computer.FileSystem.CopyFile(AppPath & "SQLEXPR_x64_ENU.EXE", tempPth & "\Melranex\" & "SQLEXPR_x64_ENU.EXE", True)
                                    File.Delete(AppPath & "SQLEXPR_x64_ENU.EXE")
                                Else
                                    My.Computer.FileSystem.CopyFile(AppPath & "SQLEXPR.EXE", tempPth & "\Melranex\" & "SQLEXPR.EXE", True)
                                End If
                            Else
                                If File.Exists(AppPath & "SQLEXPR32_x86_ENU.EXE") Then
                                    My.Computer.FileSystem.CopyFile(AppPath & "SQLEXPR32_x86_ENU.EXE", tempPth & "\Melranex\" & "SQLEXPR32_x86_ENU.EXE", True)
                                    File.Delete(AppPath & "SQLEXPR32_x86_ENU.EXE")
                                Else
                                    My.Computer.FileSystem.CopyFile(AppPath & "SQLEXPR.EXE", tempPth & "\Melranex\" & "SQLEXPR.EXE", True)

                                End If

                            End If

                            My.Computer.FileSystem.CopyFile(AppPath & "PostUninstaller.exe", tempPth & "\Melranex\" & "PostUninstaller.EXE", True)
                            ' The generic package is deleted in every branch; File.Delete does not
                            ' throw when the file is absent.
                            File.Delete(AppPath & "SQLEXPR.EXE")
                        End If
                        If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex") Then
                            IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex", True)
                        End If
                        ' DeleteSubKey with throwOnMissingSubKey True throws if the key is missing
                        ' or has subkeys; the exception goes to the Catch below and skips the form
                        ' disposal and Bin deletion.
                        Registry.LocalMachine.DeleteSubKey("Software\Melranex\DVPro", True)
                        Registry.CurrentUser.DeleteSubKey("Software\Melranex\DVPro", True)

                    End If
                End If


                Application.DoEvents()
                objUninstall.Dispose()
                objForm2.Dispose()
                ' appPath already ends with a backslash, so this path contains a doubled
                ' separator, which Windows path handling accepts.
                DeleteFolder(AppPath & "\bin")

            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
            ' Runs whether or not the block above failed.
            DelProrgramLogsFile()
            If blnInstallDb Then
                ' tempPth is set only when the full-removal branch ran with blnInstallDb; a start
                ' failure here is swallowed by the outer Catch.
                Process.Start(tempPth & "\Melranex\PostUninstaller.EXE", "S")
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Removes the Melranex folders under both the per-user and the common AppData. Errors are
    ''' ignored.
    ''' </summary>
    Sub RemoveMelranexLog()
        Try
            If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex") Then
                System.IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex", True)
            End If

            If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex") Then
                System.IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Melranex", True)
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds an integrated-security connection string from SQLInstanceName and DBName in the DVPro
    ''' key. If SMO finds the database, it ends all of that database's sessions, and then it clears
    ''' the connection pool so no pooled connection keeps a session open. Errors go to the server
    ''' log.
    ''' </summary>
    Private Sub srvconnection()
        Try
            sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("SQLInstanceName")
            dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("DBName")
            Dim connMD1 As String = "Data Source=" + sqlInstanceName + ";Initial Catalog=" + dbName + ";" + "Integrated Security=True"
            Using SqlConnectionMD1 As New System.Data.SqlClient.SqlConnection(connMD1)
            Dim sc1 As New Microsoft.SqlServer.Management.Common.ServerConnection(SqlConnectionMD1)
            Dim serverMD1 As New Microsoft.SqlServer.Management.Smo.Server(sc1)
            Dim dbck1 As Microsoft.SqlServer.Management.Smo.Database = serverMD1.Databases(dbName)


            If dbck1 IsNot Nothing Then
                serverMD1.KillAllProcesses(dbName)
            End If
            System.Data.SqlClient.SqlConnection.ClearPool(SqlConnectionMD1)
            End Using

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes *.log and then *.InstallLog files directly in the install folder; each file is
    ''' deleted in its own Try, so a locked file does not stop the rest.
    ''' </summary>
    Sub DelProrgramLogsFile()
        Try
            Dim dirinfo1 As IO.DirectoryInfo
            Dim infoFiles1 As IO.FileInfo()
            Dim infoFile1 As IO.FileInfo
            dirinfo1 = New IO.DirectoryInfo(AppPath)

            infoFiles1 = dirinfo1.GetFiles("*.log")
            For Each infoFile1 In infoFiles1
                Try
                    IO.File.Delete(infoFile1.FullName)
                Catch ex As Exception

                End Try
            Next

            infoFiles1 = dirinfo1.GetFiles("*.InstallLog")
            For Each infoFile1 In infoFiles1
                Try
                    IO.File.Delete(infoFile1.FullName)
                Catch
                End Try
            Next

            dirinfo1 = Nothing
        Catch ex As Exception
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The stored AllUser string "True" converts to True for the comparison; an absent value is
    ''' Nothing, which gives False. The per-user desktop shortcut and Start Menu folder are removed
    ''' in every case.
    ''' </summary>
    Sub RemoveProgramfiles()
        Try
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("AllUser") = True Then
                Try
                    Dim items As IWshRuntimeLibrary.WshShellClass = New IWshRuntimeLibrary.WshShellClass
                    deskTop = items.SpecialFolders.Item("Desktop").ToString
                Catch ex As Exception

                End Try
                ' The same all-users desktop derivation as in AddProgramFiles, so the path matches
                ' where the shortcut was created.
                deskTop = deskTop.Substring(0, deskTop.LastIndexOf("\"))
                deskTop = deskTop.Substring(0, deskTop.LastIndexOf("\") + 1) & "All Users\Desktop"
                ShortcutDelete(deskTop & "\" & "Melranex Professional.lnk")
                ' The common Start Menu Programs folder is found the same way as in AddProgramFiles.
                startProgram = GetAllUsersMenuFolder()
                startProgram = startProgram & "\Programs"
                StartupProgramDelete(startProgram & "\Melranex Professional")
            End If
            ShortcutDelete(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & "Melranex Professional.lnk")
            StartupProgramDelete(Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Melranex Professional")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Silently uninstalls the four Office add-in manifests, waiting for each, and then deletes
    ''' their per-user add-in registry trees. DeleteSubKeyTree throws for a missing key, so the
    ''' first missing tree skips the ones after it.
    ''' </summary>
    Private Sub UnregisterAddin()
        Try
            Dim results As Integer
            Dim Params As String

            Params = """" & AppPath & "VSTOInstaller.exe"" /s /u """ & AppPath & "DVProExcel.vsto"""
            results = Shell(Params, AppWinStyle.Hide, True, -1)
            Params = """" & AppPath & "VSTOInstaller.exe"" /s /u """ & AppPath & "DVProOutlook.vsto"""
            results = Shell(Params, AppWinStyle.Hide, True, -1)
            Params = """" & AppPath & "VSTOInstaller.exe"" /s /u """ & AppPath & "DVProWord.vsto"""
            results = Shell(Params, AppWinStyle.Hide, True, -1)
            Params = """" & AppPath & "VSTOInstaller.exe"" /s /u """ & AppPath & "DVProPowerPoint.vsto"""
            results = Shell(Params, AppWinStyle.Hide, True, -1)

            Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Office\excel\Addins\ZenvaVan.Addins")
            Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Office\Word\Addins\ZenvaVan.Addins")
            Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Office\PowerPoint\Addins\ZenvaVan.Addins")
            Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Office\Outlook\Addins\ZenvaVan.Addins")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Existence is checked first so a shortcut that is already gone is not treated as an error.
    ''' </summary>
    Private Sub ShortcutDelete(ByVal fileName As String)
        Try


            If File.Exists(fileName) Then
                File.Delete(fileName)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the shortcut folder recursively with everything in it.
    ''' </summary>
    Private Sub StartupProgramDelete(ByVal dirName As String)
        Try
            If System.IO.Directory.Exists(dirName) Then
                System.IO.Directory.Delete(dirName, True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' An existing file at destPath is left untouched, so reinstalling never replaces a shortcut.
    ''' The icon is set only when iconPath is given; otherwise the shortcut shows the target's icon.
    ''' </summary>
    Private Sub ShortCut(ByVal destPath As String, ByVal targetFile As String, Optional ByVal iconPath As String = Nothing)
        Dim shell As IWshRuntimeLibrary.WshShellClass = Nothing
        Try
            If Not System.IO.File.Exists(destPath) Then
                Dim link As IWshRuntimeLibrary.IWshShortcut
                shell = New IWshRuntimeLibrary.WshShellClass
                link = shell.CreateShortcut(destPath)
                With link
                    .TargetPath = targetFile
                    .Description = "Melranex Professional"
                    If Not (iconPath Is Nothing) Then .IconLocation = iconPath
                    .Save()
                End With
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Dropping the reference lets the COM wrapper be collected; it does not release the
            ' COM object immediately.
            shell = Nothing
        End Try


    End Sub
    ''' <summary>
    ''' Takes the location of this assembly and changes its letter case with StrConv, which Windows
    ''' paths ignore. It then keeps only the directory plus a trailing backslash, so "...\Setup.dll"
    ''' becomes "...\" and callers can append file names directly.
    ''' </summary>
    Sub Applocation()
        Try
            appPath = System.Reflection.Assembly.GetExecutingAssembly().Location
            appPath = StrConv(appPath, vbProperCase)
            appPath = Path.GetDirectoryName(appPath) & "\"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    Private Sub RegisterAddins(ByVal LocalOrCurrent As Boolean)

    End Sub
End Class
End Namespace
