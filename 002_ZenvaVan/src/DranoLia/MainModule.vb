' Starts the desktop application and holds the state its forms share through public module fields.
' Main hooks exception logging and makes sure the per-user registry key exists. A one-letter
' command-line switch then decides silent mode and whether the single-instance check runs. After
' that Main runs registration, first-run setup, service handles, settings, server login and
' printer setup in a fixed order, builds the main form and runs it. FirtRunCode upgrades the
' database's stored procedures once through the shared objDB connection, calling DeleteProcedure
' before CreateNewFolder and CreateNewDrawer, and then runs bundled installers. WaitClient and
' SocketConnect_Check probe the local database service and a local TCP port.
Option Explicit On

Imports System.IO
Imports System.Collections
Imports System.Xml
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.IO.Path
Imports CDIntfEx
Imports FirebirdSql.Data.FirebirdClient
Imports Openvault
Imports DevExpress.UserSkins
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Management
Imports System.Configuration

Namespace DranoLia
Partial Module MainModule


    ''' <summary>
    ''' These Win32 imports take window handles as Integer; SW_SHOWNORMAL (1) is the standard show
    ''' command passed to ShowWindow.
    ''' </summary>
    Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    Private Const SW_SHOWNORMAL As Short = 1
    Public Declare Auto Function SetLayeredWindowAttributes Lib "User32.Dll" (ByVal hWnd As Integer, ByVal crKey As Integer, ByVal Alpha As Byte, ByVal dwFlags As Integer) As Boolean


    ''' <summary>
    ''' CONSTWIDTH and CONSTHEIGHT equal the starting values of WT and HT below (180 and 250).
    ''' </summary>
    Public Const CONSTWIDTH As Integer = 180
    Public Const CONSTHEIGHT As Integer = 250
    Public Const NOTH As Integer = 50
    Public objclsDVSBMIPC As clsIPC

    Public blnAddinsCheckOut As Boolean
    Public blnColumnChooser As Boolean = True
    Public dsColumnChooser As DataSet
    ''' <summary>
    ''' Both start as an ascending sort; sortString joins a column name and a direction with one
    ''' space, as in "Name asc".
    ''' </summary>
    Public strAscDesc As String = "asc"
    Public sortString As String = "Name asc"
    Public alternateRow As Boolean = True
    Public colorOddrows As Boolean = True
    Public useDVPDFView As Boolean = True
    Private blnProcessed As Boolean = False
    Public newImage As Icon
    Public blnDeleteFailed As Boolean = False
    Public StrCompanyName As String
    Public blnNobtn As Boolean = False
    Public blnDeleteAction As Boolean = False
    Public blnDelFromMain As Boolean = False
    Private arrFolderExits As New ArrayList()
    Public blnOpenDialog As Boolean = False
    Public blnRenameDelete As Boolean = False
    Public iOcrPg As Short

    ''' <summary>
    ''' Main fills xmldoc from the embedded message.xml resource right after the instance check,
    ''' before any other startup routine runs, so later routines can read messages from it.
    ''' </summary>
    Public xmldoc As New XmlDocument
    Public xmlSetting As New XmlDocument
    Public strDVTitle As String = "Melranex Professional"
    Public strDVTitleLong As String = "Melranex Professional"
    Friend objMain As frmMain
    Public arrParam As ArrayList
    Public arrValue As ArrayList
    Public fbReader As FbDataReader
    Public preNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private curCursor As Cursor

    Public ShowHiddenFolder As Short = 2 '2:Do not display;1:Display paticular folder;0:Display all
    Public cutNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Public blnFlagDragCopy As Boolean

    'mailing
    Public olUserName As String
    Public arrMail As ArrayList
    Public arrAtta As ArrayList
    Public mailProfId As String
    Public attaProfId As String

    'Disconnect 
    Public htTabCollection As New Hashtable
    Public objDisConn As frmDisconnect


    Public objProg As frmProgress
    Public blnExit As Boolean
    Public blnSilent As Boolean


    Public objLogin As frmLogin
    Public blnOuttoIn As Boolean
    Public blnDragRight As Boolean
    'variable to store the file name which were not selected to the plugin
    Public arrNotDeleted As New ArrayList
    'for displaying message while deleting it checks it from that code
    Public blnImportDelete As Boolean
    Public socketException As Exception

    Private blnStart_ontime As Boolean = True
    Public objfrmPrompt As frmWinSearchPrompt
    Public msgForm As DevExpress.XtraEditors.XtraMessageBox
    Public dsFile As DataSet
    Public dsProfileProperty As DataSet

    Public mySocket As clsClientSocket
    Public strDupMsg As String
    Public strVersionNote As String
    Public blnCreateVersion As Boolean = False
    Public blnImport As Boolean
    Public blnScan As Boolean
    Public blnDragOrCopy As Boolean

    'to check while cutting if some one cuts file and some file and prompt for move file
    Public arrCutCopyList As ArrayList
    Public arrDragDropList As ArrayList
    Public strDownloadPath As String
    Public strCutorCopy As String
    Public intSaveSearchNo As Short
    Public dsSaveSearch As DataSet
    Public blnStatusScan As Boolean = True

    Public frmImport As frmAddFileFolder
    Public blnSearchThread As Boolean = True
    Public blnRename As Boolean
    Public blnShowProgresbar As Boolean

    Public blnSaveSearch As Boolean
    Public blnEnterPress As Boolean = False

    Public blnCheckoutScan As Boolean = True
    Public blnAccessPath As Boolean = True

    Public iconList As New ImageList
    Public iconlistlarge As New ImageList
    Public Show_Error As Boolean = False
    Public IconArrayMain As New ArrayList

    Public iconCombo As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Public clsIcon As New clsGetIcon
    Public dsTreeview As DataSet
    Public blnLC As Boolean = True
    Public blnClickOnGrid As Boolean = False
    Private regEx As Regex
    Public bolnode As Boolean
    ''ViewDocBox
    Public Const NoofImg As Integer = 4
    ''' <summary>
    ''' ImageFileName holds NoofImg (4) names, while ImageCollection(4) declares indices 0 to 4,
    ''' which is five slots, so index 4 has no matching file name.
    ''' </summary>
    Public ImageFileName() As String = New String() {"Up.png", "Down.png", "Plus.png", "Minus.png"}
    Public ImageCollection(4) As Bitmap
    Public NewTasksIn As Short
    Public NewTaskInNotes As Short
    Public NewTaskOutNotes As Short
    Public dtPersonalTask As New DataTable
    Private dtTasks As New DataTable
    ''' <summary>
    ''' Declared WithEvents, so procedures in this module can handle its events through Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents cdi As New CDIntfExClass

    Private WithEvents objOpenvault As New frmOpenvault
    Public blnBurningCancel As Boolean
    Private strPdfFilepath As String
    Public frmDelYesNo As Form
    Public blnCancelProg As Boolean

    Public blnDelete As Boolean = False
    Public ExistMessage As Boolean = False

    'for formated view
    Public WT As Single = 180
    Public HT As Single = 250

    ''' <summary>
    ''' hashtable for saving part information for view document
    ''' key=parentid and value=hashtable
    ''' </summary>
    Public htSelectedRow As New Hashtable
    Public strSkinID As Short = 0
    ''' <summary>
    ''' hashtable for one extenstion type document only one is open other is activated.
    ''' key=.pdf,.doc...
    ''' </summary>
    Public hstfrmedit As New Hashtable
    ''' <summary>
    ''' pdfeditor:hashtable for one extenstion type document only one pdfeditor activated.
    ''' key=.pdf 
    ''' </summary>
    Public hstfrmPdfEditor As New Hashtable
    Public hstLargeIconList As New Hashtable
    Public arrExt As New ArrayList

    Public blnActivate As Boolean = False
    Public blnScanChkin_OCR As Boolean = False
    Public blnthumbnail As Boolean = False


    Public blnCtrl As Boolean
    Public blnMultiSelect As Boolean = False
    Public blnrightclick As Boolean = False

    Public frmobjpdfeditor As frmPdfEditor
    Public blnReorder_close As Boolean
    Public WaitDlgForm As DevExpress.Utils.WaitDialogForm
    ''' <summary>
    ''' WaitdlgObject has 101 slots (indices 0 to 100), and WiatdlgIdx starts at slot 0.
    ''' </summary>
    Private WaitdlgObject(100) As DevExpress.Utils.WaitDialogForm
    Private WiatdlgIdx As Short = 0

    Public blnRedrawTh As Boolean
    Public blnDelTh As Boolean
    Public blnThRefresh As Boolean
    Public TxtCurrpage As String
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
    'registration
    Public strEncryptedKey As String = ""
    Public strDecryptedKey As String = ""
    Public blnRegIn As Boolean = False
    Public blnRegister As Boolean = False
    Public blnRegistration As Boolean
    Public frmReg As frmRegister
    Public leftDays As Short
    Public blnDecrypt As Boolean

    Public blnDoubleClickOngrid As Boolean

    ''' <summary>
    ''' The current AppDomain is captured when the module initializes, and Main attaches the
    ''' unhandled-exception logger to it.
    ''' </summary>
    Private currDomin As AppDomain = AppDomain.CurrentDomain
    Public docsIndexer As ServiceController
    Public serFirebird As ServiceController
    Public strSoftVersion As String
    Public strDBVersion As String
    Public blnBackupRestoreRunning As Boolean
    Public xmlDocsRepo As String
    Public dsRep As DataSet
    Public dsMain As New DataSet
    Public blnOCR_Register As Boolean
    Public OCR_PageCount As String
    Public OCR_Key As String
    Public blnCheckoutOCR As Boolean

