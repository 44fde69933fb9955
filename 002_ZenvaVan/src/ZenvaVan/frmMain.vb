' Declares the main window of the application as a DevExpress XtraForm, with its native API
' bindings, its controls and the fields that its event handlers share. Two Win32 functions are
' bound through Declare statements. The WithEvents fields let any method of frmMain handle their
' events through Handles clauses. The other fields carry flags, datasets, tree and grid helpers,
' repository editors and dialog forms from one call to the next. Because the class is Partial,
' every member declared here is visible to each Partial declaration of frmMain, and Friend and
' Public members can also be reached through a frmMain instance.
Imports System.IO
Imports System.Drawing
Imports System.Threading
Imports MelraNexPost1
Imports Interop.Shell32
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.DateAndTime
Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.DirectoryServices
Imports AxVSPDFEditorX
Imports System.IO.File
Imports System.Security.Cryptography
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports System.Net.Mime
Imports DevExpress.XtraGrid.Views.Layout
Imports MelraNexPost1.clsGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports NorlaRelIPC.NamedPipes
Imports System
Imports System.Net.Sockets
Imports OpenVault
Imports System.Net.NetworkInformation
Imports DvEmail = MelraNexPost1
Imports AxMSMAPI
Imports Microsoft.Office.Interop

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Binds the GDI DeleteObject export. As a Declare statement it is implicitly Shared, so
    ''' callers can use frmMain.DeleteObject without an instance. It releases a GDI handle, such as
    ''' the HBITMAP returned by Bitmap.GetHbitmap, which the managed Bitmap does not free on its
    ''' own. Once it returns True, the handle must not be passed to GDI again.
    ''' </summary>
    Public Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean
    ''' <summary>
    ''' Binds the user32 HideCaret export, which hides the text caret of the window whose handle is
    ''' passed, for example a control's Handle. Being a Private Declare, it is Shared and callable
    ''' only from code of frmMain.
    ''' </summary>
    Private Declare Function HideCaret Lib "user32" (ByVal hwnd As IntPtr) As Long


#Region " Windows Form Designer generated code "

  ''' <summary>
  ''' ActiveX wrappers for the MAPI message and session controls. A message control works through
  ''' the SessionID of a session control that has signed on, so the session must be signed on before
  ''' the message control is used.
  ''' </summary>
  Private mapiMessageMTA As AxMAPIMessages
  Private mapiSessionMTA As AxMAPISession


    ''' <summary>
    ''' A class-level Dim is Private, so only frmMain can reach this form reference, and it stays
    ''' Nothing until it is assigned.
    ''' </summary>
    Dim objSearch As frmSearch

    ''' <summary>
    ''' Container for the form's non-visual components. When a System.ComponentModel.Container is
    ''' disposed, it disposes each component it holds.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#End Region

#Region "Global varibles declaration"

    ''' <summary>
    ''' Helper objects that start as Nothing. Unlike the other two, objGrid is Friend, so other
    ''' types in the assembly can use the same grid helper through this form.
    ''' </summary>
    Private objclsFile As clsFile
    Private objtree As clsTree
    Friend objGrid As clsGrid


    Public strModule As String


    ''' <summary>
    ''' These Public Boolean flags start as False. Because they are fields and not locals, they keep
    ''' their values from one handler or caller to the next, and any code holding this form can
    ''' change them.
    ''' </summary>
    Public blnFilltab As Boolean


    Public blnOpenFile As Boolean
    Public strTaskId As String
    ''' <summary>
    ''' A Date field starts at Date.MinValue, not Nothing. Until the first assignment, Now minus
    ''' this value spans many centuries, so any elapsed-time test against it passes at once.
    ''' </summary>
    Private timeLastTimerReminderTick As Date
    Private blnFind As Boolean

    ''' <summary>
    ''' Tree node references stay Nothing until they are assigned, so any code that reads them needs
    ''' a Nothing check first.
    ''' </summary>
    Private colNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private fNode As DevExpress.XtraTreeList.Nodes.TreeListNode

    ''' <summary>
    ''' Items of an untyped ArrayList come back as Object and must be cast. The list is also Nothing
    ''' until it is created with New, so calling Add before then throws a NullReferenceException.
    ''' </summary>
    Private strloc As ArrayList

    Private tempnode As DevExpress.XtraTreeList.Nodes.TreeListNode
    ''' <summary>
    ''' Declared WithEvents so that handlers with Handles dvNotify receive the tray icon's events.
    ''' Assigning a different NotifyIcon moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents dvNotify As NotifyIcon
    ''' <summary>
    ''' Fields shown on LayoutView cards. Dim makes them Private to frmMain.
    ''' </summary>
    Dim fieldPhoto As LayoutViewField
    Dim fieldpageno As LayoutViewField
    Public blnFolderSearch As Boolean
    Dim imgflagVgd As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Public blntrvfilling As Boolean
    Public blnLogOut As Boolean
