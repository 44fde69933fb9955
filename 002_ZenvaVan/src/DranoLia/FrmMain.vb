' Declares the state of a DevExpress XtraForm: grid, tree-list and tab controls, bar menus and
' popups, timers, tray icons, dialogs, helper objects, and the flags and scratch values that the
' form's handlers share. No event logic is defined here. Public and Friend fields can be read and
' replaced from other classes as well as from this one. WithEvents fields route control events to
' methods that use Handles clauses. Reassigning such a field moves those handlers to the new
' object. A gdi32 import is declared for releasing native GDI handles.
Imports OpenDialog

Imports System
Imports System.Threading
Imports DranoLia.SysVars
Imports DevExpress.XtraGrid


Imports System.Data.Odbc
Imports FirebirdSql.Data.FirebirdClient
Imports System.Resources
Imports System.Management
Imports Microsoft.Win32
Imports TaskScheduler
Imports System.IO
Imports System.Environment
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports System.ServiceProcess
Imports System.math
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars
Imports DevelopDotNet.Compression
Imports System.Runtime.Serialization.Formatters.Binary

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Starts as Nothing. Code that reads it before any assignment gets a NullReferenceException.
    ''' Because it is Public, any class may replace the view it points at.
    ''' </summary>
    Public gvActiveView As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' Public and unassigned at construction. It is a reference, so a caller that sets it shares
    ''' the same DataTable instance with this form rather than holding a copy.
    ''' </summary>
    Public ActiveTable As DataTable
    Public strOldObjName As String 'This string is useful in "Cut Paste Grid Rows" option.
    ''' <summary>
    ''' Created once for each form instance, when the form is constructed. SolidBrush wraps a GDI+
    ''' resource, so it holds that resource until it is disposed.
    ''' </summary>
    Dim br As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    ''' <summary>
    ''' Boolean fields such as this one start as False, so any check on them reads False until some
    ''' code sets them.
    ''' </summary>
    Private blnpswd_notGiven As Boolean
    Private blnLOut As Boolean
    'Document Preview
    Public intNoOfPages As Integer
    ''' <summary>
    ''' Not marked WithEvents, so no Handles clause can bind to this repository item. Event wiring
    ''' for it would need AddHandler.
    ''' </summary>
    Dim pic As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    ''' <summary>
    ''' Integer field, so it starts at 0 before any assignment.
    ''' </summary>
    Dim Xcord As Integer
    Private blnflgSSCheckRightclick As Boolean
    ''' <summary>
    ''' The array is Nothing until assigned. Its length and element order are not fixed by this
    ''' declaration.
    ''' </summary>
    Private winSize() As String
    'Notify section
    Private blnNewTaskInFlag As Boolean
    Private blnNewTaskOutFlag As Boolean
    Dim blnRightClick As Boolean
    'Quick View of Documents
    Private objTask As clsTask
    ''' <summary>
    ''' Point is a structure, so this starts as (0,0), never Nothing. Assigning it copies the
    ''' coordinates.
    ''' </summary>
    Dim pt As System.Drawing.Point
    ''' <summary>
    ''' Public and untyped, so any caller can add or remove items, and each item must be cast back
    ''' to its type when read.
    ''' </summary>
    Public documents As New ArrayList
    ''' <summary>
    ''' Like pt, a Point structure that starts at (0,0) and is copied on assignment.
    ''' </summary>
    Dim HitPoint As Point
    Public objExport As frmExport

    ''' <summary>
    ''' Friend WithEvents, so handlers in the form can use Handles on it. Code in the same assembly
    ''' can also reach and replace it.
    ''' </summary>
    Friend WithEvents popFlagAssign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuActivateDocsvaultOCR As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Public and Nothing at construction. FolderBrowserDialog is a component, so an instance
    ''' created here holds resources until it is disposed.
    ''' </summary>
    Public folDlg As System.Windows.Forms.FolderBrowserDialog