#Region "CMD Code"

    Sub Main(ByVal cmdPara As String())

        Dim objclsIndexing As ClsIndexing
        Dim blnAutomate As Boolean

        ' Both handlers only log. Application.ThreadException catches exceptions on the Windows
        ' Forms message loop and lets the loop go on, while the AppDomain handler logs before the
        ' process ends.
        AddHandler currDomin.UnhandledException, AddressOf MYExceptionHandler
        AddHandler Application.ThreadException, AddressOf UHThreadEX
        Try
            objclsIndexing = New ClsIndexing

            ' If the per-user key is missing, it is created and RegistryEntry runs. FirtRunCode
            ' later opens this same key to read FirstRun, DocsLocation and DBpwd.
            If Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro") Is Nothing Then
                Registry.CurrentUser.CreateSubKey("Software\Melranex\DVPro")
                RegistryEntry()

            End If

            ' "S" sets silent mode, runs the instance check and waits for the database service.
            ' "D" skips the instance check. "A" runs the check but sets silent mode only after
            ' login. Any other value, or no argument at all, runs the check without silent mode.
            ' End stops the process at once, so nothing after it in Main runs.
            If cmdPara.Length > 0 Then
                If cmdPara(0) = "S" Then
                    blnSilent = True
                    If DocavaultRunning() Then End
                    ' A silent start waits here until the database service reports Running or
                    ' Stopped, so login does not begin while the service is still starting.
                    WaitClient()
                ElseIf cmdPara(0) = "D" Then
                    blnSilent = False
                ElseIf cmdPara(0) = "A" Then
                    blnAutomate = True
                    If DocavaultRunning() Then End
                Else
                    blnSilent = False
                    If DocavaultRunning() Then End
                End If

            Else
                If DocavaultRunning() Then End
            End If
            xmldoc.Load(New StreamReader(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(MainModule), "message.xml")))

            ProductRegistration()
            FirtRunCode()
            docsIndexer = New ServiceController("MelranexOCRPro")
            serFirebird = New ServiceController("Firebird Server - DefaultInstance")
            CheckXMLFile()
            xmlDocsRepo = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\ZenvaVan.xml"
            objclsDVSBMIPC = New clsIPC()
            ' CShort throws on a Skin setting that is not numeric, and the Catch below then ends
            ' startup before the main form exists.
            strSkinID = CShort(getXml("Skin"))
            BonusSkins.Register()
            ' The version comes from the machine-wide key. If that key is absent, OpenSubKey
            ' returns Nothing and the call throws into the Catch.
            strSoftVersion = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("version")
            InstallWinSearch()
            ServerLogin(False, False)
            ' The flag is cleared only after the first ServerLogin, so that first call still sees
            ' it as True.
            blnStart_ontime = False
            ' With "A", blnSilent is still False while ServerLogin runs and becomes True only
            ' here, so only the steps after login run silently.
            If blnAutomate Then
                blnSilent = True
            End If
            IsCorrectDB()
            InitializePrinter()
            ' The main form has to exist before LoadImages and the caption and menu changes below,
            ' because all of them act on objMain.
            objMain = New frmMain
            LoadImages(objMain)

            OptimizeRepo()
            OCRLicenseKey()
            ' With both flags set, the OCR activation item is first enabled here and then hidden
            ' in the next block, and the main activation item ends up hidden. With only
            ' blnOCR_Register set, the trial caption stays and the main activation item is
            ' disabled.
            If blnRegister Then
                objMain.barStaticCoName.Caption = StrCompanyName
                objMain.mnuActivateMelranexOCR.Enabled = True
                objMain.mnuActivateMelranex.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            Else
                objMain.barStaticCoName.Caption = "This trial period will expire in " & CStr(leftDays) & " days"
            End If
            If blnOCR_Register Then
                objMain.mnuActivateMelranexOCR.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                objMain.BarstaticOcr.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                objMain.mnuActivateMelranex.Enabled = False
            End If
            MenuSetting()
            newImage = New Icon(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(objMain.GetType(), "AppIcon.ico"))
            ' Leftover files in the per-user temp subfolder are removed on each start, before
            ' indexing and before the main form appears.
            If System.IO.Directory.Exists(System.IO.Path.GetTempPath & "\Melranex") Then
                DeleteFolder(System.IO.Path.GetTempPath & "\Melranex")
            End If
            ' strDocsLocation is joined directly with "Docs", so it has to end with a path
            ' separator, just as FirtRunCode needs for "Tab\DVPro.FDB".
            objclsIndexing.CreateIndexing(strDocsLocation & "Docs")

            ' Application.Run blocks until the main form closes. The IPC object is disposed only
            ' on this normal path, because an exception goes straight to the Catch.
            Application.Run(objMain)
            objclsDVSBMIPC.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub MYExceptionHandler(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        WriteLog(e.ExceptionObject.ToString)

    End Sub

    Private Sub UHThreadEX(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        WriteLog(e.Exception.ToString)
    End Sub

    ''' <summary>
    ''' The Status value is cached, so Refresh is needed before each check. Start is called only
    ''' from Stopped, so a service in any other state is not waited for. After a start, the loop
    ''' polls every 100 ms with no limit and returns once Running or Stopped is reported.
    ''' </summary>
    Public Sub WaitClient()
        Try
            ' A fresh controller is built and disposed here. Main later assigns serFirebird a new
            ' controller, so this disposed instance is not used again.
            serFirebird = New ServiceController("Firebird Server - DefaultInstance")
            serFirebird.Refresh()
            If serFirebird.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                serFirebird.Start()
                serFirebird.Refresh()
                While serFirebird.Status <> ServiceControllerStatus.Running AndAlso serFirebird.Status <> ServiceControllerStatus.Stopped
                    Thread.Sleep(100)
                    serFirebird.Refresh()
                End While
            End If
            serFirebird.Dispose()
        Catch ex As Exception
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when a TCP connect to port 3831 on the first address resolved for
    ''' Localhost succeeds. Any exception, such as a refused connection or a resolve failure,
    ''' returns False, and Using closes the socket on every return path.
    ''' </summary>
    Public Function SocketConnect_Check() As Boolean
        Try
            Using objSocket As New System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            Dim objIpendP As IPEndPoint
            Dim ipAdd As System.Net.IPAddress = System.Net.Dns.Resolve("Localhost").AddressList(0)
            objIpendP = New IPEndPoint(ipAdd, 3831)
            objSocket.Connect(objIpendP)
            If objSocket.Connected Then
                Return True
            Else
                Return False
            End If
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The block runs only while FirstRun compares equal to True. It is later rewritten as the
    ''' string "False", which no longer matches, so the block runs once. If the database upgrade
    ''' or an installer fails first, FirstRun stays set and the whole block runs again on the next
    ''' start.
    ''' </summary>
    Public Sub FirtRunCode()
        Dim proc As Diagnostics.Process
        Dim dlg As DevExpress.Utils.WaitDialogForm
        Try
            If Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("FirstRun") = True Then
                Try
                    ' Removing the machine-wide autorun value sits in its own Try, so a missing
                    ' value or missing write access is ignored and the upgrade still runs.
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True).DeleteValue("DVPro")
                Catch ex As Exception

                End Try
                Try
                    ' These values go to module fields rather than locals, so they stay set after
                    ' this call returns.
                    strServerName = System.Net.Dns.GetHostName()
                    strDocsLocation = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DocsLocation")
                    dbPwd = Decrypt(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)
                    ' Example: host "PC1" and DocsLocation "C:\Data\" give
                    ' Database=C:\Data\Tab\DVPro.FDB, followed by the password part built by
                    ' PasswordPair.
                    connectionString = _
                                                        "Server=" & strServerName & ";" _
                                                        & "Database=" & strDocsLocation & "Tab\DVPro.FDB" _
                                                        & ";User=SYSDBA;" & PasswordPair(dbPwd)
                    Dim Val As String
                    objDB = New clsDBOperation(connectionString)
                    ' If the connection does not open, no exception is raised. The upgrade is
                    ' skipped and execution goes on to the installers, which can still write
                    ' FirstRun as "False".
                    If objDB.blnConOpen Then
                        ' Only 3.0 and 3.1 are upgraded, and any other version is left alone. A
                        ' 3.0 database has its procedures dropped and recreated. A 3.1 database
                        ' needs only the XML change. An empty result comes back as -1 and is left
                        ' alone.
                        Val = CType(objDB.cmdExecuteScalar("Select dbversion from setting where sr_no=1", False), String)
                        If Val.Trim = "3.0" Then
                            DeleteProcedure()
                            CreateNewFolder()
                            CreateNewDrawer()
                            CreateDefaultCabinet()
                            EditXmlFile()
                            ' Reached only if every step above succeeded, because DeleteProcedure
                            ' and the create routines rethrow. After a failure the version keeps
                            ' its old value and the Catch below leaves FirstRun set, so the
                            ' upgrade runs again at the next start.
                            objDB.cmdExecuteNonQuery("Update setting set Dbversion=3.5 where sr_no = 1", Nothing, Nothing)
                            objDB.closeConnection()
                            objDB.Dispose()
                        ElseIf Val.Trim = "3.1" Then
                            EditXmlFile()
                            objDB.cmdExecuteNonQuery("Update setting set Dbversion=3.5 where sr_no = 1", Nothing, Nothing)
                            objDB.closeConnection()
                            objDB.Dispose()
                        End If
                    End If
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    Exit Sub
                End Try
                ' The wait dialog is created only once the database step has finished without an
                ' exception, and it is disposed at the end of this block.
                dlg = New DevExpress.Utils.WaitDialogForm("", "Preparing to run Melranex for the first time", New Size(300, 60))
                Try

                    ' Each installer runs with /Quiet and is waited for before the next one
                    ' starts. If any Start throws, for example on a missing file, the remaining
                    ' installers and the FirstRun write are skipped, so the block runs again at
                    ' the next start.
                    proc = System.Diagnostics.Process.Start(Application.StartupPath & "\extensibilityMSM.msi", "/Quiet")
                    proc.WaitForExit()
                    proc.Dispose()
                    proc = System.Diagnostics.Process.Start(Application.StartupPath & "\lockbackRegKey.msi", "/Quiet")
                    proc.WaitForExit()
                    proc.Dispose()
                    proc = System.Diagnostics.Process.Start(Application.StartupPath & "\office2003-kb907417sfxcab-ENU.exe", "/Quiet")
                    proc.WaitForExit()
                    proc.Dispose()
                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("FirstRun", "False")
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If Show_Error Then
                        MsgBox(ex.ToString)
                    End If
                End Try
                Try
                    ' All four add-in registrations share one Try, so the first failure, such as a
                    ' missing key that makes OpenSubKey return Nothing, skips the rest, and the
                    ' error is ignored.
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\word\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\excel\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                    Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ObsaRa.Connect", True).SetValue("LoadBehavior", 3)
                Catch ex As Exception
                End Try
                ' The inner Catch blocks absorb installer and add-in errors, so this line is still
                ' reached and the dialog closed.
                dlg.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Drops the three procedures in order before they are recreated. The first failure stops the
    ''' remaining drops and is rethrown, so FirtRunCode logs it and exits before the version update.
    ''' </summary>
    Private Sub DeleteProcedure()
        Try
            objDB.cmdExecuteNonQuery("Drop procedure DefaultCabinet", Nothing, Nothing)
            objDB.cmdExecuteNonQuery("Drop procedure NEWDRAWER", Nothing, Nothing)
            objDB.cmdExecuteNonQuery("Drop procedure NEWFOLDER", Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Recreates the folder procedure. INTID 1 adds a folder with its settings and rights, INTID 2
    ''' renames an existing folder, and any other value changes nothing. Failures are logged and
    ''' rethrown to FirtRunCode.
    ''' </summary>
    Private Sub CreateNewFolder()
        Try
            ' The procedure text is built line by line with vbCr separators and sent as one
            ' statement. Within it, INTID 1 inserts the folder with all three dates set to now and
            ' every flag set to 'N'.
            Dim str As String = "CREATE PROCEDURE NEWFOLDER(" & vbCr _
                        & "PRF INTEGER," & vbCr _
                        & "SEC INTEGER," & vbCr _
                        & "INTID INTEGER," & vbCr _
                        & "UID VARCHAR(6) CHARACTER SET ISO8859_1," & vbCr _
                        & "FID VARCHAR(10) CHARACTER SET ISO8859_1," & vbCr _
                        & "FHEAD VARCHAR(10) CHARACTER SET ISO8859_1," & vbCr _
                        & "FNAME VARCHAR(255) CHARACTER SET ISO8859_1," & vbCr _
                        & "FDELFLG CHAR(1) CHARACTER SET ISO8859_1," & vbCr _
                        & "FDESC VARCHAR(500) CHARACTER SET ISO8859_1)" & vbCr _
                        & "AS" & vbCr _
                        & "DECLARE VARIABLE OID VARCHAR(6);" & vbCr _
                        & "DECLARE VARIABLE INTVAL INTEGER;" & vbCr _
                        & "BEGIN" & vbCr _
                        & "/* Procedure body */" & vbCr _
                        & "If (INTID = 1) Then" & vbCr _
                        & "begin" & vbCr _
                        & "insert into folderstructure (FOLDERID,FOLDERHEADER," & vbCr _
                        & "FOLDERNAME,FOLDERCREATEDATE,FOLDERMODIFIEDDATE,FOLDERACCESSEDDATE," & vbCr _
                        & "FOLDERDESC,OWNERID,FOLDERDELETEFLAG,SELFDELETEFLAG,DELETEBY,INDEXFLG) VALUES(:FID,:FHEAD," & vbCr _
                        & ":FNAME,CAST('NOW' AS TIMESTAMP),CAST('NOW' AS TIMESTAMP),CAST('NOW' AS TIMESTAMP)," & vbCr _
                        & ":FDESC,:UID,'N','N',:UID,'N');" & vbCr _
                        & "/* for thumbnail */" & vbCr _
                        & "select orderid from foldersetting where FOLDERID=:FHEAD and propertyid='TH0000' and userid=:uid into :intVal;" & vbCr _
                        & "if (:intVal > -1) then" & vbCr _
                        & "begin" & vbCr _
                        & "insert into foldersetting (folderid,propertyid,orderid,userid)values(:FID,'TH0000',:intVal,:UID);" & vbCr _
                        & "End" & vbCr _
                        & "Else" & vbCr _
                        & "begin" & vbCr _
                        & "insert into foldersetting (folderid,propertyid,orderid,userid)values(:FID,'TH0000',50,:UID);" & vbCr _
                        & "End" & vbCr _
                        & "/* JDOE Assign right to user (default right) */" & vbCr _
                        & "If (SEC = 2) Then" & vbCr _
                        & "BEGIN" & vbCr _
                        & "select distinct(ownerid) from folderstructure where folderid=:FHEAD into OID;" & vbCr _
                        & "if (:OID=:UID) THEN" & vbCr _
                        & "execute procedure parentrightfolder (:FID,:FHEAD,:OID,1);" & vbCr _
                        & "Else" & vbCr _
                        & "execute procedure parentrightfolder (:FID,:FHEAD,:UID,2);" & vbCr _
                        & "execute procedure parentAUDITTRAIL (:FID,:FHEAD);" & vbCr _
                        & "End" & vbCr _
                        & "If (PRF = 2) Then" & vbCr _
                        & "BEGIN" & vbCr _
                        & "execute procedure parentfolderPROFILE (:FID,:FHEAD);" & vbCr _
                        & "End" & vbCr _
                        & "End" & vbCr _
                        & "Else If (INTID = 2) Then" & vbCr _
                        & "update folderstructure set FOLDERNAME = :FNAME,FOLDERDESC = :FDESC" & vbCr _
                        & "WHERE FOLDERID=:FID;" & vbCr _
                        & "SUSPEND; " & vbCr _
                        & "End"
            ' The CREATE statement fails if NEWFOLDER still exists, so it depends on
            ' DeleteProcedure having run first.
            objDB.cmdExecuteNonQuery(str, Nothing, Nothing)

        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Recreates the drawer procedure. INTID 1 creates a drawer with its top folder, INTID 2
    ''' renames both, and any other value changes nothing.
    ''' </summary>
    Private Sub CreateNewDrawer()
        Try
            ' Example for INTID 1 with CID 'D1' and FMAX 'F9': the drawer row is first inserted
            ' with FOLDERID 'D1'. Then folder 'F9' is created under header 'D1' with thumbnail
            ' order 50, and the drawer's FOLDERID is updated to 'F9'.
            Dim str As String = "CREATE PROCEDURE NEWDRAWER(" & vbCr _
                        & "INTID INTEGER," & vbCr _
                        & "UID VARCHAR(6) CHARACTER SET ISO8859_1," & vbCr _
                        & "CID VARCHAR(10) CHARACTER SET ISO8859_1," & vbCr _
                        & "CNAME VARCHAR(255) CHARACTER SET ISO8859_1," & vbCr _
                        & "CDESC VARCHAR(500) CHARACTER SET ISO8859_1," & vbCr _
                        & "FMAX VARCHAR(10) CHARACTER SET ISO8859_1," & vbCr _
                        & "ICONID INTEGER)" & vbCr _
                        & "AS" & vbCr _
                        & "BEGIN" & vbCr _
                        & "/* Procedure body */" & vbCr _
                        & "If (INTID = 1) Then" & vbCr _
                        & "Begin" & vbCr _
                        & "insert into DRAWER (DRAWERID,DRAWERNAME,DRAWERDESC,FOLDERID,Iconid)" & vbCr _
                        & "values (:cid,:cname,:cdesc,:cid,:iconid);" & vbCr _
                        & "INSERT INTO folderstructure (FOLDERID,FOLDERHEADER,FOLDERNAME," & vbCr _
                        & "FOLDERCREATEDATE,FOLDERDELETEFLAG,FOLDERDESC," & vbCr _
                        & "FOLDERMODIFIEDDATE,FOLDERACCESSEDDATE,OWNERID) VALUES" & vbCr _
                        & "(:FMAX,:CID,:CNAME,CAST('NOW' AS TIMESTAMP),'N',:CDESC," & vbCr _
                        & "CAST('NOW' AS TIMESTAMP),CAST('NOW' AS TIMESTAMP),:UID);" & vbCr _
                        & "/* for thumbnail */" & vbCr _
                        & "insert into foldersetting (folderid,propertyid,orderid,userid)values(:FMAX,'TH0000',50,:UID);" & vbCr _
                        & "update drawer set folderid=:FMAX where drawerid=:cid;" & vbCr _
                        & "End" & vbCr _
                        & "Else" & vbCr _
                        & "If (INTID = 2) Then" & vbCr _
                        & "begin" & vbCr _
                        & "update DRAWER set DRAWERNAME = :cname,DRAWERDESC = :cdesc,iconid =:iconid where" & vbCr _
                        & "DRAWERID = :cid;" & vbCr _
                        & "UPDATE FOLDERSTRUCTURE set FOLDERNAME =:CNAME,FOLDERDESC =:CDESC" & vbCr _
                        & "WHERE FOLDERHEADER = :cid;" & vbCr _
                        & "End" & vbCr _
                        & "SUSPEND; " & vbCr _
                        & "END"

            ' Like the folder procedure, this CREATE needs the old procedure dropped first.
            ' Failures are logged and rethrown, so the version stays unchanged and the upgrade
            ' runs again at the next start.
            objDB.cmdExecuteNonQuery(str, Nothing, Nothing)

        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub


#End Region

End Module
End Namespace
