Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports System.ServiceProcess
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports DevExpress.UserSkins
Imports DevExpress.BonusSkins
Imports DevExpress.Skins
Imports DBOperation
Imports GalbeRio
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.Win32
Imports System.Diagnostics
Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports GdPicture

''' <summary>
''' Process-wide state and helpers for the settings tool. Registry-loaded settings, service
''' controllers and the database object live in module fields, and most methods read or overwrite
''' those fields instead of taking parameters, so the order in which main calls them matters.
''' </summary>
Module Module_AdvSetting

    ''' <summary>
    ''' Main settings form. main creates it before any branch runs, and LoadApplicationIcon uses its
    ''' type to find the embedded icon, so it must exist before that method is called.
    ''' </summary>
    Public objSerMan As frmAdvSetting
    ''' <summary>
    ''' Selects which services Start_Service and Stop_Service act on. Values run from FileServer=1
    ''' to All=5, and Misc_Service has an empty case in both methods, so passing it does nothing
    ''' beyond the shared steps before and after the Select.
    ''' </summary>
    Public Enum Service As Integer
        FileServer = 1
        OCRService
        Misc_Service
        SQL_Server
        All

    End Enum

    ''' <summary>
    ''' Controller for the OCR service, created by CreateServicesObject. It stays Nothing until that
    ''' call, so Start_Service and Stop_Service need CreateServicesObject to have run first.
    ''' </summary>
    Public docsOCR As ServiceController
    ''' <summary>
    ''' Mirrors the InstallDBbyUs registry value. When False, every SQL service start, stop and
    ''' database-object rebuild in Start_Service and Stop_Service is skipped, and chkServices
    ''' reports SQL as running.
    ''' </summary>
    Public blnSQLhandleByUS As Boolean
    Public Const TRIAL_USER As Integer = 3
    ''' <summary>
    ''' Processor ID filled by GetCpuid. IsRegister and UserCount pass it as the pass phrase to
    ''' Decrypt, so it must be filled before either runs, or the stored license key will not
    ''' decrypt.
    ''' </summary>
    Public CpuId As String
    ''' <summary>
    ''' Days left in the trial window, written by IsTrialPeriodExpired as the day difference between
    ''' today and the install date plus 30.
    ''' </summary>
    Public leftDays As Short
    ''' <summary>
    ''' Connection modes. main assigns Logoff to the String field strConnectMode, so that field
    ''' holds the enum value converted to text.
    ''' </summary>
    Public Enum ConnMode As Integer
        Connect = 1
        Disconnect
        Logoff
    End Enum

    ''' <summary>
    ''' Server and instance name from the SQLInstanceName registry value. Several methods re-read it
    ''' before use, and it is the Data Source of every connection string built here.
    ''' </summary>
    Public sqlInstanceName As String
    Public docsFileServer As ServiceController
    Public docsSQL As ServiceController
    Public docsOCRSB As ServiceController
    Public RepoLocation As String
    ''' <summary>
    ''' IsRegister checks this after decrypting the license key; when it is True, IsRegister shows
    ''' message LC5 and reports the machine as unregistered.
    ''' </summary>
    Public blnDecrypt As Boolean = False
    ''' <summary>
    ''' Set True by IsTrialPeriodExpired when trial days remain, and by IsRegister whenever no
    ''' license key is stored, whether or not the trial has expired.
    ''' </summary>
    Public blnTrail As Boolean = False
    Public strEncryptedKey As String = ""
    Public strDecryptedKey As String = ""
    ''' <summary>
    ''' Licensed user count filled by UserCount from digits taken out of the decrypted key. It is
    ''' reset to 0 first, so a failure part-way leaves 0 or a partial value.
    ''' </summary>
    Public strNoOfUsers As Short = 0
    Public strDocsLocation As String      ' Drive Letter Combined With Path of Docs Directory
    ''' <summary>
    ''' Read from DocsLocation_Local: True means local storage. False makes main load and decrypt
    ''' DSuser and DSpwd, and makes dbAtach use sp_attach_db instead of the SMO attach.
    ''' </summary>
    Public blnLocaNetwork As Boolean      ' Local or Network Drive
    Public DSuser As String              ' Domain Server Username Incase Drive is on Netowkr 
    Public DSpwd As String               ' Domain Server Password Incase Drive is on Netowkr 

    ''' <summary>
    ''' Integrated-security connection string to dbName on sqlInstanceName. Start_Service and
    ''' checkSQL_FileServer rebuild it from the current fields before creating objDB, so changes to
    ''' either field take effect only after one of those calls.
    ''' </summary>
    Public connectionString As String
    Public dbPwd As String
    Public dbName As String
    Public blnSilent As Boolean

    ''' <summary>
    ''' Shared database wrapper. Start_Service and checkSQL_FileServer replace it, and Stop_Service
    ''' may dispose it. clearConnection, GetPath and copyDirectory query through it, so those calls
    ''' cannot run their queries when it is Nothing.
    ''' </summary>
    Public objDB As clsSQLDBOperation
    Public strConnectMode As String
    ''' <summary>
    ''' Cursor saved by WaitCursor and put back by DefaultCursorSB. Calling DefaultCursorSB without
    ''' a prior WaitCursor restores whatever was saved last, or Nothing.
    ''' </summary>
    Private curCursor As Cursor

    ''' <summary>
    ''' Message catalog loaded by main from the embedded Message.xml. Message looks up texts by
    ''' element name, so nothing can show a catalog message before main has loaded it.
    ''' </summary>
    Public xmldoc As New System.Xml.XmlDocument

    Public msgForm As XtraMessageBox
    Public newImage As System.Drawing.Icon

    Public strSkinName As String

    ''' <summary>
    ''' Name of a folder kept beside the live data folder. When main or the D mode finds it at
    ''' startup, it replaces the live data folder by rename.
    ''' </summary>
    Public safepoint_foldername As String = "DVPro Data_org"
    Public blnGotoDBempyfuncion As Boolean = False

    Public ImageFileName() As String = {"Up.png", "Down.png", "Plus.png", "Minus.png"}
    Public Const NoofImg As Integer = 4
    ''' <summary>
    ''' VB array declarations give the upper bound, so ImageCollection(NoofImg) has indices 0 to 4:
    ''' five slots for the four names above.
    ''' </summary>
    Public ImageCollection(NoofImg) As Bitmap

    ''' <summary>
    ''' Sticky failure flag for copyDirectory. Once set, every later copyDirectory call returns True
    ''' at once without copying, until something resets it to False.
    ''' </summary>
    Public blnCopyRepException As Boolean
    ''' <summary>
    ''' Client process started by the O branch of main after the settings form closes and
    ''' checkSQL_FileServer passes.
    ''' </summary>
    Public main_Process As Process
    Public xmlMessage As New System.Xml.XmlDocument
    Public blnScheduleProcess As Boolean = False

    ''' <summary>
    ''' Win32 working-set call. OptimizeMemory passes -1 for both limits, which asks Windows to trim
    ''' as much of this process's working set as it can.
    ''' </summary>
    Public Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (
   ByVal procHandle As IntPtr,
   ByVal min As Int32,
   ByVal max As Int32) As Boolean
    ''' <summary>
    ''' GdPicture objects shared by CreateThumbnailNew and ReleaseGDPImage. m_main_Img holds the
    ''' current image handle between the two, so thumbnail calls must not overlap.
    ''' </summary>
    Private oGdPictureImaging As New GdPicture.GdPictureImaging
    Private oGDPViewver As New GdPicture.GdViewer

    <DllImport("user32.dll", EntryPoint:="DestroyIcon")>
    Public Function DestroyIcon(ByVal hIcon As System.IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Entry point. It loads messages, icon and skins and builds the settings form, then branches
    ''' on the first argument (S, D, L, P, A, C, R or O) or, with no argument, runs the interactive
    ''' startup. Most branches finish with End, which terminates the process at once.
    ''' </summary>
    Sub main(ByVal cmdPara() As String)
        Try
            ' The Type overload of GetManifestResourceStream scopes the resource name by that
            ' type's namespace. If the resource is missing, the stream is Nothing and the
            ' resulting exception drops to the outer Catch, so no form is shown.
            xmldoc.Load(New StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(Module_AdvSetting), "Message.xml")))


            newImage = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(Module_AdvSetting), "AppIcon.ico"))

            ' Skin libraries are registered before any form is created, so the skin name read from
            ' the registry below can be resolved when it is applied.
            OfficeSkins.Register()

            BonusSkins.Register()

            DevExpress.Skins.SkinManager.EnableFormSkins()


            System.Windows.Forms.Application.EnableVisualStyles()


            ' If the application's registry key is absent, OpenSubKey returns Nothing and GetValue
            ' throws. The outer Catch logs it and main returns without opening any window.
            strSkinName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("Skin")

            objSerMan = New frmAdvSetting()
            objSerMan.DefaultLookAndFeel1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            objSerMan.DefaultLookAndFeel1.LookAndFeel.SkinName = strSkinName
            objSerMan.DefaultLookAndFeel1.LookAndFeel.UseDefaultLookAndFeel = True
            objSerMan.DefaultLookAndFeel1.LookAndFeel.UseWindowsXPTheme = False
            If (cmdPara.Length > 0) Then


                ' Setup path. frmSetup is shown when the dedicated SQL service is missing or
                ' required registry values are empty, and Cancel ends the process. CreateServices
                ' runs only when both checks pass, and it relies on strDocsLocation, which
                ' CheckMelranexRegitryEntries has just loaded.
                If (cmdPara(0) = "S") Then  ' CALLED FROM SETUP FOR INSTALL CREATION OF SERVICES AND STARTING

                    If Not Module_AdvSetting.checkSQLServiceExists Then
                        Dim ob As New frmSetup()
                        If ob.ShowDialog = DialogResult.Cancel Then
                            ob.Dispose()
                            End
                        End If
                    ElseIf Not Module_AdvSetting.CheckMelranexRegitryEntries() Then

                        Dim ob As New frmSetup()
                        If ob.ShowDialog = DialogResult.Cancel Then
                            ob.Dispose()
                            End
                        End If
                    Else
                        CreateServices()
                    End If
                    ' Controllers must exist before Start_Service, which starts SQL, then the file
                    ' server, then OCR.
                    CreateServicesObject()

                    Start_Service(Service.All, True)

                ElseIf (cmdPara(0) = "D") Then  'CALLED FROM SETUP FOR CHANGING SUST TO PROT
                    ' Restore path: swaps the saved copy folder back in place of the live data
                    ' folder, then ends.
                    CreateServicesObject()

                    'To change it back to sust later after uninstall is performed
                    sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
                    strDocsLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
                    dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
                    ' Cuts the path after its last backslash to get the parent folder with a
                    ' trailing separator. For a DocsLocation of D:\Data\Repo this yields D:\Data\,
                    ' and the saved copy is looked for at D:\Data\ plus safepoint_foldername.
                    strdocslocation_drive = Module_AdvSetting.strDocsLocation.Substring(0, strDocsLocation.LastIndexOf("\") + 1)


                    ' If the saved copy has a DB folder but no dbName.mdf, the process ends here
                    ' and the live folder stays untouched. A copy without a DB folder is still
                    ' restored.
                    If Directory.Exists(strdocslocation_drive + safepoint_foldername) Then
                        If Directory.Exists(strdocslocation_drive + safepoint_foldername + "\DB") Then
                            If Not File.Exists(strdocslocation_drive & safepoint_foldername & "\DB\" & dbName & ".mdf") Then
                                End
                            End If
                        End If
                        ' All services are stopped before the live folder is deleted and the saved
                        ' copy renamed into its place, so none of them is running during the swap.
                        Stop_Service(Service.All, True)
                        If Directory.Exists(strdocslocation_drive + "\" + "DVPro Data") Then
                            Directory.Delete(strdocslocation_drive + "\" + "DVPro Data", True)
                        End If
                        ' RenameDirectory takes only the new name, not a path, so the copy stays
                        ' in the same parent folder.
                        My.Computer.FileSystem.RenameDirectory(strdocslocation_drive & "\" & safepoint_foldername, "DVPro Data")
                    End If

                    End

                ElseIf (cmdPara(0) = "L") Then  'CALLED FROM SETUP FOR LICENSING
                    ' Licensing path: loads the processor ID and database settings, then shows
                    ' activation. OK restarts all services; any other result stops them, kills
                    ' running client processes and ends.
                    CreateServicesObject()
                    CpuId = GetCpuid()
                    blnSQLhandleByUS = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")
                    dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
                    sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")

                    Dim ob As New frmActivation("S")
                    If ob.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Stop_Service(Service.All, True)
                        Start_Service(Service.All, True)
                    Else
                        Stop_Service(Service.All, True)
                        Try
                            Dim p As Process
                            ' GetProcessesByName matches the process name without the .exe
                            ' extension. Errors while killing are ignored, so the branch still
                            ' ends.
                            For Each p In Process.GetProcessesByName("dvPro")
                                p.Kill()
                                p.Dispose()
                            Next p
                        Catch ex As Exception

                        End Try

                        ob.Dispose()
                        End
                    End If

                    ob.Dispose()
                    End

                ElseIf (cmdPara(0) = "P") Then  'CALLED FROM SETUP TO CHNAGE SA PWD WHEN SQL INSTANCE IS BY US
                    CreateServicesObject()
                    ' With objDB cleared, Stop_Service below has nothing to dispose, and its
                    ' clearConnection call fails on the missing object and only logs.
                    objDB = Nothing

                    Dim ob As New frmChangeSapwd()
                    ' Cancel ends the process before any service is touched; any other result
                    ' restarts all services.
                    If ob.ShowDialog = DialogResult.Cancel Then
                        ob.Dispose()
                        End
                    End If
                    Stop_Service(Service.All)
                    Start_Service(Service.All, True)
                ElseIf (cmdPara(0) = "A") Then  ' ONLY RUN BEFORE UNINSTALL TO STOP SQL DB AND ATTACH IT TO SQL SO THAT IT CAN BE SAVED
                    CreateServicesObject()
                    blnSQLhandleByUS = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")
                    dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
                    sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")

                    ' Only a database instance installed by this setup is detached and reattached
                    ' from DocsLocation. dbDetach(False) swallows errors, so a database that is
                    ' not attached does not block the attach. A failed attach ends the process
                    ' before SQL is restarted.
                    If (blnSQLhandleByUS) Then
                        strDbatachPath = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
                        dbDetach(False)
                        ' blnLocaNetwork is not loaded in this branch, so it keeps its default
                        ' False and dbAtach takes the sp_attach_db path.
                        blnDbatach = dbAtach(strDbatachPath)
                        If Not blnDbatach Then
                            End
                        End If
                        Stop_Service(Service.SQL_Server)
                        Start_Service(Service.SQL_Server, True)


                    End If


                ElseIf (cmdPara(0) = "C") Then
                    ' Create path: installs the Windows services, reloads settings, builds
                    ' controllers and starts everything, then ends.
                    CreateServices()

                    blnSQLhandleByUS = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")
                    dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
                    sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")

                    CreateServicesObject()
                    sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
                    Start_Service(Service.All, True)
                    End

                ElseIf (cmdPara(0) = "R") Then  'CALLED FROM SETUP Repair.Need to get the latest servername for db in registry
                    blnSQLhandleByUS = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")
                    dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
                    sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
                    ' Settings are reloaded from the registry before controllers are built, so the
                    ' connection string that Start_Service builds uses the current instance and
                    ' database names.
                    CreateServicesObject()
                    Start_Service(Service.All, True)
                    End


                ElseIf cmdPara(0) = "O" Then

                    ' Logoff/reconnect path. A wait dialog covers the stop, reload and restart
                    ' steps, and running client processes are killed first, ignoring any errors.
                    connWait = New DevExpress.Utils.WaitDialogForm("", "Please Wait", New Size(150, 50))
                    connWait.Show()
                    strConnectMode = ConnMode.Logoff

                    Try
                        Dim p As Process
                        For Each p In Process.GetProcessesByName("dvPro")
                            p.Kill()
                            p.Dispose()
                        Next p
                    Catch ex As Exception

                    End Try


                    strDbatachPath = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
                    dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")

                    ' Here strDocsLocation points to the Docs subfolder. The SQL-owned branch
                    ' below overwrites it with the bare DocsLocation for the .mdf lookup, so its
                    ' final value depends on blnSQLhandleByUS.
                    strDocsLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "\Docs"
                    blnSQLhandleByUS = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")
                    sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
                    RepoLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
                    blnLocaNetwork = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local")
                    If Not blnLocaNetwork Then
                        DSuser = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSusername")
                        DSpwd = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSpwd")
                        ' The stored domain password is decrypted with the same fixed parameters
                        ' that CreateServices and IsTrialPeriodExpired pass to Decrypt and
                        ' Encrypt. A failed decrypt leaves DSpwd as Nothing.
                        DSpwd = Module_AdvSetting.Decrypt(DSpwd, "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)


                    End If

                    CreateServicesObject()
                    ' SQL is started on its own first, because the database checks below need the
                    ' instance running. The remaining services start only after the database is
                    ' settled.
                    Start_Service(Service.SQL_Server, True)
                    If blnSQLhandleByUS Then

                        strDocsLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
                        strDbatachPath = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")

                        ' Four outcomes. If the .mdf is present but not attached, it is attached.
                        ' If it is attached but objDB cannot open, the current Windows account is
                        ' granted sysadmin and the database is detached and reattached. If the
                        ' .mdf is missing but the database is still attached, it is detached.
                        ' Otherwise nothing happens. A failed attach ends the process.
                        If File.Exists(strDocsLocation & "\DB\" & dbName & ".mdf") Then
                            If Not chkDbinInstance() Then
                                blnDbatach = dbAtach(strDbatachPath)
                                If Not blnDbatach Then
                                    End
                                End If
                            Else


                                sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
                                connectionString = "Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";Integrated Security=True"

                                Module_AdvSetting.objDB = New clsSQLDBOperation(connectionString)
                                If Not objDB.blnConOpen Then
                                    AddUserRights()
                                    dbDetach(False)
                                    blnDbatach = dbAtach(strDbatachPath)
                                    If Not blnDbatach Then
                                        End
                                    End If

                                End If
                            End If
                        Else
                            If chkDbinInstance() Then
                                dbDetach(False)
                            End If

                        End If

                    End If

                    Start_Service(Service.All, True)
                    connWait.Dispose()
                    ' Run blocks until the settings form closes. Only then is the client started,
                    ' and only if the database and the file-server port both answer.
                    System.Windows.Forms.Application.Run(objSerMan)
                    objSerMan.Dispose()

                    If checkSQL_FileServer() Then
                        Try
                            main_Process = Process.Start(Application.StartupPath & "\dvPro.exe")
                        Catch ex As Exception

                        End Try
                    End If
                    End

                End If
            Else
                ' Default interactive start: loads settings, restores a saved copy if present,
                ' checks registration, then runs the settings form. The wait dialog is created but
                ' never shown on this path, and it is disposed before any dialog appears.
                connWait = New DevExpress.Utils.WaitDialogForm("", "Please Wait", New Size(150, 50))

                blnSQLhandleByUS = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")
                dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
                sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")

                strDocsLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation") & "\Docs"
                RepoLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
                blnLocaNetwork = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local")
                If Not blnLocaNetwork Then
                    DSuser = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSusername")
                    DSpwd = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSpwd")
                    DSpwd = Decrypt(DSpwd, "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)
                End If

                CreateServicesObject()

                ' strDocsLocation is overwritten here with the bare DocsLocation, replacing the
                ' Docs-suffixed value set above, for the saved-copy checks that follow.
                strDocsLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
                strdocslocation_drive = Module_AdvSetting.strDocsLocation.Substring(0, strDocsLocation.LastIndexOf("\") + 1)


                If Directory.Exists(strdocslocation_drive + safepoint_foldername) Then

                    ' Unlike the D mode, the missing-.mdf check applies only when the database
                    ' instance belongs to this install, and execution continues after the restore.
                    If blnSQLhandleByUS AndAlso Directory.Exists(strdocslocation_drive + safepoint_foldername + "\DB") Then
                        If Not File.Exists(strdocslocation_drive & safepoint_foldername & "\DB\" & dbName & ".mdf") Then
                            End
                        End If
                    End If
                    CreateServicesObject()
                    Stop_Service(Service.All, True)
                    If Directory.Exists(strdocslocation_drive + "\" + "DVPro Data") Then
                        Directory.Delete(strdocslocation_drive + "\" + "DVPro Data", True)
                    End If
                    My.Computer.FileSystem.RenameDirectory(strdocslocation_drive & "\" & safepoint_foldername, "DVPro Data")
                End If

                ' The processor ID must be loaded before IsRegister, which uses it as the pass
                ' phrase for the stored key.
                CpuId = Module_AdvSetting.GetCpuid()

                ' IsRegister returns False for an expired trial, an undecryptable key or a key
                ' that fails ValidateKeyDranoLia. Activation OK restarts services; any other
                ' result stops them and ends.
                If Not IsRegister() Then
                    connWait.Dispose()
                    Dim ob As New frmActivation("S")
                    If ob.ShowDialog = Windows.Forms.DialogResult.OK Then
                        CreateServicesObject()
                        Stop_Service(Service.All, True)
                        Start_Service(Service.All, True)
                    Else
                        Stop_Service(Service.All, True)
                        ob.Dispose()
                        End
                    End If
                End If
                ' checkSQL_FileServer shows its own message on failure. The form then opens in
                ' Logoff mode instead of ending.
                If Not Module_AdvSetting.checkSQL_FileServer() Then
                    strConnectMode = ConnMode.Logoff
                End If
                If connWait IsNot Nothing Then
                    connWait.Dispose()
                End If

                System.Windows.Forms.Application.Run(objSerMan)
                objSerMan.Dispose()
                End

            End If

        Catch ex As Exception
            ' Any unhandled failure in main is logged, with a message box only when show_error is
            ' set. main then returns and the process exits.
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private connWait As DevExpress.Utils.WaitDialogForm
    Private cmdAtach As SqlCommand
    Private connForAtach As SqlConnection
    Private strdocslocation_drive As String
    Private strDbatachPath As String
    Private blnDbatach As Boolean

    Private srvConn As ServerConnection
    Private srv As Server


#Region "Methods For Application"


    ''' <summary>
    ''' Connects to dbName with the current Windows identity and adds that identity's login to the
    ''' sysadmin server role. This succeeds only when the connecting account already has rights to
    ''' grant the role. Open or execute failures are logged, and the method returns without raising.
    ''' </summary>
    Public Sub AddUserRights()

        Try
            Dim connString As String
            connString = "Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";Integrated Security=True"
            Dim conn As New SqlConnection(connString)
            Try
                conn.Open()
            Catch ex As Exception
                WriteLogServer("Could not open connection for add UserRights for reason " & ex.ToString)
                Exit Sub
            End Try


            Dim cmd As SqlCommand
            Try
                ' The login name is bound as a parameter, so a backslash-qualified Windows name
                ' reaches sp_addsrvrolemember as data rather than being spliced into the SQL text.
                cmd = New SqlCommand("EXEC sys.sp_addsrvrolemember @loginame = @loginName, @rolename = N'sysadmin'", conn)
                cmd.Parameters.AddWithValue("@loginName", WindowsIdentity.GetCurrent().Name)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                WriteLogServer("Could not add Rights for user " + WindowsIdentity.GetCurrent().Name + " because " + ex.ToString)
                Exit Sub
            Finally
                cmd.Dispose()
                conn.Close()
            End Try
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds the shared ServiceController objects. A ServiceController does not check that its
    ''' service exists until Status or a control call is used, so a missing service surfaces later,
    ''' in Start_Service or Stop_Service.
    ''' </summary>
    Public Sub CreateServicesObject()
        Try
            sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
            ' A registry value that cannot convert to Boolean throws and is logged, leaving the
            ' controllers from any earlier call in place.
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs") = True Then
                blnSQLhandleByUS = True

            Else
                blnSQLhandleByUS = False

            End If
            docsFileServer = New ServiceController("DranoLiaileServer")
            docsOCR = New ServiceController("MelranexOCRPro")
            If blnSQLhandleByUS Then
                ' The SQL controller is created only for a database instance installed by this
                ' setup. Otherwise docsSQL keeps its previous value, which Start_Service and
                ' Stop_Service never touch while blnSQLhandleByUS is False.
                docsSQL = New ServiceController("MSSQL$ZENVAVAN")

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the registry key is missing or the dedicated SQL service cannot be
    ''' queried, because reading Status throws for a service that does not exist. When InstallDBbyUs
    ''' is false, no service is checked and True is returned.
    ''' </summary>
    Public Function checkSQLServiceExists() As Boolean
        Dim blnDBbyus As String
        Try
            blnDBbyus = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")

            ' blnDBbyus is a String, so the If converts its text to Boolean. Text that is not a
            ' Boolean form throws and yields False.
            If blnDBbyus Then
                Dim SrvSQL As ServiceController
                Dim strSerStatus As String
                SrvSQL = New ServiceController("SQL Server (" & "ZENVAVAN" & ")")
                strSerStatus = SrvSQL.Status.ToString
                SrvSQL.Dispose()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Counts the rows in sys.databases named dbName on the instance and returns True when at least
    ''' one exists. Both names are re-read from the registry first, so the global fields change as a
    ''' side effect. Any error is logged and the function returns its default False.
    ''' </summary>
    Public Function chkDbinInstance() As Boolean
        sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
        dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
        Try

            Dim cmd As SqlCommand
            connForAtach = New SqlConnection("Data Source='" + sqlInstanceName + "';Integrated Security=True")
            connForAtach.Open()
            cmd = New SqlCommand("SELECT COUNT(*) FROM sys.databases WHERE [Name] = @dbName")
            cmd.Parameters.AddWithValue("@dbName", If(dbName, ""))
            cmd.Connection = connForAtach
            If cmd.ExecuteScalar() = 0 Then
                cmd.Dispose()
                connForAtach.Dispose()
                Return False
            Else
                cmd.Dispose()
                connForAtach.Dispose()
                Return True
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try


    End Function

    ''' <summary>
    ''' Attaches dbName from strPath\DB. With strPath D:\Repo and dbName Docs, the files are
    ''' D:\Repo\DB\Docs.mdf and D:\Repo\DB\Docs_log.ldf. sqlInstanceName, dbName and blnLocaNetwork
    ''' must be set beforehand. Returns False after showing GN20 when the .mdf is missing, or GN21
    ''' when the attach fails.
    ''' </summary>
    Public Function dbAtach(ByVal strPath As String) As Boolean

        connForAtach = New SqlConnection("Data Source='" + sqlInstanceName + "';Integrated Security=True")
        Try
            Try
                connForAtach.Open()
            Catch ex As Exception
                WriteLogServer(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString())
                End If
                Return False
            End Try
            ' SMO gets its own connection: a new SqlClient connection built from the same
            ' connection string backs the Server object used by the local-storage attach.
            srvConn = New ServerConnection(New Microsoft.Data.SqlClient.SqlConnection(connForAtach.ConnectionString))
            srv = New Server(srvConn)


            Dim attachStringColl As Specialized.StringCollection
            attachStringColl = New Specialized.StringCollection
            Dim strfilname1, strfilename2 As String
            strfilname1 = strPath & "\DB\" & dbName & ".mdf"
            strfilename2 = strPath & "\DB\" & dbName & "_log.ldf"

            If File.Exists(strfilname1) Then
                ' Only the .mdf is tested; the log path is added to the list either way.
                attachStringColl.Add(strfilname1)
                attachStringColl.Add(strfilename2)
            Else
                XtraMessageBox.Show(Message("GN20"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                connForAtach.Close()
                Return False

            End If

            cmdAtach = New SqlCommand()
            If Not (blnLocaNetwork) Then
                ' Network storage (blnLocaNetwork False) turns on trace flag 1807 in the same
                ' batch and then attaches with sp_attach_db, with all values bound as parameters.
                cmdAtach.CommandText = "DBCC TraceOn(1807)" + "EXEC sp_attach_db @dbname = @attachDbName, @filename1 = @attachFile1, @filename2 = @attachFile2"
                cmdAtach.Parameters.AddWithValue("@attachDbName", If(dbName, ""))
                cmdAtach.Parameters.AddWithValue("@attachFile1", strfilname1)
                cmdAtach.Parameters.AddWithValue("@attachFile2", strfilename2)
                cmdAtach.Connection = connForAtach
                Try
                    cmdAtach.ExecuteNonQuery()
                Catch ex As Exception
                    XtraMessageBox.Show(Message("GN21"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cmdAtach.Dispose()
                    connForAtach.Close()
                    connForAtach.Dispose()
                    WriteLogServer(ex.ToString)
                    If show_error Then
                        MessageBox.Show(ex.ToString())
                    End If
                    Return False
                Finally
                End Try
                cmdAtach.Dispose()
                connForAtach.Close()
                connForAtach.Dispose()
            Else
                ' Local storage attaches through SMO with the RebuildLog option, which asks SQL
                ' Server to rebuild the log rather than require the listed log file.
                srv.AttachDatabase(dbName, attachStringColl, AttachOptions.RebuildLog)
                connForAtach.Close()
            End If

            Return True
        Catch ex As Exception
            connForAtach.Close()

            XtraMessageBox.Show(Message("GN21"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks that the registry holds an instance name, admin password, database name and docs
    ''' location, plus a domain user and password when DocsLocation_Local is false. GetValue returns
    ''' Nothing for a missing value, and VB treats Nothing as equal to an empty string, so missing
    ''' and empty values both give False. As a side effect it loads sqlInstanceName, dbName and
    ''' strDocsLocation.
    ''' </summary>
    Public Function CheckMelranexRegitryEntries() As Boolean
        Try
            Dim blnDBbyus As Boolean
            Dim strDBServerPWd As String
            Dim blnFileDrvNetwork As Boolean
            Dim DSPwdSQL As String
            Dim DSusernameSQL As String


            blnDBbyus = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("InstallDBbyUs")
            sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
            strDBServerPWd = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Adminpwd")
            dbName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName")
            strDocsLocation = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
            blnFileDrvNetwork = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local")
            DSusernameSQL = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSusername")
            DSPwdSQL = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSpwd")
            If sqlInstanceName = "" Or strDBServerPWd = "" Or dbName = "" Or strDocsLocation = "" Then
                Return False
            Else
                If Not blnFileDrvNetwork Then
                    If DSusernameSQL = "" Or DSPwdSQL = "" Then
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Installs the file-server and OCR executables as Windows services by running InstallUtil
    ''' hidden. Shell with Wait True blocks until each run exits. Each install has its own Try, so
    ''' one failing does not stop the other.
    ''' </summary>
    Public Function CreateServices() As Boolean


        Try
            If Not (Directory.Exists(strDocsLocation & "\Docs")) Then
                Directory.CreateDirectory(strDocsLocation & "\Docs")
            End If
            Dim blnFileDrvNetwork As Boolean
            blnFileDrvNetwork = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation_Local")
            Dim DSPwdSQL As String
            Dim DSusernameSQL As String
            ' When DocsLocation_Local is True, both services are installed under LocalSystem. When
            ' it is False, they run under the stored domain account, whose password is decrypted
            ' and passed with the user name on the InstallUtil command line.
            If blnFileDrvNetwork Then
                Try

                    Dim filename As String
                    filename = """" & Application.StartupPath & "\InstallUtil.exe"" """ & Application.StartupPath & "\dvProServer.exe"" /name=DranoLiaileServer  /desc=""Provides Melranex file services. Melranex Professional will not work if this service is not running."" /account=localsystem /LogFile="""" "
                    Dim retVal As Integer
                    retVal = Shell(filename, vbHide, True)

                Catch ex As Exception

                End Try
                Try

                    Dim filename As String
                    filename = """" & Application.StartupPath & "\InstallUtil.exe"" """ & Application.StartupPath & "\bin\dvOCRPro.exe"" /name=MelranexOCRPro  /desc=""Recognizes text content in scanned and imported files. Stopping or disabling this service will stop the OCR process in the background and will affect full text search results."" /account=localsystem /LogFile="""" "

                    Dim retVal As Integer
                    retVal = Shell(filename, vbHide, True)
                Catch ex As Exception

                End Try
            Else
                DSusernameSQL = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSusername")
                DSPwdSQL = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DSpwd")
                DSPwdSQL = Decrypt(DSPwdSQL, "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)
                Try

                    Dim filename As String
                    filename = """" & Application.StartupPath & "\InstallUtil.exe"" """ & Application.StartupPath & "\dvProServer.exe"" /name=DranoLiaileServer /desc=""Provides Melranex file services. Melranex Professional will not work if this service is not running."" /account=user /user=" & DSusernameSQL + " /password=" + DSPwdSQL + " /LogFile="""" "

                    Dim retVal As Integer
                    retVal = Shell(filename, vbHide, True)

                Catch ex As Exception

                End Try
                Try

                    Dim filename As String
                    filename = """" & Application.StartupPath & "\InstallUtil.exe"" """ & Application.StartupPath & "\bin\dvOCRPro.exe"" /name=MelranexOCRPro /desc=""Recognizes text content in scanned and imported files. Stopping or disabling this service will stop the OCR process in the background and will affect full text search results."" /account=user /user=" & DSusernameSQL + " /password=" + DSPwdSQL + " /LogFile="""" "
                    Dim retVal As Integer
                    retVal = Shell(filename, vbHide, True)

                Catch ex As Exception

                End Try

            End If


        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns False only when WMI cannot find the named service, since Get throws for an unknown
    ''' service. fileserver and ocr select a service; misc or any other name performs no lookup and
    ''' returns True. On every non-failing path it also deletes an Install.utillog file from the
    ''' Desktop if one exists.
    ''' </summary>
    Public Function chkAllServicesStatus(ByVal servicename As String) As Boolean
        Dim objservice As ManagementObject

        Try
            If servicename.Trim = "fileserver" Then
                Try
                    objservice = New ManagementObject("Win32_Service.Name='DranoLiaileServer'")
                    objservice.Get()
                Catch ex As Exception
                    objservice.Dispose()
                    Return False
                End Try
            ElseIf servicename.Trim = "ocr" Then
                Try
                    objservice = New ManagementObject("Win32_Service.Name='MelranexOCRPro'")
                    objservice.Get()
                Catch ex As Exception
                    objservice.Dispose()
                    Return False
                End Try
            ElseIf servicename.Trim = "misc" Then

            End If
            Try
                If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) + "\" & "Install.utillog") Then
                    File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) + "\" & "Install.utillog")
                End If

            Catch ex As Exception

            End Try
            If objservice IsNot Nothing Then
                objservice.Dispose()
            End If
            Return True
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Function

    ''' <summary>
    ''' The pattern needs dot-separated word groups, an @, and a domain containing at least one dot,
    ''' so an address with no dot after the @ fails. Hyphens and word characters, including
    ''' underscores, are allowed. A Nothing input makes Regex throw, which is logged and gives
    ''' False.
    ''' </summary>
    Public Function IsValidEmailAddress(ByVal adr As String) As Boolean
        Dim valid As Boolean
        Try
            valid = Regex.Match(adr, _
                "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$").Success
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            valid = False
        End Try

        Return (valid)
    End Function

    'checkSQL_FileServer checks the database connection and whether the file server port accepts connections
    Public Function checkSQL_FileServer() As Boolean
        Dim sock As Socket
        Dim exec As Exception = Nothing
        Dim strException As String
        Dim port As IPEndPoint

        Try
            ' Opens a fresh objDB and probes the TCP port from the portno registry value on the
            ' first address resolved for localhost. If both checks pass, the result is True.
            ' Otherwise the message depends on which check failed: SR3 to SR5 when only the port
            ' fails, SR6 or the raw SQL error when only the database fails, and SR8 to SR10 when
            ' both fail.
            connectionString = "Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";Integrated Security=True"
            objDB = New clsSQLDBOperation(connectionString)
            If objDB.blnConOpen Then

                Try
                    sock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, Sockets.ProtocolType.Tcp)
                    port = New IPEndPoint(Dns.Resolve("localhost").AddressList(0), _
                        CInt(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("portno")))
                    sock.Connect(port)

                    If sock.Connected Then
                        sock.Close()
                    End If
                Catch ex As Exception
                    exec = ex
                    If sock IsNot Nothing Then sock.Close()
                End Try
                If exec Is Nothing Then

                    Return True

                Else

                    strException = exec.Message

                    ' Socket failures are told apart by the start of the exception's message text:
                    ' refused connection, timeout, or anything else. Text that matches neither
                    ' prefix gets the generic message.
                    If strException.StartsWith("No connection could be made because the target machine actively refused it") Then

                        XtraMessageBox.Show(Message("SR3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf strException.StartsWith("A connection attempt failed because the connected party did not properly respond after a period of time, or established connection failed because connected host has failed to respond") Then


                        XtraMessageBox.Show(Message("SR4"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else

                        XtraMessageBox.Show(Message("SR5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    Return False

                End If


            Else
                Try
                    sock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, Sockets.ProtocolType.Tcp)
                    port = New IPEndPoint(Dns.Resolve("localhost").AddressList(0), _
                        CInt(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("portno")))
                    sock.Connect(port)

                    If sock.Connected Then
                        sock.Close()
                    End If
                Catch ex As Exception
                    exec = ex
                    If sock IsNot Nothing Then sock.Close()
                End Try
                If exec Is Nothing Then
                    ' Mid takes the first 42 characters, exactly the length of the prefix it is
                    ' compared with, so any SQL error message beginning with that text shows SR6.
                    strException = objDB.sqlException.Message

                    If Mid(strException, 1, 42) = "Unable to complete network request to host" Then

                        XtraMessageBox.Show(Message("SR6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Else

                        XtraMessageBox.Show(strException, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                    Return False
                Else

                    strException = exec.Message

                    If strException.StartsWith("No connection could be made because the target machine actively refused it") Then

                        XtraMessageBox.Show(Message("SR8"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ElseIf strException.StartsWith("A connection attempt failed because the connected party did not properly respond after a period of time, or established connection failed because connected host has failed to respond") Then

                        XtraMessageBox.Show(Message("SR9"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else

                        XtraMessageBox.Show(Message("SR10"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                    Return False
                End If


            End If

        Catch ex As Exception
            ' An unexpected exception is logged and the function returns its default False, with
            ' no message box unless show_error is set.
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Return The CPU ID of Machine
    ''' </summary>
    Friend Function GetCpuid() As Object
        ' Up to four attempts (i from 0 to 3) enumerate Win32_Processor and return the first
        ' ProcessorId. A successful query with no processors returns an empty string at once. Only
        ' an exception, such as a null ProcessorId, moves to the next attempt. After four failures
        ' i is 4, so SR11 is shown and an empty string is returned.
        Try
            Const retry As Int16 = 3
            Dim i As Int16
            For i = 0 To retry
                Try
                    Dim strCpuId As String = String.Empty
                    Dim mc As New Management.ManagementClass("Win32_Processor")
                    Dim moc As Management.ManagementObjectCollection = mc.GetInstances
                    Dim mo As Management.ManagementObject
                    For Each mo In moc
                        If strCpuId = String.Empty Then
                            strCpuId = mo.Properties.Item("ProcessorId").Value.ToString
                        End If
                    Next
                    Return strCpuId
                Catch ex As Exception
                End Try
            Next
            If i > retry Then
                XtraMessageBox.Show(Message("SR11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return String.Empty
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function

    Public Function IsTrialPeriodExpired() As Boolean
        Dim strInstallDate As String
        Dim strInstallFlag As String
        Dim strInstallVer As String
        Dim strEncyptData As String
        Dim intInstallDate As Date
        Dim year As Short
        Dim month, day As Byte
        Try

            ' First run: with no trial key present, the current date and a TRUE flag are stored
            ' encrypted, and the trial is reported expired immediately.
            If Registry.LocalMachine.OpenSubKey("Software\SYSDK") Is Nothing Then
                strEncyptData = Encrypt(Format(Today, "MM/dd/yyyy"), "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLDATE", strEncyptData)
                strEncyptData = Encrypt("TRUE", "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)
                Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", strEncyptData)
                Return True
            End If

            ' Registry value names are not case-sensitive, so InstallDate reads the INSTALLDATE
            ' value written above. A missing value decrypts to Nothing, and a Nothing date, flag
            ' or version reports the trial as expired.
            strInstallDate = Registry.LocalMachine.OpenSubKey("Software\SYSDK", False).GetValue("InstallDate")
            strInstallDate = Decrypt(strInstallDate, "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)

            strInstallFlag = Registry.LocalMachine.OpenSubKey("Software\SYSDK", False).GetValue("InstallFlag")
            strInstallFlag = Decrypt(strInstallFlag, "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)
            strInstallVer = Registry.LocalMachine.OpenSubKey("Software\SYSDK", False).GetValue("InstallVer")
            strInstallVer = Decrypt(strInstallVer, "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)
            If Not strInstallDate Is Nothing Then
                If Not strInstallFlag Is Nothing Then
                    If Not (strInstallVer Is Nothing) Then
                        If strInstallFlag = "FALSE" Then

                            ' The decrypted date is parsed by fixed position in MM/dd/yyyy form:
                            ' characters 0-1 are the month, 3-4 the day and 6-9 the year. Any
                            ' other layout throws, and the Catch reports expiry.
                            month = CByte(strInstallDate.Substring(0, 2))
                            day = CByte(strInstallDate.Substring(3, 2))
                            year = CShort(strInstallDate.Substring(6, 4))
                            Dim cntr = DateInterval.Day

                            intInstallDate = New Date(year, month, day, 0, 0, 0)
                            With intInstallDate
                                ' Counts the days from today to the end of the 30-day window that
                                ' starts at install, so an install 10 days ago gives 20. Zero or
                                ' less means the window has passed, and more than 30 means the
                                ' stored date is after today; both cases store flag TRUE and
                                ' report expiry. A value from 1 to 30 keeps the trial running.
                                leftDays = DateDiff(cntr, Today, .AddDays(30))
                                If leftDays <= 0 Or leftDays > 30 Then
                                    strEncyptData = Encrypt("TRUE", "PASS-PHRASE-HERE", "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)
                                    Registry.LocalMachine.CreateSubKey("Software\SYSDK").SetValue("INSTALLFLAG", strEncyptData)
                                    Return True
                                Else
                                    IsTrialPeriodExpired = False
                                    blnTrail = True
                                    Exit Function
                                End If
                            End With


                        ElseIf strInstallFlag = "TRUE" Then

                            ' Once the flag is TRUE, the trial stays expired without the date
                            ' being looked at again.
                            Return True

                            ' Continue As It is Application Version 2.0

                        End If
                    Else

                        Return True
                        ' Continue As It is Application Version less than 2.0

                    End If

                Else

                    Return True
                    ' Continue As It is Application Version less than 2.0

                End If
            Else
                Return True
                ' Continue As It is Application Version less than 2.0
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            Return True

        End Try
        Return True
    End Function


    ''' <summary>
    ''' Returns True for a running trial, or for a stored key that decrypts with CpuId and passes
    ''' ValidateKeyDranoLia. An expired trial, the decrypt flag, a failed check or an exception
    ''' returns the default False. The decrypted key is split into five 5-character groups, so a key
    ''' shorter than 25 characters throws and fails.
    ''' </summary>
    Private Function IsRegister() As Boolean
        Try
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY") = "" Then
                If IsTrialPeriodExpired() = False Then
                    blnTrail = True
                Else
                    XtraMessageBox.Show(Message("LC9"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnTrail = True
                    Exit Function
                End If
            Else
                strEncryptedKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
                strDecryptedKey = Decrypt(strEncryptedKey, CpuId, "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)
                If blnDecrypt Then
                    XtraMessageBox.Show(Message("LC5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                Else
                    If Not ValidateKeyDranoLia(strDecryptedKey.Substring(0, 5), strDecryptedKey.Substring(5, 5), strDecryptedKey.Substring(10, 5), strDecryptedKey.Substring(15, 5), strDecryptedKey.Substring(20, 5)) Then
                        Exit Function
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function

    ''' <summary>
    ''' Starts the chosen services, each only when it is Stopped, waiting up to one minute for each.
    ''' A wait that times out throws and is logged, and everything after it is skipped. For
    ''' SQL_Server or All, when the database instance belongs to this install, objDB is rebuilt from
    ''' the current settings.
    ''' </summary>
    Public Sub Start_Service(ByVal intIndex As Service, Optional ByVal blnDelay As Boolean = True)


        Try

            Select Case intIndex
                Case Service.FileServer
                    docsFileServer.Refresh()
                    If docsFileServer.Status = ServiceControllerStatus.Stopped Then
                        docsFileServer.Start()

                        docsFileServer.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                    End If
                Case Service.Misc_Service
                Case Service.OCRService

                    ' OCR is started only when the OCRService registry value is true.
                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRService") = True Then
                        docsOCR.Refresh()
                        If docsOCR.Status = ServiceControllerStatus.Stopped Then
                            docsOCR.Start()

                            docsOCR.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If
                    End If

                Case Service.SQL_Server
                    If blnSQLhandleByUS Then
                        docsSQL.Refresh()
                        If docsSQL.Status = ServiceControllerStatus.Stopped Then
                            docsSQL.Start()
                            docsSQL.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If
                        connectionString = "Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";Integrated Security=True"

                        ' DoEvents lets pending window messages, such as the wait dialog's
                        ' painting, run between the service start and the pause.
                        Application.DoEvents()

                        If blnDelay Then
                            Threading.Thread.Sleep(1000)
                        End If
                    End If

                ' Start order for All: SQL first, then the file server, then OCR.
                Case Service.All
                    If blnSQLhandleByUS Then
                        docsSQL.Refresh()
                        If docsSQL.Status = ServiceControllerStatus.Stopped Then
                            docsSQL.Start()
                            docsSQL.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If
                        connectionString = "Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";Integrated Security=True"

                        Application.DoEvents()


                        If blnDelay Then
                            Threading.Thread.Sleep(1000)
                        End If
                    End If
                    docsFileServer.Refresh()
                    If docsFileServer.Status = ServiceControllerStatus.Stopped Then
                        docsFileServer.Start()

                        docsFileServer.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                    End If

                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRService") = True Then
                        docsOCR.Refresh()
                        If docsOCR.Status = ServiceControllerStatus.Stopped Then
                            docsOCR.Start()

                            docsOCR.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
                        End If

                    End If

            End Select
            ' With blnDelay True and All, the pauses add up to three seconds: one after starting
            ' SQL, one before creating objDB and one after it.
            If intIndex = Service.SQL_Server OrElse intIndex = Service.All Then
                If blnSQLhandleByUS Then
                    If blnDelay Then
                        Threading.Thread.Sleep(1000)
                    End If
                    objDB = New clsSQLDBOperation(connectionString)
                    If blnDelay Then
                        Threading.Thread.Sleep(1000)

                    End If

                End If
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
        End Try


    End Sub

    Public Sub Stop_Service(ByVal intIndex As Service, Optional ByVal blnMainModule As Boolean = False)
        Try

            ' clearConnection runs for FileServer, SQL_Server and All before anything else, so
            ' users on other computers are signed out while the database is still reachable.
            If intIndex = Module_AdvSetting.Service.FileServer Or intIndex = Module_AdvSetting.Service.SQL_Server Or intIndex = Module_AdvSetting.Service.All Then
                clearConnection()
            End If
            ' objDB is disposed unless blnMainModule is True. main passes True in most calls,
            ' which leaves its objDB open across the stop.
            If Not blnMainModule Then
                If blnSQLhandleByUS AndAlso objDB IsNot Nothing Then
                    objDB.Dispose()

                End If
            End If


            ' SendServiceAlert is written as FALSE before any service stops. The key must be
            ' writable for this, and a failure here skips every stop below.
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("SendServiceAlert", "FALSE")

            Select Case intIndex

                Case Service.FileServer
                    ' SpinWait counts loop iterations, not milliseconds, so each of these calls is
                    ' only a brief busy wait.
                    Threading.Thread.SpinWait(1000)


                    docsFileServer.Refresh()
                    If docsFileServer.Status = ServiceControllerStatus.Running Then
                        docsFileServer.Stop()
                        docsFileServer.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                    End If

                Case Service.Misc_Service
                Case Service.OCRService
                    Threading.Thread.SpinWait(1000)

                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRService") = True Then
                        docsOCR.Refresh()
                        If docsOCR.Status = ServiceControllerStatus.Running Then
                            docsOCR.Stop()
                            docsOCR.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                        End If
                    End If

                Case Service.SQL_Server
                    Threading.Thread.SpinWait(1000)

                    If blnSQLhandleByUS Then
                        docsSQL.Refresh()
                        If docsSQL.Status = ServiceControllerStatus.Running Then
                            docsSQL.Stop()
                            docsSQL.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                        End If
                    End If

                ' Stop order for All: the file server, then SQL, then OCR, each stopped only if
                ' Running and waited on for up to one minute.
                Case Service.All

                    Threading.Thread.SpinWait(1000)


                    docsFileServer.Refresh()
                    If docsFileServer.Status = ServiceControllerStatus.Running Then
                        docsFileServer.Stop()
                        docsFileServer.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                    End If
                    If blnSQLhandleByUS Then

                        Threading.Thread.SpinWait(1000)


                        docsSQL.Refresh()
                        If docsSQL.Status = ServiceControllerStatus.Running Then
                            docsSQL.Stop()
                            docsSQL.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                        End If
                    End If

                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).GetValue("OCRService") = True Then

                        Threading.Thread.SpinWait(1000)

                        docsOCR.Refresh()
                        If docsOCR.Status = ServiceControllerStatus.Running Then
                            docsOCR.Stop()
                            docsOCR.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
                        End If
                    End If
            End Select
            Threading.Thread.SpinWait(1000)

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Signs out users logged in from other computers. For each UserMaster row with login='1' whose
    ''' ComputerName differs from this machine's name (compared without regard to case), it kills
    ''' that host's sessions on dbName and sets the row's login back to '0'. Rows from this machine
    ''' are left alone. Errors are only logged.
    ''' </summary>
    Sub clearConnection()
        Try
            Dim strComputername As String
            Dim myDS As DataSet
            Dim i As Integer

            strComputername = My.Computer.Name.ToString
            myDS = objDB.cmdDataset("select username,ComputerName,IPaddress,LogInTime,userid from UserMaster where login='1'")
            For i = 0 To myDS.Tables(0).Rows.Count - 1
                If String.Compare(strComputername, myDS.Tables(0).Rows(i).Item(1).ToString, True) <> 0 Then
                    ' COALESCE builds one batch such as 'Kill 51; Kill 52; ' from every session of
                    ' that host on the database, and EXEC runs it. With no matching session the
                    ' batch stays NULL and nothing runs. Single quotes in names are doubled before
                    ' they go into the text.
                    objDB.cmdExecuteNonQuery("DECLARE @SQL VARCHAR(8000) SELECT @SQL=COALESCE(@SQL,'')+'Kill '+CAST(spid AS VARCHAR(10))+ '; ' FROM sys.sysprocesses WHERE DBID=DB_ID('" & Replace(dbName, "'", "''") & "') and HOSTNAME='" & Replace(myDS.Tables(0).Rows(i).Item(1).ToString, "'", "''") & "' EXEC(@SQL)  ")
                    ' Column 4 of the query is userid and column 1 is ComputerName, matching the
                    ' order of the SELECT above.
                    objDB.cmdExecuteNonQuery("update usermaster set login='0' where userid='" & Replace(myDS.Tables(0).Rows(i).Item(4).ToString, "'", "''") & "'")
                End If
            Next

        Catch ex As Exception
            WriteLogServer(ex.ToString)

        End Try

    End Sub

    '   Computes into strNoOfUsers how many users are licensed to use this app
    Public Function UserCount()
        ' Rebuilds strNoOfUsers from the stored key. It decrypts DVPKEY with CpuId, splits the
        ' result into 5-character groups, then reads one character from each of four groups as the
        ' thousands, hundreds, tens and units digits.
        Dim i, j, cnt As Short
        Dim decKey(4) As String
        Try
            strNoOfUsers = 0

            strEncryptedKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPKEY")
            strDecryptedKey = Decrypt(strEncryptedKey, CpuId, "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)

            cnt = 0
            ' Mid is 1-based, so i takes 1, 6, 11, 16 and 21 for a 25-character key, and decKey(0)
            ' to decKey(4) receive the five groups. A key longer than 25 characters overruns
            ' decKey, and the error is logged.
            For i = 1 To CInt(strDecryptedKey.Trim.Length) Step 5
                decKey(cnt) = Mid(strDecryptedKey, i, 5)
                cnt = cnt + 1
            Next i

            ' Each digit comes from a character code lowered by 20 and read with Val, which
            ' returns 0 when the resulting character is not a digit. The four results are weighted
            ' 1000, 100, 10 and 1.
            strNoOfUsers = Val(Chr(Asc(Mid(decKey(4), 4, 1)) - 20))
            strNoOfUsers = (strNoOfUsers * 1000) + (100 * (Val(Chr(Asc(Mid(decKey(3), 4, 1)) - 20)))) + (10 * (Val(Chr(Asc(Mid(decKey(1), 5, 1)) - 20)))) + (Val(Chr(Asc(Mid(decKey(0), 4, 1)) - 20)))

            Dim NumberofKeys As Short
            ' Key# is the number of stored keys. The numbered key entries 1 to Key#-1 are
            ' decrypted in turn, and a missing value, 0 or 1 skips the loop.
            NumberofKeys = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Key#")

            For i = 1 To (NumberofKeys - 1)

                strEncryptedKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DVPro" & i)
                strDecryptedKey = Decrypt(strEncryptedKey, CpuId, "SALT-VALUE-HERE", "MD5", 9, "IV-PLACEHOLDER16", 192)

                strNoOfUsers = Val(Chr(Asc(Mid(decKey(4), 4, 1)) - 20))
                strNoOfUsers = (strNoOfUsers * 1000) + (100 * (Val(Chr(Asc(Mid(decKey(3), 4, 1)) - 20)))) + (10 * (Val(Chr(Asc(Mid(decKey(1), 5, 1)) - 20)))) + (Val(Chr(Asc(Mid(decKey(0), 4, 1)) - 20)))

            Next i
            strNoOfUsers = strNoOfUsers + j

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If

        End Try
    End Function

    'Checks the OS Version Compatibility supported 
    Public Function CheckOsVersion() As Integer
        ' Returns 1 when ProgramFiles(x86) is set, which is the case on 64-bit Windows, or when a
        ' 32-bit system reports version 6.1. Every other case gives 0; for example, a 32-bit
        ' system at 6.0 gets 0. An exception shows a message box and returns 0.
        Dim osArchitecture As Integer
        Dim intOSVersion, intStatus As Integer

        Try

            Dim temp As String
            'Checks
            ' Windows 7  6.1
            '    Vista  6.0
            '    XP     5.1
            '    2003   5.2
            ' Windows 2000, Windows 2008
            ' Windows Server 2003 (R2)
            ' Windows 2003, 

            If Not Environment.GetEnvironmentVariable("ProgramFiles(x86)") Is Nothing OrElse Environment.GetEnvironmentVariable("ProgramFiles(x86)") <> "" Then
                osArchitecture = 64
                intStatus = 1
                Return intStatus
            End If
            osArchitecture = 32


            temp = Environment.OSVersion.Version.Major.ToString

            'Windows Vista, Windows 7, or Windows Server 2008 R2
            If temp = "6" Then
                temp = Environment.OSVersion.Version.Minor.ToString
                If temp = "1" Then
                    intStatus = 1
                    Return intStatus
                End If
            End If

            intStatus = 0

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

        Return intStatus

    End Function

    ''' <summary>
    ''' Basically Returns True If Both Keys Are Matching
    ''' </summary>
    ''' <param name="strKey1">5 Character String</param>
    ''' <param name="strKey2">5 Character String</param>
    ''' <param name="strKey3">5 Character String</param>
    ''' <param name="strKey4">5 Character String</param>
    ''' <param name="strKey5">5 Character String</param>
    ''' <returns>Return True If Keys Are Valid Else False</returns>
    ''' <remarks> Key Will Be In Formatt as
    ''' charXcharXchar  charXcharXchar char  charXchartCharXchar char  charXcharXchar  charXcharXchar char
    ''' So it is for Professional
    ''' </remarks>
    Public Function ValidateKeyDranoLiaOCR(ByVal strKey1 As String, ByVal strKey2 As String, ByVal strKey3 As String, ByVal strKey4 As String, ByVal strKey5 As String) As Boolean
        ' Checks five 5-character groups without any lookup. The groups must pass three
        ' cross-group character equalities and show four fixed character codes at chosen positions
        ' of a 10-character string gathered from them. A checksum then requires a second
        ' 10-character string to equal characters derived from the first.
        Dim intCharacterCode As Integer
        Dim strAllKey As String
        Dim strKey As String
        Dim strCA As String
        Dim strCB As String
        Dim strCC As String
        Dim i As Integer
        ' Blank groups, or groups not exactly five characters long, fail before any position is
        ' read, so the Mid calls below always see full groups.
        If (Trim(strKey1) = "" Or Trim(strKey2) = "" Or Trim(strKey3) = "" Or Trim(strKey4) = "" Or Trim(strKey5) = "") Then
            Return False
        End If

        If Not (Len(strKey1) = 5) Or Not (Len(strKey2) = 5) Or Not (Len(strKey3) = 5) Or Not (Len(strKey4) = 5) Or Not (Len(strKey5) = 5) Then
            Return False
        End If
        If (Mid(strKey1, 3, 1) = Mid(strKey5, 4, 1)) = False Then
            Return False
        End If
        If (Mid(strKey2, 5, 1) = Mid(strKey5, 2, 1)) = False Then
            Return False
        End If
        If (Mid(strKey3, 2, 1) = Mid(strKey4, 5, 1)) = False Then
            Return False
        End If
        strAllKey = strKey1 & strKey2 & strKey3 & strKey4 & strKey5
        ' strKey and strCA each collect ten characters from fixed group positions, with each
        ' two-character Mid call contributing two. The two strings draw on different positions.
        strKey = Mid(strKey2, 4, 1) & Mid(strKey4, 1, 1) & Mid(strKey4, 3, 1) & Mid(strKey2, 1, 2) & Mid(strKey1, 4, 1) & Mid(strKey3, 3, 2) & Mid(strKey5, 1, 1) & Mid(strKey3, 1, 1)
        strCA = Mid(strKey4, 2, 1) & Mid(strKey4, 4, 1) & Mid(strKey2, 5, 1) & Mid(strKey1, 1, 2) & Mid(strKey5, 5, 1) & Mid(strKey1, 5, 1) & Mid(strKey3, 5, 1) & Mid(strKey5, 3, 1) & Mid(strKey2, 3, 1)
        intCharacterCode = Asc(Mid(strKey, 2, 1))
        If (intCharacterCode <> 88) Then
            Return False
        End If
        intCharacterCode = Asc(Mid(strKey, 5, 1))
        If (intCharacterCode <> 82) Then
            Return False
        End If
        intCharacterCode = Asc(Mid(strKey, 6, 1))
        If (intCharacterCode <> 85) Then
            Return False
        End If
        intCharacterCode = Asc(Mid(strKey, 9, 1))
        If (intCharacterCode <> 87) Then
            Return False
        End If

        For i = 1 To Len(strKey)
            ' Left keeps the first digit of each character's code, so a code of 77 gives 7 and any
            ' code of 100 or more gives 1. strCB ends up with ten digits.
            strCB = strCB & Left(Asc(Mid(strKey, i, 1)), 1)
        Next i

        For i = 1 To Len(strCB)
            ' Each digit d becomes the character with code 67+d, so digit 7 becomes code 74. The
            ' key is valid only when strCA equals this mapped string.
            strCC = strCC & Chr(67 + CInt(Mid(strCB, i, 1)))
        Next i

        If (strCA <> strCC) Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Same scheme as ValidateKeyDranoLiaOCR, with different positions and fixed codes. IsRegister
    ''' runs it on the decrypted stored key.
    ''' </summary>
    Public Function ValidateKeyDranoLia(ByVal strKey1 As String, ByVal strKey2 As String, ByVal strKey3 As String, ByVal strKey4 As String, ByVal strKey5 As String) As Boolean
        Dim intCharacterCode As Integer
        Dim strAllKey As String
        Dim strKey As String
        Dim strCA As String
        Dim strCB As String
        Dim strCC As String
        Dim i As Integer
        If (Trim(strKey1) = "" Or Trim(strKey2) = "" Or Trim(strKey3) = "" Or Trim(strKey4) = "" Or Trim(strKey5) = "") Then
            Return False
        End If

        If Not (Len(strKey1) = 5) Or Not (Len(strKey2) = 5) Or Not (Len(strKey3) = 5) Or Not (Len(strKey4) = 5) Or Not (Len(strKey5) = 5) Then
            Return False
        End If
        If (Mid(strKey1, 3, 1) = Mid(strKey3, 2, 1)) = False Then
            Return False
        End If
        If (Mid(strKey2, 1, 1) = Mid(strKey5, 1, 1)) = False Then
            Return False
        End If
        If (Mid(strKey3, 1, 1) = Mid(strKey4, 1, 1)) = False Then
            Return False
        End If
        strAllKey = strKey1 & strKey2 & strKey3 & strKey4 & strKey5
        strKey = Mid(strKey3, 5, 1) & Mid(strKey4, 5, 1) & Mid(strKey2, 4, 1) & Mid(strKey5, 3, 1) & Mid(strKey5, 5, 1) & Mid(strKey4, 2, 2) & Mid(strKey3, 1, 1) & Mid(strKey2, 2, 2)
        strCA = Mid(strKey4, 4, 1) & Mid(strKey1, 1, 2) & Mid(strKey5, 4, 1) & Mid(strKey5, 2, 1) & Mid(strKey2, 5, 1) & Mid(strKey1, 4, 2) & Mid(strKey3, 3, 2)
        intCharacterCode = Asc(Mid(strKey, 3, 1))
        If (intCharacterCode <> 66) Then
            Return False
        End If
        intCharacterCode = Asc(Mid(strKey, 5, 1))
        If (intCharacterCode <> 73) Then
            Return False
        End If
        intCharacterCode = Asc(Mid(strKey, 6, 1))
        If (intCharacterCode <> 68) Then
            Return False
        End If
        intCharacterCode = Asc(Mid(strKey, 10, 1))
        If (intCharacterCode <> 74) Then
            Return False
        End If

        For i = 1 To Len(strKey)
            ' Right keeps the last digit of each character's code, so a code of 77 gives 7 and a
            ' code of 105 gives 5.
            strCB = strCB & Right(Asc(Mid(strKey, i, 1)), 1)
        Next i

        For i = 1 To Len(strCB)
            ' Digits map with an offset of 65 here, so digit 7 becomes code 72. The key is valid
            ' only when strCA equals the mapped string.
            strCC = strCC & Chr(65 + CInt(Mid(strCB, i, 1)))
        Next i

        If (strCA <> strCC) Then
            Return False
        End If
        Return True

    End Function

    ' Return MAC ADDRESS
    Public Function GetMACAddress() As String


        ' Returns the MAC of the first IP-enabled adapter with the colons removed, so six
        ' two-character pairs become twelve characters. Every adapter object is disposed, and an
        ' empty string is returned when no adapter is IP-enabled.
        Dim moMAC As Management.ManagementClass = New Management.ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim moMACs As Management.ManagementObjectCollection = moMAC.GetInstances
        Dim objMo As Management.ManagementObject
        GetMACAddress = String.Empty
        For Each objMo In moMACs
            If GetMACAddress = String.Empty Then
                If CBool(objMo("IPEnabled")) Then GetMACAddress = objMo("MacAddress").ToString
            End If
            objMo.Dispose()
        Next
        GetMACAddress = GetMACAddress.Replace(":", "")
    End Function

    Public Function Isdomain() As Boolean
        Try
            ' GetComputerDomain throws when the machine is not joined to a domain or the domain
            ' cannot be reached, and that is reported as False.
            If System.DirectoryServices.ActiveDirectory.Domain.GetComputerDomain().ToString = "" Then
                Return False

            Else
                Return True

            End If
        Catch ex As Exception
            Return False
        End Try
    End Function


    Public Function chkDomainAvailability(ByVal strDomainUserName As String) As Boolean
        Dim strDomain As String
        strDomain = Trim(strDomainUserName)
        Try
            If (strDomainUserName.Contains("\")) Then
                strDomainUserName = strDomainUserName.Substring(0, strDomainUserName.IndexOf("\"))
                If (String.Compare(strDomainUserName, Environment.MachineName, True) = 0) Then
                    Return False

                ElseIf (strDomainUserName = "127.0.0.1") Then
                    Return False
                ElseIf (strDomainUserName = "..") Then
                    Return False
                ElseIf (strDomainUserName = ".") Then
                    Return False
                ElseIf (strDomainUserName = "localhost") Then
                    Return False

                Else
                    Return True

                End If

            ElseIf (strDomainUserName.Contains("@")) Then

                Return True
            Else
                Return False

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Detaches dbName when its primary file still exists on disk, keeping full-text index files.
    ''' If the database is registered but its file is gone, it is dropped instead. Returns quietly
    ''' when the database is not on the instance, and errors go to WriteLog and MsgBox.
    ''' </summary>
    Public Sub dbDetach()
        Dim cmdDetach As SqlCommand
        sqlInstanceName = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName")
        Dim conn As New SqlConnection("Data Source='" + sqlInstanceName + "';Integrated Security=True")
        Try
            conn.Open()

            cmdDetach = New SqlCommand("SELECT COUNT(*) FROM sys.databases WHERE [Name] = @dbName")
            cmdDetach.Parameters.AddWithValue("@dbName", If(dbName, ""))
            cmdDetach.Connection = conn
            If cmdDetach.ExecuteScalar() = 0 Then
                cmdDetach.Dispose()
                conn.Dispose()
                Exit Sub
            End If
            conn.Close()

            conn.Open()


            cmdDetach = New SqlCommand()
            cmdDetach.CommandText = "SELECT filename FROM master..sysdatabases where name=@dbName"
            cmdDetach.Parameters.AddWithValue("@dbName", If(dbName, ""))
            cmdDetach.Connection = conn

            ' File.Exists receives the primary data file path recorded in master..sysdatabases,
            ' and the result decides between detach and drop.
            If File.Exists(cmdDetach.ExecuteScalar) Then

                cmdDetach = New SqlCommand()

                cmdDetach.CommandText = "EXEC master.dbo.sp_detach_db @dbname = @detachDbName, @keepfulltextindexfile=N'true'"
                cmdDetach.Parameters.AddWithValue("@detachDbName", If(dbName, ""))
            Else
                cmdDetach = New SqlCommand()

                ' The name is bracket-quoted with any ] doubled, since DROP DATABASE cannot take
                ' the name as a parameter.
                cmdDetach.CommandText = "DROP DATABASE [" + Replace(dbName, "]", "]]") + "]"
            End If
            cmdDetach.Connection = conn
            cmdDetach.ExecuteNonQuery()
            cmdDetach.Dispose()
            conn.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Detaches dbName from the instance named in sqlInstanceName with sp_detach_db. Errors are
    ''' logged; flag True rethrows them to the caller, while False swallows them. The Finally
    ''' disposes the command and connection on every path, including the early exit when the
    ''' connection does not open.
    ''' </summary>
    Public Sub dbDetach(ByVal flag As Boolean)

        connForAtach = New SqlConnection("Data Source='" + sqlInstanceName + "';Integrated Security=True")
        Try
            cmdAtach = New SqlCommand()
            Try
                connForAtach.Open()
            Catch ex As Exception
                WriteLogServer(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString())
                End If
                If flag = True Then
                    Throw ex
                End If

                Exit Sub

            End Try
            cmdAtach.CommandText = "EXEC master.dbo.sp_detach_db @dbname = @detachDbName, @keepfulltextindexfile=N'true'"
            cmdAtach.Parameters.AddWithValue("@detachDbName", If(dbName, ""))
            cmdAtach.Connection = connForAtach
            Try
                cmdAtach.ExecuteNonQuery()
            Catch ex As Exception
                WriteLogServer(ex.ToString)
                If show_error Then
                    MessageBox.Show(ex.ToString())
                End If
                If flag Then
                    Throw (ex)


                End If
            End Try
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            If flag Then
                Throw (ex)

            End If
        Finally
            cmdAtach.Dispose()
            connForAtach.Close()
            connForAtach.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Encrypts UTF-8 text with Rijndael in CBC mode. The key comes from PasswordDeriveBytes over
    ''' the pass phrase, ASCII salt, hash name and iteration count, taking keySize/8 bytes (192
    ''' gives 24). The IV is the ASCII bytes of initVector, whose length must match the 16-byte
    ''' block size. The result is Base64; any failure is logged and Nothing is returned.
    ''' </summary>
    Public Function Encrypt(ByVal plainText As String, _
 ByVal passPhrase As String, _
 ByVal saltValue As String, _
 ByVal hashAlgorithm As String, _
 ByVal passwordIterations As Integer, _
 ByVal initVector As String, _
 ByVal keySize As Integer _
 ) As String
        Try


            Dim initVectorBytes As Byte()
            initVectorBytes = Text.Encoding.ASCII.GetBytes(initVector)


            Dim saltValueBytes As Byte()
            saltValueBytes = Text.Encoding.ASCII.GetBytes(saltValue)

            Dim plainTextBytes As Byte()
            plainTextBytes = Text.Encoding.UTF8.GetBytes(plainText)

            Dim password As PasswordDeriveBytes
            password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)


            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC

            Dim encryptor As ICryptoTransform
            encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream()

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, _
 encryptor, _
 CryptoStreamMode.Write)

            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
            cryptoStream.FlushFinalBlock()


            Dim cipherTextBytes As Byte()
            cipherTextBytes = memoryStream.ToArray()

            memoryStream.Close()
            cryptoStream.Close()


            Dim cipherText As String
            cipherText = Convert.ToBase64String(cipherTextBytes)


            Return cipherText
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reverses Encrypt with the same key derivation, so every parameter must equal the ones used
    ''' to encrypt. Bad Base64, a Nothing input, or a key that leads to a padding error are logged
    ''' and return Nothing.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, _
 ByVal passPhrase As String, _
 ByVal saltValue As String, _
 ByVal hashAlgorithm As String, _
 ByVal passwordIterations As Integer, _
 ByVal initVector As String, _
 ByVal keySize As Integer _
 ) As String
        Try


            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

            Dim cipherTextBytes As Byte()
            cipherTextBytes = Convert.FromBase64String(cipherText)

            Dim password As PasswordDeriveBytes
            password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged()
            symmetricKey.Mode = CipherMode.CBC

            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream(cipherTextBytes)

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, _
 decryptor, _
 CryptoStreamMode.Read)

            Dim plainTextBytes As Byte()
            ' ReDim takes an upper bound, so the buffer has cipherTextBytes.Length + 1 bytes. That
            ' is at least the plaintext size, since padded ciphertext is never shorter, and only
            ' the bytes that Read reports are turned into text.
            ReDim plainTextBytes(cipherTextBytes.Length)

            Dim decryptedByteCount As Integer
            decryptedByteCount = cryptoStream.Read(plainTextBytes, _
 0, _
 plainTextBytes.Length)

            memoryStream.Close()
            cryptoStream.Close()


            Dim plainText As String
            plainText = Encoding.UTF8.GetString(plainTextBytes, _
 0, _
 decryptedByteCount)

            Return plainText
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the inner text of the first element named by tag in the loaded catalog. An unknown
    ''' tag makes Item(0) Nothing, and the resulting error is logged and Nothing returned.
    ''' </summary>
    Public Function Message(ByVal tag As String) As String
        Try
            Dim nodes As System.Xml.XmlNodeList = xmldoc.GetElementsByTagName(tag)

            Return nodes.Item(0).InnerText
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())

            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads the icon once and reuses it for every form. Resolving the resource through objSerMan's
    ''' type requires the settings form to exist, and any failure is ignored.
    ''' </summary>
    Public Sub LoadApplicationIcon(ByVal frm As Form)
        Try
            If (newImage Is Nothing) Then
                newImage = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(objSerMan.GetType(), "AppIcon.ico"))
            End If
            frm.Icon = newImage

            ' Every icon assignment also trims the working set through OptimizeMemory.
            OptimizeMemory()

        Catch ex As Exception

        End Try
    End Sub

    Public Sub OptimizeMemory()
        Try
            Dim p As Process = Process.GetCurrentProcess()
            SetProcessWorkingSetSize(p.Handle, -1, -1)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Public Sub WaitCursor()
        Try
            curCursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Public Sub DefaultCursorSB()
        Try
            Cursor.Current = curCursor
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Public Sub SetThreadSkin()

        Try
            ' Applies strSkinName to the DevExpress default look and feel, so it reaches forms
            ' that follow the default.
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = strSkinName
        Catch ex As Exception
            WriteLog(ex.ToString())

            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Calls the ABSOLUTENAMEPATH procedure through objDB, with ID set to the first 10 characters
    ''' of filefolderid and STATE set to stateDelete, which defaults to N. The five ArrayLists are
    ''' parallel: index 0 describes ID and index 1 describes STATE. An ID shorter than 10 characters
    ''' throws, and the result becomes False&gt;False.
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String, Optional ByVal stateDelete As String = "N") As String
        Dim mycoll, myparameter, myoutPara, myDataType, mySize As ArrayList
        GetPath = ""
        Try

            mycoll = New ArrayList
            myoutPara = New ArrayList
            myparameter = New ArrayList
            myDataType = New ArrayList
            mySize = New ArrayList

            mycoll.Add("ID")
            myoutPara.Add(filefolderid.Substring(0, 10))
            myparameter.Add(1)
            myDataType.Add(SqlDbType.Char)
            mySize.Add(10)

            mycoll.Add("STATE")
            myoutPara.Add(stateDelete)
            myparameter.Add(1)
            myDataType.Add(SqlDbType.Char)
            mySize.Add(1)

            GetPath = objDB.storeProcedureScalar("DBO.[ABSOLUTENAMEPATH]", mycoll, myoutPara, myparameter, myoutPara, myDataType, mySize)

        Catch ex As Exception
            WriteLog(ex.ToString())
            GetPath = "False>False"

            If show_error Then
                MsgBox(ex.ToString())
            End If
        Finally
            objDB.sqlcmd.Dispose()
            mycoll = Nothing
            myoutPara = Nothing
        End Try
    End Function

    Public Function GetDriveType(ByVal DriveLetter As String) As Integer
        ' Looks up a drive such as C: through WMI win32_logicaldisk and returns its DriveType
        ' code, logging the code with its description (for example, 3 is local and 4 is network).
        ' On Error Resume Next skips any failing line, so for an unknown drive the type stays
        ' empty and the converted result is 0.
        On Error Resume Next
        Dim moDrive As Management.ManagementObject = New Management.ManagementObject("win32_logicaldisk.deviceid=""" & DriveLetter & """")
        Dim strReturn As String
        Dim strDriveType As String
        moDrive.Get()
        strDriveType = moDrive("DriveType").ToString
        Select Case strDriveType
            Case 0
                strReturn = "Unknown"
            Case 1
                strReturn = "No Root Directory"
            Case 2
                strReturn = "Removable Disk"
            Case 3
                strReturn = "Local Disk"
            Case 4
                strReturn = "Network Drive"
            Case 5
                strReturn = "Compact Disc"
            Case 6
                strReturn = "RAM Disk"
            Case Else
                strReturn = "Unknown"
        End Select
        moDrive = Nothing
        WriteLogServer("Disk drive type is " & strDriveType & " and description is " & strReturn)
        GetDriveType = CInt(strDriveType)

    End Function


    ''' <summary>
    ''' Recursively copies Src into Dst, creating folders and overwriting files. Attributes on an
    ''' existing target file are cleared first so read-only copies can be replaced. The return value
    ''' is blnCopyRepException: True means a copy failed, and False means everything was copied.
    ''' </summary>
    Public Function copyDirectory(ByVal Src As String, ByVal Dst As String) As Boolean
        Dim parbool As Boolean
        Dim file As String
        Dim iscontain As String
        Dim strRelPath As String
        Try
            If blnCopyRepException Then
                Return blnCopyRepException
            End If

            ' Dst always ends with a separator, so appending a bare name works. For example, with
            ' Dst E:\B the file D:\A\x.txt becomes E:\B\x.txt, and the subfolder D:\A\sub recurses
            ' into E:\B\sub.
            If Not Dst.EndsWith(System.IO.Path.DirectorySeparatorChar) Then Dst &=
              System.IO.Path.DirectorySeparatorChar

            If Not System.IO.Directory.Exists(Dst) Then System.IO.Directory.CreateDirectory(Dst)

            Dim folders As String() = System.IO.Directory.GetFileSystemEntries(Src)

            For Each file In folders
                If System.IO.Directory.Exists(file) Then
                    ' The nested call's return value is not used. The flag check after each entry
                    ' is what carries a failure up through every level.
                    copyDirectory(file, Dst & System.IO.Path.GetFileName(file))
                Else
                    If System.IO.File.Exists(Dst & System.IO.Path.GetFileName(file)) Then
                        System.IO.File.SetAttributes(Dst & System.IO.Path.GetFileName(file), FileAttributes.Normal)
                    End If
                    System.IO.File.Copy(file, Dst & System.IO.Path.GetFileName(file), True)
                End If
                If blnCopyRepException Then
                    Return blnCopyRepException
                End If
            Next

        Catch ex As Exception

            ' On failure, the last path segment of the entry being processed is passed to
            ' dbo.ABSOLUTENAMEPATH only to add a readable path to the log line. A lookup error is
            ' ignored.
            If file IsNot Nothing Then iscontain = file.Substring(file.LastIndexOf("\") + 1)
            Try


                strRelPath = objDB.cmdExecuteScalar("SELECT  dbo.ABSOLUTENAMEPATH('" + Replace(iscontain.ToString, "'", "''") + "','X')", False)
            Catch ex1 As Exception

            End Try
            WriteLogServer("File is - " & strRelPath & ex.ToString)

            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            blnCopyRepException = True
        Finally
            parbool = blnCopyRepException
        End Try
        Return parbool
    End Function


    Public Function CheckWinSearchVersion() As Integer
        Dim intversion As Integer
        Try


            ' Reads the first two characters of the CurrentVersion value under the Windows Search
            ' key as an integer. A missing key or an unparseable value gives 0.
            If Not (Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows Search") Is Nothing) Then
                intversion = CInt(Mid(Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows Search").GetValue("CurrentVersion").ToString, 1, 2))
                Return intversion
            Else

                intversion = 0
            End If
        Catch ex As Exception

            intversion = 0
        End Try
    End Function

    Public Function CheckWinSearchServiceStatus() As String

        Dim wsearchService As ServiceController

        Dim wsearch_status As String


        ' Returns the Windows Search service status text, such as Running, or notFound when the
        ' service cannot be queried.
        Try
            wsearchService = New ServiceController("Windows Search")
            wsearch_status = wsearchService.Status.ToString

            wsearchService.Dispose()

        Catch ex As Exception
            Return "notFound"
        End Try
        Return wsearch_status
    End Function

    Public Function is64Bit() As Boolean
        Dim blnVal As Boolean = False

        ' True when the ProgramFiles(x86) environment variable is set, the same test that
        ' CheckOsVersion uses.
        If Not Environment.GetEnvironmentVariable("ProgramFiles(x86)") Is Nothing OrElse Environment.GetEnvironmentVariable("ProgramFiles(x86)") <> "" Then
            blnVal = True
        End If
        Return blnVal

    End Function


    Public Sub StartWSearchService()

        Dim objservice As ManagementObject

        Try
            ' Reads the StartMode of the WSearch service through WMI. A missing service makes Get
            ' throw, which is logged.
            objservice = New ManagementObject("Win32_Service.Name='WSearch'")
            objservice.Get()
            Dim retVal = objservice("StartMode").ToString
            objservice.Dispose()
        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


    Function CheckWinSearchService() As Boolean

        Dim wsearchService As ServiceController

        Try
            ' Issues a start for Windows Search when it is Stopped, without waiting for it to run.
            ' Returns False only when the service cannot be queried or started.
            wsearchService = New ServiceController("Windows Search")
            If wsearchService.Status = ServiceControllerStatus.Stopped Then
                wsearchService.Start()

            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            wsearchService.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Deletes a folder depth-first, clearing attributes on each file and on the folder so
    ''' read-only items can be removed. If a subfolder fails, that call returns False and the parent
    ''' keeps going. The final non-recursive Directory.Delete on the still non-empty parent then
    ''' throws, so False reaches the top with part of the tree already gone.
    ''' </summary>
    Public Function DeleteFolder(ByVal dirName As String) As Boolean
        Try

            Dim folders As String()

            If Not dirName.EndsWith(System.IO.Path.DirectorySeparatorChar) Then dirName &=
              System.IO.Path.DirectorySeparatorChar

            folders = System.IO.Directory.GetFileSystemEntries(dirName)
            Dim fileFold As String
            For Each fileFold In folders
                If System.IO.Directory.Exists(fileFold) Then
                    Call DeleteFolder(fileFold)
                ElseIf System.IO.File.Exists(fileFold) Then
                    System.IO.File.SetAttributes(fileFold, FileAttributes.Normal)
                    System.IO.File.Delete(fileFold)
                End If
            Next

            Dim dirDel As New System.IO.DirectoryInfo(dirName)

            dirDel.Attributes = FileAttributes.Normal

            System.IO.Directory.Delete(dirName)

            dirDel = Nothing
            Return True

        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If

            Return False
        End Try
    End Function

    Public Function getServiceLogon(ByVal serName As String) As String
        Dim serView As ManagementObjectSearcher
        Try
            ' Returns the account the service runs under (Win32_Service startname) for the first
            ' match, or an empty string when nothing matches or the query fails.
            Dim query As SelectQuery = New SelectQuery(String.Format("select name, startname from Win32_Service where name = '{0}'", serName))
            serView = New System.Management.ManagementObjectSearcher(query)

            For Each prop As ManagementObject In serView.Get()
                getServiceLogon = prop("startname").ToString
                Exit Function
            Next

            getServiceLogon = ""

        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            getServiceLogon = ""

        End Try
    End Function

    Public Function getSerStartMode(ByVal serName As String) As String
        Try


            Dim serStartType As ManagementObject

            ' Maps the WMI StartMode to display text: Disabled stays Disabled and Auto becomes
            ' Automatic. The third test compares a literal with itself and always holds, so every
            ' other mode is reported as Manual.
            serStartType = New ManagementObject("Win32_Service.Name='" & serName & "'")
            serStartType.Get()

            If serStartType("StartMode").ToString = "Disabled" Then
                Return "Disabled"
            ElseIf serStartType("StartMode").ToString = "Auto" Then
                Return "Automatic"
            ElseIf "StartMode".ToString = "StartMode" Then
                Return "Manual"

            End If

            getSerStartMode = ""


        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            getSerStartMode = ""
        End Try
    End Function

    Public Function chkServices(ByVal strServiceName As String) As Boolean
        ' Recreates the shared controllers on each call, replacing the docsFileServer and docsSQL
        ' that Start_Service and Stop_Service use.
        docsFileServer = New ServiceController("DranoLiaileServer")
        docsSQL = New ServiceController("MSSQL$ZENVAVAN")
        docsOCRSB = New ServiceController("MelranexOCRPro")

        Try


            ' Running gives True and Stopped gives False. Other states such as StartPending, an
            ' unknown service name or a query error fall through to False. SQL counts as running
            ' when the database instance is not this install's.
            If strServiceName = "fileserver" Then

                docsFileServer.Refresh()
                If docsFileServer.Status = ServiceControllerStatus.Running Then
                    Return True
                ElseIf docsFileServer.Status = ServiceControllerStatus.Stopped Then
                    Return False
                End If

            ElseIf strServiceName = "sqlservices" Then
                If blnSQLhandleByUS = True Then
                    docsSQL.Refresh()
                    If docsSQL.Status = ServiceControllerStatus.Running Then
                        Return True
                    ElseIf docsSQL.Status = ServiceControllerStatus.Stopped Then
                        Return False
                    End If
                Else
                    Return True
                End If


            ElseIf strServiceName = "ocrservice" Then

                docsOCRSB.Refresh()
                If docsOCRSB.Status = ServiceControllerStatus.Running Then
                    Return True
                ElseIf docsOCRSB.Status = ServiceControllerStatus.Stopped Then
                    Return False
                End If
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function


    Public Function getSerDescription(ByVal strSerName As String) As String
        Try


            Dim serView As ManagementObjectSearcher

            ' Same query pattern as getServiceLogon, returning the service description or an empty
            ' string.
            Dim query As SelectQuery = New SelectQuery(String.Format("select description from Win32_Service where name = '{0}'", strSerName))
            serView = New System.Management.ManagementObjectSearcher(query)

            For Each prop As ManagementObject In serView.Get()
                getSerDescription = prop("description").ToString
                Exit Function
            Next

            getSerDescription = ""


        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
            getSerDescription = ""
        End Try
    End Function

    Public Sub SetRegistryRights()
        Try
            ' Grants the Everyone group full control, inherited by subkeys, on the application key
            ' and the trial key. Both keys must exist and be writable; otherwise the error is
            ' logged.
            Dim reg As New RegistrySecurity

            Dim ra As New RegistryAccessRule("everyone", RegistryRights.FullControl, _
                                                    InheritanceFlags.ContainerInherit, _
                                                    PropagationFlags.None, AccessControlType.Allow)

            reg.AddAccessRule(ra)

            Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetAccessControl(reg)
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetAccessControl(reg)

        Catch ex As Exception

            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub


    'Gets the UNC path of a given path. Path must be mapped
    Public Function UNCPath(ByVal strPath As String) As String
        Try

            Dim intLen As Integer
            Dim intResult As Integer
            Dim lpUnc As String
            Dim resultString As System.Text.StringBuilder

            intLen = 255
            resultString = New System.Text.StringBuilder(intLen)

            ' Only the drive part is passed, so Z:\Reports looks up Z:. The remote name lands in
            ' resultString, which has a capacity of 255.
            intResult = WNetGetConnection(Microsoft.VisualBasic.Left(strPath, 2), resultString, intLen)

            ' The Select only fills lpUnc, which is not returned. Both branches below return the
            ' buffer, which stays empty when the call failed.
            Select Case intResult

                Case ERROR_BAD_DEVICE
                    lpUnc = "Error: Bad Device"

                Case ERROR_CONNECTION_UNAVAIL
                    lpUnc = "Error: Connection Un-Available"

                Case ERROR_EXTENDED_ERROR
                    lpUnc = "Error: Extended Error"

                Case ERROR_MORE_DATA
                    lpUnc = "Error: More Data"

                Case ERROR_NOT_SUPPORTED
                    lpUnc = "Error: Feature not Supported"

                Case ERROR_NO_NET_OR_BAD_PATH
                    lpUnc = "Error: No Network Available or Bad Path"

                Case ERROR_NO_NETWORK
                    lpUnc = "Error: No Network Available"

                Case ERROR_NOT_CONNECTED
                    lpUnc = "Error: Not Connected"

                Case NO_ERROR

            End Select

            If resultString.ToString.Trim <> "" Then
                Return resultString.ToString
            Else
                Return resultString.ToString
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)

        End Try

    End Function

    Private Const ERROR_BAD_DEVICE As Long = 1200
    Private Const ERROR_CONNECTION_UNAVAIL As Long = 1201
    Private Const ERROR_EXTENDED_ERROR As Long = 1208
    Private Const ERROR_MORE_DATA As Integer = 234
    Private Const ERROR_NOT_SUPPORTED As Long = 50
    Private Const ERROR_NO_NET_OR_BAD_PATH As Long = 1203
    Private Const ERROR_NO_NETWORK As Long = 1222
    Private Const ERROR_NOT_CONNECTED As Long = 2250
    Private Const NO_ERROR As Integer = 0

    ''' <summary>
    ''' The ANSI entry point matches the Declare's default ANSI string marshaling.
    ''' </summary>
    Private Declare Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionA" _
           (ByVal lpszLocalName As String, ByVal lpszRemoteName As System.Text.StringBuilder, _
            ByRef cbRemoteName As Integer) As Integer



    Public Const CONSTWIDTH = 170
    Public Const CONSTHEIGHT = 220

    ''' <summary>
    ''' GdPicture image handles. Zero means no image, which is why the code tests them directly as
    ''' Booleans.
    ''' </summary>
    Private m_main_Img, ThumbnailID As Integer

    ''' <summary>
    ''' Renders one page of an image, TIFF or PDF file into PNG thumbnail bytes. Files load through
    ''' GdPictureImaging, and through the viewer for PDFs when that load fails. The page count is
    ''' returned for PDF and TIFF. Returns Nothing when nothing loads, and ReleaseGDPImage runs
    ''' after each pass that does not throw.
    ''' </summary>
    Public Function CreateThumbnailNew(ByVal fpath As String, ByVal WT As Single, ByVal HT As Single, Optional ByRef intPageCount As Integer = 0, Optional ByVal intCurrPage As Integer = 1) As Byte()
        Dim myByte() As Byte
        Dim ThumbImage As New IO.MemoryStream
        Try
            ' License numbers are set on every call, before any load.
            oGDPViewver.SetLicenseNumber("GDPICTURE-LICENSE-KEY")
            oGdPictureImaging.SetLicenseNumber("GDPICTURE-LICENSE-KEY")
            oGDPViewver.PDFShowDialogForPassword = False
            oGDPViewver.SilentMode = True
            m_main_Img = oGdPictureImaging.CreateGdPictureImageFromFile(fpath)
            If (m_main_Img) Then
                ' The extension checks lower-case or upper-case the path first, so they ignore
                ' case.
                If fpath.ToLower.EndsWith("tiff") OrElse fpath.ToLower.EndsWith("tif") Then
                    oGdPictureImaging.TiffSelectPage(m_main_Img, intCurrPage)
                End If
                oGDPViewver.DisplayFromGdPictureImage(m_main_Img)

            Else
                If fpath.ToUpper.EndsWith("PDF") Then
                    oGDPViewver.DisplayFromFile(fpath)
                    m_main_Img = oGDPViewver.PdfRenderPageToGdPictureImage(200, intCurrPage)

                End If

            End If
            If (m_main_Img) Then
                If fpath.ToUpper.EndsWith("PDF") Then
                    intPageCount = oGDPViewver.PageCount
                ElseIf fpath.ToLower.EndsWith("tiff") OrElse fpath.ToLower.EndsWith("tif") Then
                    intPageCount = oGdPictureImaging.TiffGetPageCount(m_main_Img)

                End If

                Dim f_originalHeight As Integer = oGdPictureImaging.GetHeight(m_main_Img)
                Dim f_originalWidth As Integer = oGdPictureImaging.GetWidth(m_main_Img)

                ' Images smaller than the target in both dimensions keep their own size. For
                ' example, a 100x150 source with a 170x220 target stays 100x150, while a 2000x3000
                ' source gets the 170x220 target.
                If (HT > f_originalHeight And WT > f_originalWidth) Then
                    ThumbnailID = oGdPictureImaging.CreateThumbnailHQ(m_main_Img, f_originalWidth, f_originalHeight, System.Drawing.Color.Transparent)
                Else
                    ThumbnailID = oGdPictureImaging.CreateThumbnailHQ(m_main_Img, WT, HT, System.Drawing.Color.Transparent)
                End If

                If (ThumbnailID) Then
                    Dim oImage As New System.Drawing.Bitmap(oGdPictureImaging.GetBitmapFromGdPictureImage(ThumbnailID))
                    oImage.Save(ThumbImage, System.Drawing.Imaging.ImageFormat.Png)
                    myByte = ThumbImage.ToArray()
                    ThumbImage.Close()
                    ThumbImage.Dispose()
                    oImage.Dispose()
                End If

                oGdPictureImaging.ReleaseGdPictureImage(ThumbnailID)
            End If


            ReleaseGDPImage()
            Return myByte
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())

            End If
        End Try
    End Function
    Public Sub ReleaseGDPImage()
        Try
            ' Releases the main image, closes the viewer document and zeroes m_main_Img, so a
            ' second call does nothing.
            If m_main_Img Then
                oGdPictureImaging.ReleaseGdPictureImage(m_main_Img)
                oGDPViewver.CloseDocument()
                m_main_Img = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

End Module