#Region " Variable Declaration "

    ''' <summary>
    ''' ActiveX wrapper for the MAPI messages control, Nothing until an instance is created. Like
    ''' any AxHost control, it must be sited and initialized before its properties are used.
    ''' </summary>
    Private mapiMessageMTA As AxMSMAPI.AxMAPIMessages
    ''' <summary>
    ''' Session counterpart of the messages wrapper above, also Nothing until created.
    ''' </summary>
    Private mapiSessionMTA As AxMSMAPI.AxMAPISession
    Dim objclsFile As clsFile
    Dim objtree As clsTree
    ''' <summary>
    ''' Friend, so other classes in the assembly can call through the same grid helper instance this
    ''' form uses.
    ''' </summary>
    Friend objGrid As clsGrid
    Public strModule As String
    Public blnFilltab As Boolean
    Public blnOpenFile As Boolean
    Public strTaskId As String
    ''' <summary>
    ''' Date is a structure, so until assigned this holds Date.MinValue. Any elapsed-time
    ''' calculation against it yields a very large interval.
    ''' </summary>
    Private timeLastTimerReminderTick As Date
    Dim blnFind As Boolean
    Dim colNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Dim fNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    ''' <summary>
    ''' WithEvents on a form reference: assigning a new frmOpenvault unhooks Handles-bound handlers
    ''' from the old instance and hooks them to the new one. Setting it to Nothing stops those
    ''' events reaching this form.
    ''' </summary>
    Dim WithEvents frmOpVault As Openvault.frmOpenvault
    Dim tempnode As DevExpress.XtraTreeList.Nodes.TreeListNode
    ''' <summary>
    ''' A NotifyIcon that is not hidden or disposed can stay drawn in the notification area after
    ''' the process ends, until the pointer passes over it.
    ''' </summary>
    Friend WithEvents dvNotify As System.Windows.Forms.NotifyIcon
    ''' <summary>
    ''' Second tray icon, declared separately, so each icon has its own Handles-bound events and its
    ''' own Visible state.
    ''' </summary>
    Friend WithEvents TaskNotify As System.Windows.Forms.NotifyIcon
    Public blnLogOut As Boolean
    Private frmOpt As frmOptions
    Private about As frmAbout
    Dim Mouse_RightClick As Boolean
    Dim objfrmpswd As frmPdfPswd
    Dim strfladrs_pdf As String
    Private strmergepswd As String
    Dim blnStartThumbnail As Boolean
    ''' <summary>
    ''' Size structures start at 0x0. A scale computed by dividing by this value before it is set
    ''' would divide by zero.
    ''' </summary>
    Private ImgSize As Size
    ''' <summary>
    ''' Same 0x0 default as ImgSize and copied on assignment, so changing one never changes the
    ''' other.
    ''' </summary>
    Private SizeConst As Size

#End Region

#Region " API Construct "

    'funcion para eliminar el cursos de texr de un campo°°°
    Private Declare Function HideCaret Lib "user32" (ByVal hwnd As IntPtr) As Long
#End Region

