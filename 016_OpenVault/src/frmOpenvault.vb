' A dialog form for browsing and picking files in a vault, with a folder tree, a file list, a
' shortcut bar and file-type and path fields. The option-taking constructor reads connection
' settings from the registry, builds the database connection string and creates objDB. It then
' stores the caller's user id, mode flag, file name, filter and location options, builds the
' controls, sets the title and, in server-side mode, rearranges the buttons. Dispose releases the
' designer component container before handing off to the base form.
Imports System.Windows.Forms
Imports OpenVault.modOpenvault
Imports DBOperation
Imports GalbeRio.ModPublicFunctions
Imports GalbeRio
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Repository
Imports OpenVault.ctrlTaskPane
Imports OpenVault.clsOpenvault
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Net


Partial Public Class frmOpenvault
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Public WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lvdrfl As System.Windows.Forms.ListView
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents navShortCut As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents btnUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnList As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDetails As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents trvDir As DevExpress.XtraTreeList.TreeList
    Friend WithEvents btnNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lkupFileType As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents trvDrawCol As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents trvIdCol As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents trvName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents trvDrid As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents imgcmbDir As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnRemove As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popMenuShortcut As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ImgSmall As System.Windows.Forms.ImageList
    Friend WithEvents btnCreateLink As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imgShortCut1 As System.Windows.Forms.ImageList
    Friend WithEvents imgShortCut As DevExpress.Utils.ImageCollection
    Public WithEvents txtPath As DevExpress.XtraEditors.TextEdit
    Public WithEvents txtFileName As DevExpress.XtraEditors.TextEdit
    Public Event NewCabinetFolder As NewCabinetFolderEventHandler
    Public WithEvents imgMainList As ImageList
    Public blndra As Boolean = True

    Dim strfolid As String = ""
    Dim strnamepath As String = ""
    Public Node As DevExpress.XtraTreeList.Nodes.TreeListNode
    Public node1 As TreeListNode
    Public DefaultLocation As String
    Public LastID As String
    ''' <summary>
    ''' Both path lists are created with the form, so they start out empty rather than Nothing.
    ''' </summary>
    Public arrIDPath As New ArrayList
    Public arrNamePath As New ArrayList
    Private strMaxTag As String
    Public blnfile As Boolean = True
    Private StrFilterExt As String
    Private strItemSelected As String
    Private myNode As TreeListNode

    Private blnDoubleClick As Boolean = False
    Private blnPath As Boolean = True
    ''' <summary>
    ''' idx and nidx both start at -1, which the code keeps apart from any real position of 0 or
    ''' more.
    ''' </summary>
    Private idx As Short = -1
    Private nidx As Int32 = -1
    Private m_SortingColumn As ColumnHeader
    Dim strOpenFor As String
    Public strFileName As String
    Private blnMultiple As Boolean
    Private blnServerSide As Boolean
    Dim strOutlookFilter As String
    Dim itemToRemove As DevExpress.XtraNavBar.NavBarItem
    Dim nbarSelectedLink As DevExpress.XtraNavBar.NavBarItemLink
    Dim ndSelected As DevExpress.XtraTreeList.Nodes.TreeListNode
    Dim strFileIdSelected As String
    Dim blnIsNewFile As Boolean = True
    Friend WithEvents pnlSpaceser As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SEID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents OWRID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Dim blnAddins_Att As Boolean = False
    Private _SecurityID As String
    Private _OwnerID As String

    ''' <summary>
    ''' This constructor only builds the controls. It reads no registry settings, creates no objDB
    ''' and stores no user id or options, so those keep whatever values they already had.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' The registry reads and the objDB creation run before InitializeComponent, so a failure there
    ''' throws before any control exists. The defaults are a filter of "*.msg", a DefaultLocation of
    ''' "DV" and client-side mode.
    ''' </summary>
    Sub New(ByVal struid As String, ByVal strFlag As String, Optional ByVal strFileName As String = "", Optional ByVal blnMultiple As Boolean = False, Optional ByVal strFilter As String = "*.msg", Optional ByVal DefaultLocation As String = "DV", Optional ByVal blnAddinsAttmt As Boolean = False, Optional ByVal blnServerSide As Boolean = False)
        Dim strConnection As String
        Dim strSQlServer As String
        Dim strSQlInstanceName As String
        Dim strSQlDataBase As String

        ' The mode is stored first because it picks the registry branch below and the button
        ' layout at the end of the constructor.
        Me.blnServerSide = blnServerSide

        ' Each branch opens HKLM\Software\Melranex\DVPro once. If that key is missing, OpenSubKey
        ' returns Nothing and the GetValue call throws, so the form is never built. A missing
        ' value comes back as Nothing, and CStr turns it into an empty string.
        If blnServerSide = False Then
            Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False)
                strSQlServer = CStr(regKey.GetValue("Server"))
                strSQlInstanceName = CStr(regKey.GetValue("SQLInstanceName"))
                strSQlDataBase = CStr(regKey.GetValue("DBName"))
            End Using
        Else
            ' In server-side mode the server name is this machine's host name, not a registry
            ' value.
            strSQlServer = Dns.GetHostName()
            Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro")
                strSQlInstanceName = CStr(regKey.GetValue("SQLInstanceName"))
                strSQlDataBase = CStr(regKey.GetValue("DBName"))
            End Using
        End If
        ' The repository is the client's Firebird database <DocsLocation>Tab\DVPro.FDB on this
        ' machine's server, as the client's ServerLogin opens it: SYSDBA with the stored database
        ' password (DBpwd).
        Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro")
            ' No separator is inserted before "Tab\DVPro.FDB", so DocsLocation must end with one.
            ' For example, "D:\Docs\" gives "D:\Docs\Tab\DVPro.FDB", but "D:\Docs" would give
            ' "D:\DocsTab\DVPro.FDB". If DocsLocation is missing, CStr yields an empty string and
            ' the path becomes the relative "Tab\DVPro.FDB".
            strConnection = "Server=" & Dns.GetHostName() & ";Database=" & CStr(regKey.GetValue("DocsLocation")) & "Tab\DVPro.FDB;User=SYSDBA;Password=" & Decrypt(CStr(regKey.GetValue("DBpwd")), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)
        End Using

        ' Every later query made through objDB uses the connection string built above.
        objDB = New DBOperation.clsDBOperation(strConnection)

        strUserId = struid
        ' The caller's flag is kept in strOpenFor, and the filter is kept in strOutlookFilter.
        strOpenFor = strFlag
        Me.strFileName = strFileName
        Me.DefaultLocation = DefaultLocation
        Me.blnMultiple = blnMultiple

        strOutlookFilter = strFilter


        blnAddins_Att = blnAddinsAttmt


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = strDVTitleClient

        ' Hiding a button does not change its Location, so btnList can take btnNew's slot and
        ' btnDetails can take btnCreateLink's. This closes the gaps the two hidden buttons leave.
        If blnServerSide = True Then
            btnNew.Visible = False
            btnCreateLink.Visible = False
            btnList.Location = btnNew.Location
            btnDetails.Location = btnCreateLink.Location
        End If

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose. When disposing is False, just the
        ' base cleanup runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases, so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