#End Region

#Region "Form load for Initialisations Tasks"
    ''' <summary>
    ''' Repository items are editor settings, not controls. One instance can be set as the
    ''' ColumnEdit of several grid columns, and each cell builds its editor from it, so changing a
    ''' property here affects every column that uses it.
    ''' </summary>
    Dim picNext As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Dim picPage As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    ''' <summary>
    ''' Public so that other forms can read them. Both are Nothing until they are filled or
    ''' assigned.
    ''' </summary>
    Public dslkpProp As DataSet
    Public dsLkpPropStatic As DataSet
    Dim repspnedit As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Dim repDateedit As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Dim repcmbedit As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim repchkedit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Events of a WithEvents repository item fire for every cell editor created from it. The
    ''' sender is that editor, not the repository item.
    ''' </summary>
    Friend WithEvents repLkpupEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents repPicAdd As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Public imgFlagcombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Private about As frmAbout
    Private trackvalue As Integer

    ''' <summary>
    ''' Typed as ColumnView, the common base of GridView and LayoutView, so it can hold either view
    ''' and reach the rows and columns both share.
    ''' </summary>
    Public gvActiveView As DevExpress.XtraGrid.Views.Base.ColumnView
    Public ActiveTable As DataTable
    Public strOldObjName As String
    ''' <summary>
    ''' A SolidBrush wraps a GDI+ handle and implements IDisposable. If it is replaced without a
    ''' call to Dispose, the old brush is left for finalization.
    ''' </summary>
    Private br As SolidBrush

#End Region

#Region "variables"

    Dim blnpswd_notGiven As Boolean
    Private blnLOut As Boolean
    Public intNoOfPages As Integer

    Private pic As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Dim Xcord As Integer
    Dim blnflgSSCheckRightclick As Boolean

    ''' <summary>
    ''' Nothing until assigned, so indexing it first throws a NullReferenceException. Once the array
    ''' is created, its length stays fixed unless ReDim is used.
    ''' </summary>
    Private winSize() As String

    Public blnNewTaskInFlag As Boolean
    Public blnNewTaskOutFlag As Boolean

    Private blnRightClick As Boolean
    Private objTask As clsTask

    ''' <summary>
    ''' Point is a structure, so these fields copy by value and start at (0, 0). A point that was
    ''' never assigned therefore reads as the top-left corner of any control it is compared against.
    ''' </summary>
    Private pt As Point
    Public documents As ArrayList
    Private HitPoint As System.Drawing.Point
    Public objExport As frmExport 'for accessing methods outside this class

    Public folDlg As System.Windows.Forms.FolderBrowserDialog
    Private DVNode As String
    Public frmOpt As frmOptions
    Private dtProperty As DataTable
    Private blnhandle As Boolean
    ''' <summary>
    ''' A Short holds values from -32768 to 32767. With Visual Basic's default integer checks, going
    ''' past 32767 raises an OverflowException instead of wrapping around.
    ''' </summary>
    Private inthandle As Short
    Private dslkp As DataSet
    Private rpiCmbt As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private rpiCmbs As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private Mouse_RightClick As Boolean

#End Region

#Region "Form controls"

    Friend WithEvents popEditpdfgrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents popFlagSetting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFlag As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popCustomiseFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFlagAssign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupClearFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poppdf As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popmnuSplitPdf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuApndPdf As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' An ImageCollection addresses its images by zero-based index, so an image combo item that
    ''' points at index 2 shows the third image.
    ''' </summary>
    Friend WithEvents ImgFlag As DevExpress.Utils.ImageCollection
    Friend WithEvents mnuThumbnails As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCustomizeFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popReorderGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popScantofilegrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tcChild As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents pnlTreeTop As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DockPanelTree As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DockPanelProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarAndDockingController1 As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents TabInfo As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpVersion As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpRelation As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents mruSrchFldr As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents TrvTop As DevExpress.XtraTreeList.TreeList
    Friend WithEvents Fname As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Fpath As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ToolTipTreeTop As DevExpress.Utils.ToolTipController
    Friend WithEvents FolID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents PnlBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpInfoTab As DevExpress.XtraEditors.GroupControl
    Friend WithEvents mnuFolderTemplates As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tpGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpSecurity As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpAuditTrail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdRelation As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRelation As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdVersion As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvVersion As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpImage As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlPrevNext As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdPrevPg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNextPg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlImagePreview As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdOpenFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pictbtmpanel As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents grpGenImage As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlGenRight As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTarget As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblversion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbltarget As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spiltInfotab As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents tpShortcuts As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpShortcut As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdShortcuts As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvShortcuts As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView6 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents popupNewFolder1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewFolderTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewFolder As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mnuPropertyTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imglstlayout As System.Windows.Forms.ImageList
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents zoomtbbar As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents tbtlv As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents stdocbarmain As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barGridLayout As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbZoomtbview As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents tbtnMultiColmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtncarouselmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMultiRowmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsingleCardmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsingleColmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsingleRowdmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemMRUEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit
    Friend WithEvents popRelation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuAddStaticWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupWF As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mnuViewStaticWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents trvFillingLoc As DevExpress.XtraTreeList.TreeList
    Friend WithEvents txtBatDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnFilling As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lkpBatSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents rpilookupedit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents gdAudittrail As DevExpress.XtraGrid.GridControl
    Friend WithEvents pnlWFInfo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpWF As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmdsaveprof As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdcancelprof As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imglstMain As DevExpress.Utils.ImageCollection
    Friend WithEvents miPDFAssembly As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnTheme As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ProfPropRightPanel As ProfileProperties
    ''' <summary>
    ''' Windows Forms hosts ActiveX controls in a single-threaded apartment, so calls to this
    ''' wrapper belong on the form's UI thread.
    ''' </summary>
    Friend WithEvents AxVSPDFEditmain As AxVSPDFEditorX.AxVSPDFEdit
    Friend WithEvents imglstTaskActions As DevExpress.Utils.ImageCollection
    Friend WithEvents ProfPropWF As ProfileProperties
    Friend WithEvents pnllblfilling_locWF As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Notes As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tbtnSearch As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents popPrev_File As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popScanDocsGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popSearchTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popScanDocsGridBlank As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop, so its handler
    ''' can touch controls directly. A new Tick cannot start while the previous handler is still
    ''' running unless that handler pumps messages.
    ''' </summary>
    Friend WithEvents tmrCheckForNewTasks As System.Windows.Forms.Timer
    Friend WithEvents tbtnDetail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnthumbnails As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents cmdTask As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imglstcardview As DevExpress.Utils.ImageCollection
    Friend WithEvents mnuSupportOnline As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlDocumentTasks As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlDcomentProfiles As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents barStaticCoName As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barStaticTotal As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents popTabPage As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popTabClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTabCloseAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTabRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTabNewTab As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lbDocuments As DevExpress.XtraEditors.ImageListBoxControl

#End Region

    ''' <summary>
    ''' A String field is Nothing until it is assigned, so calling a String method on it first
    ''' throws a NullReferenceException.
    ''' </summary>
    Private strfladrs_pdf As String

    Private strmergepswd As String
    Private blnStartThumbnail As Boolean

    ''' <summary>
    ''' Public DataSet that stays Nothing until it is assigned, so any code reading its tables needs
    ''' a Nothing check first.
    ''' </summary>
    Public dsInfo As DataSet
    Private DonotCallSelectChange As Boolean
    Private blnExpanded As Boolean

    Dim objfrmpswd As frmPdfPswd

#Region "Paste"

#End Region

    ''' <summary>
    ''' Size is a structure, so this field starts at 0 by 0, and assigning it to or from another
    ''' Size copies both dimensions.
    ''' </summary>
    Private ImgSize As Size


    ''' <summary>
    ''' Despite its name, this is an ordinary field. Any method of the class can reassign it, unlike
    ''' a Const or ReadOnly member.
    ''' </summary>
    Private SizeConst As Size

End Class
End Namespace