#Region " Window Form Designer generated code "

    ' Initialize all the controls.
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    ''' <summary>
    ''' Together with barDockControlTop, the four dock controls give the BarManager the edges of the
    ''' form where bars can dock.
    ''' </summary>
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents MainMenu As DevExpress.XtraBars.Bar
    ''' <summary>
    ''' A DefaultLookAndFeel component writes to the application-wide default look. With a second
    ''' one declared, the most recent setting on either decides the skin that controls inherit.
    ''' </summary>
    Public WithEvents defLookFeelMain As DevExpress.LookAndFeel.DefaultLookAndFeel
    ''' <summary>
    ''' Tree list whose two columns, Folder and Path, are declared just below. Node values are read
    ''' per column.
    ''' </summary>
    Public WithEvents trvExplorer As DevExpress.XtraTreeList.TreeList
    Public WithEvents Folder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Public WithEvents Path As DevExpress.XtraTreeList.Columns.TreeListColumn
    Public WithEvents mnuVersion As DevExpress.XtraBars.BarButtonItem
    Public WithEvents mnuVersion1 As DevExpress.XtraBars.BarButtonItem
    Public WithEvents tbtnNewTask As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnDeleteTask As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnPriority As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnMarkDone As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnFileTask As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnNew As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnImport As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnScan As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnCut As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnCopy As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnPaste As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnDelete As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnRecycleBin As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnSaveSearch As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnTask As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnExplorer As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbMain As DevExpress.XtraBars.Bar
    Public WithEvents popDocuments As DevExpress.XtraBars.PopupMenu
    Public WithEvents trvTask As DevExpress.XtraTreeList.TreeList
    Public WithEvents trvSearch As DevExpress.XtraTreeList.TreeList
    Public WithEvents tbtnEditTask As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Public WithEvents mnuOptions As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The BarManager that owns the bars, bar items and popup menus declared here. Items belong to
    ''' one manager, and popups are shown through it.
    ''' </summary>
    Public WithEvents barMain As DevExpress.XtraBars.BarManager
    Public WithEvents mnuNewCabFol As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popTask As DevExpress.XtraBars.PopupMenu
    Public WithEvents miNewTask As DevExpress.XtraBars.BarButtonItem
    Public WithEvents miEditTask As DevExpress.XtraBars.BarButtonItem
    Public WithEvents miDeleteTask As DevExpress.XtraBars.BarButtonItem
    Public WithEvents miPriority As DevExpress.XtraBars.BarButtonItem
    Public WithEvents miMarkDone As DevExpress.XtraBars.BarButtonItem
    Public WithEvents miFileTask As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Windows Forms timer, so Tick runs on the UI thread and a long handler blocks the form. Ticks
    ''' do not overlap, because the next one waits for the message loop.
    ''' </summary>
    Public WithEvents tmrReminder As System.Windows.Forms.Timer
    ''' <summary>
    ''' A standard Windows Forms ImageList, unlike the DevExpress ImageCollection fields. Index
    ''' positions in it must match the ImageIndex values that controls refer to.
    ''' </summary>
    Public WithEvents imglstMain As System.Windows.Forms.ImageList
    Public WithEvents PopupTreeList As DevExpress.XtraBars.PopupMenu
    Public WithEvents PopupGridBlankArea As DevExpress.XtraBars.PopupMenu
    Public WithEvents PopupGridFileFolder As DevExpress.XtraBars.PopupMenu
    Public WithEvents popNewcabFolGridBlank As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popImportDocsGridBlank As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popArrIconGridBlank As DevExpress.XtraBars.BarSubItem
    Public WithEvents popRefreshGridBlank As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popPasteGridBlank As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popCustomizeGridBlank As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popCloseTabGridBlank As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popOpenNewtabTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popNewCabFolTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popBurnCDTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popImportDoscTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popScanDocsTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popExporttoTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popCutTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popCopyTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popPasteTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popDeleteTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popRenameTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popRefreshTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popPropertiesTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popViewGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popOpenWithGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popOpenNewTabGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popCheckInGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popCheckOutGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popUndoCheckOutGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popImportDocsGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popBurnCDGrid As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarSubItem rather than a button, so it opens a nested menu. Its own click does not run a
    ''' command.
    ''' </summary>
    Public WithEvents popExportToGrid As DevExpress.XtraBars.BarSubItem
    Public WithEvents popSearchGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popCutGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popCopyGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popPasteGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popDeleteGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popRenameGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popAudittrailGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popVersionGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popPropertiesGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popFolder As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popEmailasAttchment As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' ToolTipController lets controls that are assigned to it share one set of tooltip settings
    ''' and events, instead of the default controller.
    ''' </summary>
    Public WithEvents ToolTipCtlProfile As DevExpress.Utils.ToolTipController
    Friend WithEvents mnuDocsvaultonWeb As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuActivateDocsvault As DevExpress.XtraBars.BarButtonItem
    Public WithEvents PicPrev As DevExpress.XtraEditors.PictureEdit
    Public WithEvents pnlTreeMain As DevExpress.XtraEditors.PanelControl
    Public WithEvents pnlPicture As DevExpress.XtraEditors.PanelControl
    Public WithEvents grpImage As DevExpress.XtraEditors.GroupControl
    Public WithEvents pnlTreeSub As System.Windows.Forms.Panel
    Public WithEvents spcLeft As DevExpress.XtraEditors.SplitterControl
    Public WithEvents pnlProperty As DevExpress.XtraEditors.PanelControl
    Public WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' The grid control hosts gvProfile as its view. Column editors, such as the memo repository
    ''' item below, are assigned per column.
    ''' </summary>
    Public WithEvents gdProperty As DevExpress.XtraGrid.GridControl
    Public WithEvents pnlTask As DevExpress.XtraEditors.PanelControl
    Public WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' A memo repository item edits multi-line text inside grid cells. One repository item can be
    ''' shared by several columns.
    ''' </summary>
    Public WithEvents RepositoryItemMemoProfile As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Public WithEvents SpcRight As DevExpress.XtraEditors.SplitterControl
    Public WithEvents pnlTab As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' XtraTabControl pages are held in TabPages. Removing the selected page changes
    ''' SelectedTabPage, which raises the selection-change events.
    ''' </summary>
    Public WithEvents tcMain As DevExpress.XtraTab.XtraTabControl
    ''' <summary>
    ''' Each skin option is a separate BarCheckItem. Their Checked states are independent unless
    ''' code or a GroupIndex links them.
    ''' </summary>
    Public WithEvents chkCaramel As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkAsphalt As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkLiquidSky As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkCoffee As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkStardust As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkGlassOceans As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkMoneyTwins As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkiMaginary As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkLilian As DevExpress.XtraBars.BarCheckItem
    Public WithEvents chkLondonLiqSky As DevExpress.XtraBars.BarCheckItem
    Public WithEvents barFile As DevExpress.XtraBars.BarSubItem
    Public WithEvents barEdit As DevExpress.XtraBars.BarSubItem
    Public WithEvents barView As DevExpress.XtraBars.BarSubItem
    Public WithEvents barTool As DevExpress.XtraBars.BarSubItem
    Public WithEvents barHelp As DevExpress.XtraBars.BarSubItem
    Public WithEvents mnuSubRightPanel As DevExpress.XtraBars.BarSubItem
    Public WithEvents mnuSubArrangeIcon As DevExpress.XtraBars.BarSubItem
    Public WithEvents mnuChangePassword As DevExpress.XtraBars.BarButtonItem
    Public WithEvents PopupNotify As DevExpress.XtraBars.PopupMenu
    Public WithEvents popOpenConnect As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popLogOut As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popHelp As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popAbout As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popOption As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popExit As DevExpress.XtraBars.BarButtonItem
    Public WithEvents BarstaticOcr As DevExpress.XtraBars.BarStaticItem
    Public WithEvents BarStaticblnk As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' Second DefaultLookAndFeel component. It shares the same global default as defLookFeelMain,
    ''' so both can change the skin of the application.
    ''' </summary>
    Public WithEvents DefaultLookAndFeel_Skins As DevExpress.LookAndFeel.DefaultLookAndFeel
    Public WithEvents PopupSearch As DevExpress.XtraBars.PopupMenu
    Public WithEvents popupSaveSearchDelete As DevExpress.XtraBars.BarButtonItem
    Public WithEvents trvColTask As DevExpress.XtraTreeList.Columns.TreeListColumn
    Public WithEvents trvColSearch As DevExpress.XtraTreeList.Columns.TreeListColumn
    Public WithEvents BarStaticLeftPane As DevExpress.XtraBars.BarStaticItem
    Public WithEvents mnu_btnBySize As DevExpress.XtraBars.BarButtonItem
    Public WithEvents mnu_btnByDate As DevExpress.XtraBars.BarButtonItem
    Public WithEvents mnu_btnByName As DevExpress.XtraBars.BarButtonItem
    Public WithEvents mnu_btnByIcon As DevExpress.XtraBars.BarButtonItem
    Public WithEvents imgMenu As DevExpress.Utils.ImageCollection
    Public WithEvents imgNotifyIcon As DevExpress.Utils.ImageCollection
    Public WithEvents picNewTask As DevExpress.XtraEditors.PictureEdit
    Public WithEvents picEditTask As DevExpress.XtraEditors.PictureEdit
    Public WithEvents picDeleteTask As DevExpress.XtraEditors.PictureEdit
    Public WithEvents picMarkDone As DevExpress.XtraEditors.PictureEdit
    Public WithEvents picTaskPriority As DevExpress.XtraEditors.PictureEdit
    Public WithEvents imglstTaskAttributes As DevExpress.Utils.ImageCollection
    Public WithEvents picSearch As System.Windows.Forms.PictureBox
    Public WithEvents tbtnSearch As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents popPrev_File As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popScanDocsGrid As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popSearchTree As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popScanDocsGridBlank As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Second UI-thread timer. Its Interval and Enabled are set apart from tmrReminder, so each can
    ''' run, or be stopped, on its own.
    ''' </summary>
    Public WithEvents tmrCheckForNewTasks As System.Windows.Forms.Timer
    Public WithEvents tbtnDetail As DevExpress.XtraBars.BarButtonItem
    Public WithEvents BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents tbtnthumbnails As DevExpress.XtraBars.BarLargeButtonItem
    Public WithEvents cmdTask As DevExpress.XtraEditors.SimpleButton
    Public WithEvents cmdProfile As DevExpress.XtraEditors.SimpleButton
    Public WithEvents imglstcardview As DevExpress.Utils.ImageCollection
    Public WithEvents mnuSupportOnline As DevExpress.XtraBars.BarButtonItem
    Public WithEvents pnlDocumentTasks As DevExpress.XtraEditors.PanelControl
    Public WithEvents pnlDcomentProfiles As DevExpress.XtraEditors.PanelControl
    Public WithEvents cmdImageClose As DevExpress.XtraEditors.SimpleButton
    Public WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Public WithEvents pnlNotes As DevExpress.XtraEditors.PanelControl
    Public WithEvents grpNotes As DevExpress.XtraEditors.GroupControl
    Public WithEvents pnlDocumentsNotes As DevExpress.XtraEditors.PanelControl
    Public WithEvents cmdNoteShow As DevExpress.XtraEditors.SimpleButton
    Public WithEvents cmdDocumentNotes As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' MemoEdit is a multi-line text editor. Its Text holds line breaks as entered, so code
    ''' splitting it by line must handle both CR LF and LF.
    ''' </summary>
    Public WithEvents txtNotes As DevExpress.XtraEditors.MemoEdit
    Public WithEvents cmdOpenFile As DevExpress.XtraEditors.SimpleButton
    Public WithEvents imglstTaskActions As DevExpress.Utils.ImageCollection
    Public WithEvents barStaticCoName As DevExpress.XtraBars.BarStaticItem
    Public WithEvents barStaticTotal As DevExpress.XtraBars.BarStaticItem
    Public WithEvents pnlImagePreview As DevExpress.XtraEditors.PanelControl
    Public WithEvents cmdPrevPg As DevExpress.XtraEditors.SimpleButton
    Public WithEvents cmdNextPg As DevExpress.XtraEditors.SimpleButton
    Public WithEvents pnlPrevNext As DevExpress.XtraEditors.PanelControl
    Public WithEvents popTabPage As DevExpress.XtraBars.PopupMenu
    Public WithEvents popTabClose As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popTabCloseAll As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popTabRefresh As DevExpress.XtraBars.BarButtonItem
    Public WithEvents popTabNewTab As DevExpress.XtraBars.BarButtonItem
#End Region


    ''' <summary>
    ''' Shared, so callable without a form instance. The gdi32 DeleteObject frees a GDI pen, brush,
    ''' font, bitmap, region or palette handle, for example the HBITMAP returned by
    ''' Bitmap.GetHbitmap, which the caller owns. It returns False if the handle is invalid or still
    ''' selected into a device context. Skipping the call leaks one GDI handle per bitmap until the
    ''' per-process limit stops further drawing.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
    Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

End Class
End Namespace
