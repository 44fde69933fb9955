' Declares part of an advanced-settings form built on DevExpress editors: its control fields,
' backup and service-control settings, and its construction and disposal. Field initializers run
' on every instantiation, after the base constructor and before InitializeComponent, so the
' registry reads and the empty DataTables exist before any control is built. Disposal releases the
' designer's component container and then the base form. The integer fields hold service-manager
' access flags, and a flag plus a WithEvents timer hold click state for handlers declared with
' Handles clauses elsewhere in the class.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Microsoft.Win32
Imports DevExpress.XtraTreeList.Nodes
Imports System.ServiceProcess
Imports System.Threading
Imports System.Data.OleDb
Imports GalbeRio

Imports gdPicture.NET


Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts empty for each form instance; anything that reads it must first load rows into it.
    ''' </summary>
    Dim dtskin As New DataTable
    Friend WithEvents lblIncrBackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMainBackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbEvents As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents grpThemes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents popUpConThemes As DevExpress.XtraEditors.PopupContainerEdit
    Friend WithEvents lblTheme As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PopupContainerControlThemes As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents gdThemes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvThemes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblAbout As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpStartUp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkStartup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rdoExit As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbAuditUser As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lnkIndex As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents btnRestartAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnStopAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnStartAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpbroadcast As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnBroadcast As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblBroadcast As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlNetworkNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocsNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents lblDbLoc As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' A single SMO Backup object is created with the form and kept for the form's lifetime, so any
    ''' settings placed on it remain until they are changed.
    ''' </summary>
    Dim bk As New Microsoft.SqlServer.Management.Smo.Backup
    ''' <summary>
    ''' Fixed folder-name pieces used by the backup code; the first one ends with a space.
    ''' </summary>
    Dim mainFolderName As String = "Melranex backup "
    Dim fullFoldername As String = "Full"
    Dim documentFolderName As String = "Docs"
    Dim databaseFolderName As String = "DB"
    ''' <summary>
    ''' Both registry values are read once, when the form is constructed, and CStr turns a missing
    ''' value into an empty string. OpenSubKey must find the key for GetValue to be called, so a
    ''' missing key raises an exception while the form is being created.
    ''' </summary>
    Dim backupflag As String = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("backupflag"))
    Dim strDocsLocation As String = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"))

    Dim exception_flag As Boolean = False

    Friend WithEvents bmGuard As DevExpress.XtraBars.BarManager
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents popOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popStartSer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popStopSer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRestartSer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popServerManager As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popLogOutIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FBDRepLocation As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents imgFolder1 As System.Windows.Forms.ImageList
    Friend WithEvents imgFolder As DevExpress.Utils.ImageCollection
    Friend WithEvents pnlServerManager As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tcServer As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpService As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents hlnkLogOut As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents pbServerStart As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbServerStop As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblLoggedin As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents tpRepository As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gbxOptimization As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdOptimize As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' An extra folder name, together with a DataTable that is created empty for each instance.
    ''' </summary>
    Dim RenameSafeFolder As String = "DVPro Data_temp"
    Dim dtPathLong As New DataTable
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Try
            InitializeComponent()
        Catch ex As Exception
            ' If InitializeComponent throws, the exception is caught here and shown only when
            ' show_error is True. Construction then completes with whatever controls were built
            ' before the failure.
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are disposed only on an explicit Dispose call, when disposing is True,
        ' and not during finalization. The base call runs in both cases so the form's own handle
        ' is released.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub



    ''' <summary>
    ''' Bit flags passed to the Windows service control manager. Each right sits in its own bit, so
    ''' several rights combine with Or without overlapping.
    ''' </summary>
    Private SC_MANAGER_CREATE_SERVICE As Integer = &H2
    Private SERVICE_WIN32_OWN_PROCESS As Integer = &H10

    Private SERVICE_ERROR_NORMAL As Integer = &H1
    Private SERVICE_QUERY_CONFIG As Integer = (&H1)
    Private SERVICE_CHANGE_CONFIG As Integer = (&H2)
    Private SERVICE_QUERY_STATUS As Integer = (&H4)
    Private SERVICE_ENUMERATE_DEPENDENTS As Integer = (&H8)
    Private SERVICE_START As Integer = (&H10)
    Private SERVICE_STOP As Integer = (&H20)
    Private SERVICE_PAUSE_CONTINUE As Integer = (&H40)
    Private SERVICE_INTERROGATE As Integer = (&H80)
    ''' <summary>
    ''' The &amp; suffix makes this a Long literal, which is narrowed to Integer on assignment,
    ''' giving &amp;H100.
    ''' </summary>
    Private SERVICE_USER_DEFINED_CONTROL As Integer = (&H100&)
    ''' <summary>
    ''' This initializer reads STANDARD_RIGHTS_REQUIRED and the flags above, so it relies on those
    ''' fields already having their values. The nine flags from &amp;H1 through &amp;H100 Or
    ''' together to &amp;H1FF, and that value is then combined with the standard-rights bits.
    ''' </summary>
    Private SERVICE_ALL_ACCESS As Integer = (STANDARD_RIGHTS_REQUIRED Or SERVICE_QUERY_CONFIG Or SERVICE_CHANGE_CONFIG Or SERVICE_QUERY_STATUS Or SERVICE_ENUMERATE_DEPENDENTS Or SERVICE_START Or SERVICE_STOP Or SERVICE_PAUSE_CONTINUE Or SERVICE_INTERROGATE Or SERVICE_USER_DEFINED_CONTROL)
    Private SERVICE_AUTO_START As Integer = &H2

    ''' <summary>
    ''' Click state shared with the timer below. Because clickTimer is declared WithEvents, a method
    ''' marked Handles clickTimer.Tick receives its ticks, and such a handler can read or reset
    ''' clickHappened.
    ''' </summary>
    Private clickHappened As Boolean = False
    Private WithEvents clickTimer As New System.Windows.Forms.Timer

End Class
