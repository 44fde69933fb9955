Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents mnuBackupRestore As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuBackup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuRestore As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuArchive As DevExpress.XtraBars.BarSubItem
    Friend WithEvents miArchiveCDDVD As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miArciveHarddrive As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuThumbnails As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExprimentForm As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuStartedTutorial As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSuggestAFeature As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuActivateMelranexOCR As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents StatusBar As DevExpress.XtraBars.Bar
    Friend WithEvents popEditpdfgrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents popFlagSetting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFlag As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCustomiseFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupClearFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poppdf As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popmnuSplitPdf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuApndPdf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popReorderGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCustomizeFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents popScanToFileGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuReportABug As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AxVSPDFEditmain As AxVSPDFEditorX.AxVSPDFEdit
    Friend WithEvents ImgFlag As DevExpress.Utils.ImageCollection
    Friend WithEvents colTASKTITLE As DevExpress.XtraGrid.Columns.GridColumn

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.barMain = New DevExpress.XtraBars.BarManager
        Me.MainMenu = New DevExpress.XtraBars.Bar
        Me.barFile = New DevExpress.XtraBars.BarSubItem
        Me.mnuOpenNewTab = New DevExpress.XtraBars.BarButtonItem
        Me.mnuNewCabFol = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCheckin = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCheckout = New DevExpress.XtraBars.BarButtonItem
        Me.mnuUndoCheckout = New DevExpress.XtraBars.BarButtonItem
        Me.mnuImportDocs = New DevExpress.XtraBars.BarButtonItem
        Me.mnuScanDocs = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCreateLink = New DevExpress.XtraBars.BarButtonItem
        Me.mnuBurnToCDDVD = New DevExpress.XtraBars.BarButtonItem
        Me.mnuBackupRestore = New DevExpress.XtraBars.BarSubItem
        Me.mnuBackup = New DevExpress.XtraBars.BarButtonItem
        Me.mnuRestore = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSubExport = New DevExpress.XtraBars.BarSubItem
        Me.mnuFolder = New DevExpress.XtraBars.BarButtonItem
        Me.mnuEmail = New DevExpress.XtraBars.BarButtonItem
        Me.mnuArchive = New DevExpress.XtraBars.BarSubItem
        Me.miArchiveCDDVD = New DevExpress.XtraBars.BarButtonItem
        Me.miArciveHarddrive = New DevExpress.XtraBars.BarButtonItem
        Me.mnuPrint = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCloseTab = New DevExpress.XtraBars.BarButtonItem
        Me.mnuExit = New DevExpress.XtraBars.BarButtonItem
        Me.barEdit = New DevExpress.XtraBars.BarSubItem
        Me.mnuCut = New DevExpress.XtraBars.BarButtonItem
        Me.mnucopy = New DevExpress.XtraBars.BarButtonItem
        Me.mnuPaste = New DevExpress.XtraBars.BarButtonItem
        Me.mnuDelete = New DevExpress.XtraBars.BarButtonItem
        Me.mnuRename = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSelectAll = New DevExpress.XtraBars.BarButtonItem
        Me.mnuProperties = New DevExpress.XtraBars.BarButtonItem
        Me.barView = New DevExpress.XtraBars.BarSubItem
        Me.mnuStatusBar = New DevExpress.XtraBars.BarCheckItem
        Me.mnuToolBar = New DevExpress.XtraBars.BarCheckItem
        Me.mnuImagePreview = New DevExpress.XtraBars.BarCheckItem
        Me.mnuSubRightPanel = New DevExpress.XtraBars.BarSubItem
        Me.mnuChkProfile = New DevExpress.XtraBars.BarCheckItem
        Me.mnuChkNote = New DevExpress.XtraBars.BarCheckItem
        Me.mnuChkTask = New DevExpress.XtraBars.BarCheckItem
        Me.mnuSubArrangeIcon = New DevExpress.XtraBars.BarSubItem
        Me.mnu_btnByName = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_btnBySize = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_btnByDate = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_btnByIcon = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSubSkins = New DevExpress.XtraBars.BarSubItem
        Me.chkCaramel = New DevExpress.XtraBars.BarCheckItem
        Me.chkMoneyTwins = New DevExpress.XtraBars.BarCheckItem
        Me.chkLilian = New DevExpress.XtraBars.BarCheckItem
        Me.chkAsphalt = New DevExpress.XtraBars.BarCheckItem
        Me.chkiMaginary = New DevExpress.XtraBars.BarCheckItem
        Me.chkCoffee = New DevExpress.XtraBars.BarCheckItem
        Me.chkLiquidSky = New DevExpress.XtraBars.BarCheckItem
        Me.chkLondonLiqSky = New DevExpress.XtraBars.BarCheckItem
        Me.chkGlassOceans = New DevExpress.XtraBars.BarCheckItem
        Me.chkStardust = New DevExpress.XtraBars.BarCheckItem
        Me.mnuThumbnails = New DevExpress.XtraBars.BarButtonItem
        Me.mnuRecyclebin = New DevExpress.XtraBars.BarButtonItem
        Me.mnuVersionHistory = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCustomizeFields = New DevExpress.XtraBars.BarButtonItem
        Me.mnuRefresh = New DevExpress.XtraBars.BarButtonItem
        Me.barTool = New DevExpress.XtraBars.BarSubItem
        Me.mnuTask = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSearch = New DevExpress.XtraBars.BarButtonItem
        Me.mnuAuditquery = New DevExpress.XtraBars.BarButtonItem
        Me.mnuOptions = New DevExpress.XtraBars.BarButtonItem
        Me.barHelp = New DevExpress.XtraBars.BarSubItem
        Me.ExprimentForm = New DevExpress.XtraBars.BarButtonItem
        Me.mnuHelp = New DevExpress.XtraBars.BarButtonItem
        Me.mnuStartedTutorial = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSupportOnline = New DevExpress.XtraBars.BarButtonItem
        Me.mnuReportBug = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSuggestAFeature = New DevExpress.XtraBars.BarButtonItem
        Me.mnuMelranexonWeb = New DevExpress.XtraBars.BarButtonItem
        Me.mnuActivateMelranex = New DevExpress.XtraBars.BarButtonItem
        Me.mnuActivateMelranexOCR = New DevExpress.XtraBars.BarButtonItem
        Me.mnuGiveFeedback = New DevExpress.XtraBars.BarButtonItem
        Me.mnuAbout = New DevExpress.XtraBars.BarButtonItem
        Me.StatusBar = New DevExpress.XtraBars.Bar
        Me.barStaticCoName = New DevExpress.XtraBars.BarStaticItem
        Me.BarStaticLeftPane = New DevExpress.XtraBars.BarStaticItem
        Me.barStaticTotal = New DevExpress.XtraBars.BarStaticItem
        Me.BarStaticblnk = New DevExpress.XtraBars.BarStaticItem
        Me.BarstaticOcr = New DevExpress.XtraBars.BarStaticItem
        Me.tbMain = New DevExpress.XtraBars.Bar
        Me.tbtnNewTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnEditTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnDeleteTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnPriority = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnMarkDone = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnFileTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnNew = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnImport = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnScan = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnCut = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnCopy = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnPaste = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnDelete = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnthumbnails = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnRecycleBin = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnSaveSearch = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnSearch = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnExplorer = New DevExpress.XtraBars.BarLargeButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.imgMenu = New DevExpress.Utils.ImageCollection(Me.components)
        Me.mnuVersion = New DevExpress.XtraBars.BarButtonItem
        Me.mnuVersion1 = New DevExpress.XtraBars.BarButtonItem
        Me.miNewTask = New DevExpress.XtraBars.BarButtonItem
        Me.miEditTask = New DevExpress.XtraBars.BarButtonItem
        Me.miDeleteTask = New DevExpress.XtraBars.BarButtonItem
        Me.miPriority = New DevExpress.XtraBars.BarButtonItem
        Me.miMarkDone = New DevExpress.XtraBars.BarButtonItem
        Me.miFileTask = New DevExpress.XtraBars.BarButtonItem
        Me.popNewcabFolGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.popImportDocsGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.popArrIconGridBlank = New DevExpress.XtraBars.BarSubItem
        Me.popRefreshGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.popPasteGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.popCustomizeGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.popCloseTabGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.popOpenNewtabTree = New DevExpress.XtraBars.BarButtonItem
        Me.popNewCabFolTree = New DevExpress.XtraBars.BarButtonItem
        Me.popBurnCDTree = New DevExpress.XtraBars.BarButtonItem
        Me.popImportDoscTree = New DevExpress.XtraBars.BarButtonItem
        Me.popScanDocsTree = New DevExpress.XtraBars.BarButtonItem
        Me.popExporttoTree = New DevExpress.XtraBars.BarButtonItem
        Me.popSearchTree = New DevExpress.XtraBars.BarButtonItem
        Me.popCutTree = New DevExpress.XtraBars.BarButtonItem
        Me.popCopyTree = New DevExpress.XtraBars.BarButtonItem
        Me.popPasteTree = New DevExpress.XtraBars.BarButtonItem
        Me.popDeleteTree = New DevExpress.XtraBars.BarButtonItem
        Me.popRenameTree = New DevExpress.XtraBars.BarButtonItem
        Me.popRefreshTree = New DevExpress.XtraBars.BarButtonItem
        Me.popPropertiesTree = New DevExpress.XtraBars.BarButtonItem
        Me.popViewGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popOpenWithGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popOpenNewTabGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popCheckInGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popCheckOutGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popUndoCheckOutGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popImportDocsGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popScanDocsGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popBurnCDGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popExportToGrid = New DevExpress.XtraBars.BarSubItem
        Me.popFolder = New DevExpress.XtraBars.BarButtonItem
        Me.popEmailasAttchment = New DevExpress.XtraBars.BarButtonItem
        Me.popSearchGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popCutGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popCopyGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popPasteGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popDeleteGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popRenameGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popAudittrailGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popVersionGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popPropertiesGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popExportTo = New DevExpress.XtraBars.BarSubItem
        Me.popSendtoFolder = New DevExpress.XtraBars.BarButtonItem
        Me.popEmail = New DevExpress.XtraBars.BarButtonItem
        Me.popCreateLinkGrid = New DevExpress.XtraBars.BarButtonItem
        Me.mnuChangePassword = New DevExpress.XtraBars.BarButtonItem
        Me.popOpenConnect = New DevExpress.XtraBars.BarButtonItem
        Me.popLogOut = New DevExpress.XtraBars.BarButtonItem
        Me.popHelp = New DevExpress.XtraBars.BarButtonItem
        Me.popAbout = New DevExpress.XtraBars.BarButtonItem
        Me.popOption = New DevExpress.XtraBars.BarButtonItem
        Me.popExit = New DevExpress.XtraBars.BarButtonItem
        Me.popServerName = New DevExpress.XtraBars.BarButtonItem
        Me.miTaskOut = New DevExpress.XtraBars.BarButtonItem
        Me.miPersonal = New DevExpress.XtraBars.BarButtonItem
        Me.popupSaveSearchDelete = New DevExpress.XtraBars.BarButtonItem
        Me.miOpen = New DevExpress.XtraBars.BarButtonItem
        Me.miCheckIn = New DevExpress.XtraBars.BarButtonItem
        Me.miCheckOut = New DevExpress.XtraBars.BarButtonItem
        Me.miRequestCheckIn = New DevExpress.XtraBars.BarButtonItem
        Me.popPrev_File = New DevExpress.XtraBars.BarButtonItem
        Me.popScanDocsGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDetail = New DevExpress.XtraBars.BarButtonItem
        Me.popTabClose = New DevExpress.XtraBars.BarButtonItem
        Me.popTabCloseAll = New DevExpress.XtraBars.BarButtonItem
        Me.popTabRefresh = New DevExpress.XtraBars.BarButtonItem
        Me.popTabNewTab = New DevExpress.XtraBars.BarButtonItem
        Me.popEditpdfgrid = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.popFlagSetting = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.popFlag = New DevExpress.XtraBars.BarSubItem
        Me.popupClearFlag = New DevExpress.XtraBars.BarButtonItem
        Me.popCustomiseFlag = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.poppdf = New DevExpress.XtraBars.BarSubItem
        Me.popmnuSplitPdf = New DevExpress.XtraBars.BarButtonItem
        Me.popmnuApndPdf = New DevExpress.XtraBars.BarButtonItem
        Me.popReorderGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popCustomizeFlag = New DevExpress.XtraBars.BarButtonItem
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem
        Me.popScanToFileGrid = New DevExpress.XtraBars.BarButtonItem
        Me.mnuReportABug = New DevExpress.XtraBars.BarButtonItem
        Me.popDocuments = New DevExpress.XtraBars.PopupMenu
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl
        Me.pnlTab = New DevExpress.XtraEditors.PanelControl
        Me.tcMain = New DevExpress.XtraTab.XtraTabControl
        Me.imglstMain = New System.Windows.Forms.ImageList(Me.components)
        Me.SpcRight = New DevExpress.XtraEditors.SplitterControl
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl
        Me.pnlNotes = New DevExpress.XtraEditors.PanelControl
        Me.grpNotes = New DevExpress.XtraEditors.GroupControl
        Me.pnlDocumentsNotes = New DevExpress.XtraEditors.PanelControl
        Me.cmdNoteShow = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDocumentNotes = New DevExpress.XtraEditors.SimpleButton
        Me.txtNotes = New DevExpress.XtraEditors.MemoEdit
        Me.pnlTask = New DevExpress.XtraEditors.PanelControl
        Me.grpTasks = New DevExpress.XtraEditors.GroupControl
        Me.pnlDocumentTasks = New DevExpress.XtraEditors.PanelControl
        Me.lblTaskClose = New System.Windows.Forms.Label
        Me.cmdTask = New DevExpress.XtraEditors.SimpleButton
        Me.gdTasks = New DevExpress.XtraGrid.GridControl
        Me.gvTasks = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.colTASKTITLE = New DevExpress.XtraGrid.Columns.GridColumn
        Me.pnlTaskButtons = New DevExpress.XtraEditors.PanelControl
        Me.picMarkDone = New DevExpress.XtraEditors.PictureEdit
        Me.picDeleteTask = New DevExpress.XtraEditors.PictureEdit
        Me.picEditTask = New DevExpress.XtraEditors.PictureEdit
        Me.picNewTask = New DevExpress.XtraEditors.PictureEdit
        Me.picTaskPriority = New DevExpress.XtraEditors.PictureEdit
        Me.pnlProperty = New DevExpress.XtraEditors.PanelControl
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl
        Me.gdProperty = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.RepositoryItemMemoProfile = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
        Me.pnlDcomentProfiles = New DevExpress.XtraEditors.PanelControl
        Me.cmdEditProfile = New DevExpress.XtraEditors.SimpleButton
        Me.cmdProfile = New DevExpress.XtraEditors.SimpleButton
        Me.spcLeft = New DevExpress.XtraEditors.SplitterControl
        Me.pnlTreeMain = New DevExpress.XtraEditors.PanelControl
        Me.pnlTreeSub = New System.Windows.Forms.Panel
        Me.pnlsearch = New DevExpress.XtraEditors.PanelControl
        Me.grpSearch = New DevExpress.XtraEditors.GroupControl
        Me.picSearch = New System.Windows.Forms.PictureBox
        Me.pnlButton = New DevExpress.XtraEditors.PanelControl
        Me.cmdStop = New DevExpress.XtraEditors.SimpleButton
        Me.trvExplorer = New DevExpress.XtraTreeList.TreeList
        Me.Folder = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Path = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvTask = New DevExpress.XtraTreeList.TreeList
        Me.trvColTask = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvSearch = New DevExpress.XtraTreeList.TreeList
        Me.trvColSearch = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.AxVSPDFEditmain = New AxVSPDFEditorX.AxVSPDFEdit
        Me.pnlPicture = New DevExpress.XtraEditors.PanelControl
        Me.grpImage = New DevExpress.XtraEditors.GroupControl
        Me.pnlPrevNext = New DevExpress.XtraEditors.PanelControl
        Me.cmdPrevPg = New DevExpress.XtraEditors.SimpleButton
        Me.cmdNextPg = New DevExpress.XtraEditors.SimpleButton
        Me.pnlImagePreview = New DevExpress.XtraEditors.PanelControl
        Me.cmdOpenFile = New DevExpress.XtraEditors.SimpleButton
        Me.cmdImageClose = New DevExpress.XtraEditors.SimpleButton
        Me.PicPrev = New DevExpress.XtraEditors.PictureEdit
        Me.popTask = New DevExpress.XtraBars.PopupMenu
        Me.tmrReminder = New System.Windows.Forms.Timer(Me.components)
        Me.PopupTreeList = New DevExpress.XtraBars.PopupMenu
        Me.PopupGridBlankArea = New DevExpress.XtraBars.PopupMenu
        Me.PopupGridFileFolder = New DevExpress.XtraBars.PopupMenu
        Me.ToolTipCtlProfile = New DevExpress.Utils.ToolTipController(Me.components)
        Me.PopupNotify = New DevExpress.XtraBars.PopupMenu
        Me.AxMAPIMessages1 = New AxMSMAPI.AxMAPIMessages
        Me.AxMAPISession1 = New AxMSMAPI.AxMAPISession
        Me.DefaultLookAndFeel_Skins = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.PopupSearch = New DevExpress.XtraBars.PopupMenu
        Me.imgNotifyIcon = New DevExpress.Utils.ImageCollection(Me.components)
        Me.imglstcardview = New DevExpress.Utils.ImageCollection(Me.components)
        Me.imglstTaskAttributes = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tmrCheckForNewTasks = New System.Windows.Forms.Timer(Me.components)
        Me.BarLargeButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem
        Me.imglstTaskActions = New DevExpress.Utils.ImageCollection(Me.components)
        Me.popTabPage = New DevExpress.XtraBars.PopupMenu
        Me.lbDocuments = New DevExpress.XtraEditors.ImageListBoxControl
        Me.ImgFlag = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.pnlTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTab.SuspendLayout()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfile.SuspendLayout()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNotes.SuspendLayout()
        CType(Me.grpNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNotes.SuspendLayout()
        CType(Me.pnlDocumentsNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocumentsNotes.SuspendLayout()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTask.SuspendLayout()
        CType(Me.grpTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTasks.SuspendLayout()
        CType(Me.pnlDocumentTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocumentTasks.SuspendLayout()
        CType(Me.gdTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTaskButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTaskButtons.SuspendLayout()
        CType(Me.picMarkDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDeleteTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEditTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNewTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTaskPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProperty.SuspendLayout()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.gdProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlDcomentProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDcomentProfiles.SuspendLayout()
        CType(Me.pnlTreeMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeMain.SuspendLayout()
        Me.pnlTreeSub.SuspendLayout()
        CType(Me.pnlsearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlsearch.SuspendLayout()
        CType(Me.grpSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearch.SuspendLayout()
        CType(Me.picSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButton.SuspendLayout()
        CType(Me.trvExplorer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvTask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxVSPDFEditmain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPicture.SuspendLayout()
        CType(Me.grpImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImage.SuspendLayout()
        CType(Me.pnlPrevNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrevNext.SuspendLayout()
        CType(Me.pnlImagePreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlImagePreview.SuspendLayout()
        CType(Me.PicPrev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popTask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupTreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupGridBlankArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupGridFileFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupNotify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMAPIMessages1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMAPISession1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotifyIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstcardview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstTaskAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstTaskActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popTabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barMain
        '
        Me.barMain.AllowCustomization = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.MainMenu, Me.StatusBar, Me.tbMain})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.Form = Me
        Me.barMain.Images = Me.imgMenu
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barFile, Me.barEdit, Me.barView, Me.barTool, Me.barHelp, Me.ExprimentForm, Me.mnuImportDocs, Me.mnuScanDocs, Me.mnuVersion, Me.mnuVersion1, Me.tbtnNewTask, Me.tbtnDeleteTask, Me.tbtnPriority, Me.tbtnMarkDone, Me.tbtnFileTask, Me.tbtnNew, Me.tbtnImport, Me.tbtnScan, Me.tbtnCut, Me.tbtnCopy, Me.tbtnPaste, Me.tbtnDelete, Me.tbtnRecycleBin, Me.tbtnSaveSearch, Me.tbtnTask, Me.tbtnExplorer, Me.tbtnEditTask, Me.mnuOptions, Me.mnuNewCabFol, Me.miNewTask, Me.miEditTask, Me.miDeleteTask, Me.miPriority, Me.miMarkDone, Me.miFileTask, Me.popNewcabFolGridBlank, Me.popImportDocsGridBlank, Me.popArrIconGridBlank, Me.popRefreshGridBlank, Me.popPasteGridBlank, Me.popCustomizeGridBlank, Me.popCloseTabGridBlank, Me.popOpenNewtabTree, Me.popNewCabFolTree, Me.popBurnCDTree, Me.popImportDoscTree, Me.popScanDocsTree, Me.popExporttoTree, Me.popSearchTree, Me.popCutTree, Me.popCopyTree, Me.popPasteTree, Me.popDeleteTree, Me.popRenameTree, Me.popRefreshTree, Me.popPropertiesTree, Me.popViewGrid, Me.popOpenWithGrid, Me.popOpenNewTabGrid, Me.popCheckInGrid, Me.popCheckOutGrid, Me.popUndoCheckOutGrid, Me.popImportDocsGrid, Me.popScanDocsGrid, Me.popBurnCDGrid, Me.popExportToGrid, Me.popSearchGrid, Me.popCutGrid, Me.popCopyGrid, Me.popPasteGrid, Me.popDeleteGrid, Me.popRenameGrid, Me.popAudittrailGrid, Me.popVersionGrid, Me.popPropertiesGrid, Me.popFolder, Me.popEmailasAttchment, Me.mnuAuditquery, Me.mnuOpenNewTab, Me.mnuCheckin, Me.mnuCheckout, Me.mnuUndoCheckout, Me.mnuBurnToCDDVD, Me.mnuSubExport, Me.mnuFolder, Me.mnuEmail, Me.mnuPrint, Me.mnuCloseTab, Me.mnuExit, Me.mnuCut, Me.mnucopy, Me.mnuPaste, Me.mnuDelete, Me.mnuRename, Me.mnuSelectAll, Me.mnuProperties, Me.mnuStatusBar, Me.mnuToolBar, Me.mnuRecyclebin, Me.mnuSubArrangeIcon, Me.mnuSubSkins, Me.mnuVersionHistory, Me.mnuCustomizeFields, Me.mnuRefresh, Me.mnuTask, Me.mnuSearch, Me.mnuHelp, Me.mnuMelranexonWeb, Me.mnuActivateMelranex, Me.mnuGiveFeedback, Me.mnuReportBug, Me.mnuAbout, Me.popExportTo, Me.popSendtoFolder, Me.popEmail, Me.popCreateLinkGrid, Me.chkCaramel, Me.chkAsphalt, Me.chkLiquidSky, Me.chkCoffee, Me.chkStardust, Me.chkGlassOceans, Me.chkMoneyTwins, Me.chkiMaginary, Me.chkLilian, Me.chkLondonLiqSky, Me.mnuSubRightPanel, Me.mnuChkProfile, Me.mnuChkTask, Me.mnuChkNote, Me.mnuChangePassword, Me.popOpenConnect, Me.popLogOut, Me.popHelp, Me.popAbout, Me.popOption, Me.popExit, Me.mnuCreateLink, Me.BarStaticLeftPane, Me.popServerName, Me.BarStaticblnk, Me.BarstaticOcr, Me.miTaskOut, Me.miPersonal, Me.mnuImagePreview, Me.popupSaveSearchDelete, Me.mnu_btnByName, Me.mnu_btnBySize, Me.mnu_btnByDate, Me.mnu_btnByIcon, Me.miOpen, Me.miCheckIn, Me.miCheckOut, Me.miRequestCheckIn, Me.tbtnSearch, Me.popPrev_File, Me.popScanDocsGridBlank, Me.tbtnDetail, Me.tbtnthumbnails, Me.mnuSupportOnline, Me.barStaticCoName, Me.barStaticTotal, Me.popTabClose, Me.popTabCloseAll, Me.popTabRefresh, Me.popTabNewTab, Me.popEditpdfgrid, Me.BarEditItem1, Me.popFlagSetting, Me.BarButtonItem1, Me.BarButtonItem2, Me.popFlag, Me.BarButtonItem3, Me.popCustomiseFlag, Me.popupClearFlag, Me.poppdf, Me.popmnuSplitPdf, Me.popmnuApndPdf, Me.mnuThumbnails, Me.popCustomizeFlag, Me.popReorderGrid, Me.mnuActivateMelranexOCR, Me.BarCheckItem1, Me.mnuArchive, Me.miArchiveCDDVD, Me.miArciveHarddrive, Me.mnuBackupRestore, Me.mnuBackup, Me.mnuRestore, Me.popScanToFileGrid, Me.mnuStartedTutorial, Me.mnuReportABug, Me.mnuSuggestAFeature})
        Me.barMain.MainMenu = Me.MainMenu
        Me.barMain.MaxItemId = 228
        Me.barMain.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1})
        Me.barMain.ShowFullMenus = True
        Me.barMain.StatusBar = Me.StatusBar
        '
        'MainMenu
        '
        Me.MainMenu.BarItemHorzIndent = 5
        Me.MainMenu.BarName = "MainMenu"
        Me.MainMenu.DockCol = 0
        Me.MainMenu.DockRow = 0
        Me.MainMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.MainMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barFile), New DevExpress.XtraBars.LinkPersistInfo(Me.barEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.barView, True), New DevExpress.XtraBars.LinkPersistInfo(Me.barTool), New DevExpress.XtraBars.LinkPersistInfo(Me.barHelp)})
        Me.MainMenu.OptionsBar.AllowQuickCustomization = False
        Me.MainMenu.OptionsBar.AllowRename = True
        Me.MainMenu.OptionsBar.DrawDragBorder = False
        Me.MainMenu.OptionsBar.MultiLine = True
        Me.MainMenu.OptionsBar.UseWholeRow = True
        Me.MainMenu.Text = "MainMenu"
        '
        'barFile
        '
        Me.barFile.Caption = "&File"
        Me.barFile.Id = 0
        Me.barFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuOpenNewTab), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuNewCabFol), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCheckin, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCheckout), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuUndoCheckout), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuImportDocs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuScanDocs), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCreateLink), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuBurnToCDDVD, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuBackupRestore), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubExport), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuArchive), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCloseTab, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuExit)})
        Me.barFile.Name = "barFile"
        '
        'mnuOpenNewTab
        '
        Me.mnuOpenNewTab.Caption = "Open in Ne&w Tab"
        Me.mnuOpenNewTab.Id = 91
        Me.mnuOpenNewTab.Name = "mnuOpenNewTab"
        '
        'mnuNewCabFol
        '
        Me.mnuNewCabFol.Caption = "&New Cabinet/Folder..."
        Me.mnuNewCabFol.Id = 34
        Me.mnuNewCabFol.ImageIndex = 28
        Me.mnuNewCabFol.Name = "mnuNewCabFol"
        '
        'mnuCheckin
        '
        Me.mnuCheckin.Caption = "Check I&n..."
        Me.mnuCheckin.Id = 92
        Me.mnuCheckin.Name = "mnuCheckin"
        '
        'mnuCheckout
        '
        Me.mnuCheckout.Caption = "Chec&k Out..."
        Me.mnuCheckout.Id = 93
        Me.mnuCheckout.Name = "mnuCheckout"
        '
        'mnuUndoCheckout
        '
        Me.mnuUndoCheckout.Caption = "&Undo Check Out"
        Me.mnuUndoCheckout.Id = 94
        Me.mnuUndoCheckout.Name = "mnuUndoCheckout"
        '
        'mnuImportDocs
        '
        Me.mnuImportDocs.Caption = "&Import Docs..."
        Me.mnuImportDocs.Id = 7
        Me.mnuImportDocs.ImageIndex = 26
        Me.mnuImportDocs.Name = "mnuImportDocs"
        '
        'mnuScanDocs
        '
        Me.mnuScanDocs.Caption = "&Scan Docs..."
        Me.mnuScanDocs.Id = 8
        Me.mnuScanDocs.ImageIndex = 20
        Me.mnuScanDocs.Name = "mnuScanDocs"
        '
        'mnuCreateLink
        '
        Me.mnuCreateLink.Caption = "Create &Link"
        Me.mnuCreateLink.Id = 159
        Me.mnuCreateLink.ImageIndex = 25
        Me.mnuCreateLink.Name = "mnuCreateLink"
        '
        'mnuBurnToCDDVD
        '
        Me.mnuBurnToCDDVD.Caption = "&Burn To CD/DVD..."
        Me.mnuBurnToCDDVD.Id = 95
        Me.mnuBurnToCDDVD.Name = "mnuBurnToCDDVD"
        '
        'mnuBackupRestore
        '
        Me.mnuBackupRestore.Caption = "B&ackup/Restore"
        Me.mnuBackupRestore.Id = 221
        Me.mnuBackupRestore.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuBackup), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuRestore)})
        Me.mnuBackupRestore.Name = "mnuBackupRestore"
        '
        'mnuBackup
        '
        Me.mnuBackup.Caption = "&Backup"
        Me.mnuBackup.Id = 222
        Me.mnuBackup.Name = "mnuBackup"
        '
        'mnuRestore
        '
        Me.mnuRestore.Caption = "&Restore"
        Me.mnuRestore.Id = 223
        Me.mnuRestore.Name = "mnuRestore"
        '
        'mnuSubExport
        '
        Me.mnuSubExport.Caption = "&Export To"
        Me.mnuSubExport.Id = 98
        Me.mnuSubExport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEmail)})
        Me.mnuSubExport.Name = "mnuSubExport"
        '
        'mnuFolder
        '
        Me.mnuFolder.Caption = "Choose Location..."
        Me.mnuFolder.Id = 99
        Me.mnuFolder.Name = "mnuFolder"
        '
        'mnuEmail
        '
        Me.mnuEmail.Caption = "Email As &Attachment"
        Me.mnuEmail.Id = 100
        Me.mnuEmail.Name = "mnuEmail"
        '
        'mnuArchive
        '
        Me.mnuArchive.Caption = "Export &Repository"
        Me.mnuArchive.Id = 218
        Me.mnuArchive.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miArchiveCDDVD), New DevExpress.XtraBars.LinkPersistInfo(Me.miArciveHarddrive)})
        Me.mnuArchive.Name = "mnuArchive"
        '
        'miArchiveCDDVD
        '
        Me.miArchiveCDDVD.Caption = "&To CD/DVD media"
        Me.miArchiveCDDVD.Id = 219
        Me.miArchiveCDDVD.Name = "miArchiveCDDVD"
        '
        'miArciveHarddrive
        '
        Me.miArciveHarddrive.Caption = "To other &locations"
        Me.miArciveHarddrive.Id = 220
        Me.miArciveHarddrive.Name = "miArciveHarddrive"
        '
        'mnuPrint
        '
        Me.mnuPrint.Caption = "&Print..."
        Me.mnuPrint.Id = 101
        Me.mnuPrint.Name = "mnuPrint"
        '
        'mnuCloseTab
        '
        Me.mnuCloseTab.Caption = "&Close Tab"
        Me.mnuCloseTab.Id = 102
        Me.mnuCloseTab.Name = "mnuCloseTab"
        '
        'mnuExit
        '
        Me.mnuExit.Caption = "E&xit"
        Me.mnuExit.Id = 103
        Me.mnuExit.Name = "mnuExit"
        '
        'barEdit
        '
        Me.barEdit.Caption = "&Edit"
        Me.barEdit.Id = 1
        Me.barEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCut), New DevExpress.XtraBars.LinkPersistInfo(Me.mnucopy), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuPaste), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuRename), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuProperties)})
        Me.barEdit.Name = "barEdit"
        '
        'mnuCut
        '
        Me.mnuCut.Caption = "Cu&t"
        Me.mnuCut.Id = 104
        Me.mnuCut.ImageIndex = 3
        Me.mnuCut.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.X Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys))
        Me.mnuCut.Name = "mnuCut"
        '
        'mnucopy
        '
        Me.mnucopy.Caption = "&Copy"
        Me.mnucopy.Id = 105
        Me.mnucopy.ImageIndex = 1
        Me.mnucopy.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.C Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys))
        Me.mnucopy.Name = "mnucopy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Caption = "&Paste"
        Me.mnuPaste.Id = 106
        Me.mnuPaste.ImageIndex = 27
        Me.mnuPaste.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.V Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys))
        Me.mnuPaste.Name = "mnuPaste"
        '
        'mnuDelete
        '
        Me.mnuDelete.Caption = "&Delete"
        Me.mnuDelete.Id = 107
        Me.mnuDelete.ImageIndex = 4
        Me.mnuDelete.Name = "mnuDelete"
        '
        'mnuRename
        '
        Me.mnuRename.Caption = "Rena&me"
        Me.mnuRename.Id = 108
        Me.mnuRename.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.mnuRename.Name = "mnuRename"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Caption = "Select &All"
        Me.mnuSelectAll.Id = 109
        Me.mnuSelectAll.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.A Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys))
        Me.mnuSelectAll.Name = "mnuSelectAll"
        '
        'mnuProperties
        '
        Me.mnuProperties.Caption = "P&roperties"
        Me.mnuProperties.Id = 110
        Me.mnuProperties.ImageIndex = 7
        Me.mnuProperties.Name = "mnuProperties"
        '
        'barView
        '
        Me.barView.Caption = "&View"
        Me.barView.Id = 2
        Me.barView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuStatusBar), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuToolBar), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuImagePreview), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubRightPanel), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubArrangeIcon, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubSkins), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThumbnails), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuRecyclebin, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuVersionHistory), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCustomizeFields), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuRefresh, True)})
        Me.barView.Name = "barView"
        '
        'mnuStatusBar
        '
        Me.mnuStatusBar.Caption = "&Status Bar"
        Me.mnuStatusBar.Checked = True
        Me.mnuStatusBar.Id = 111
        Me.mnuStatusBar.Name = "mnuStatusBar"
        '
        'mnuToolBar
        '
        Me.mnuToolBar.Caption = "&Toobar"
        Me.mnuToolBar.Checked = True
        Me.mnuToolBar.Id = 112
        Me.mnuToolBar.Name = "mnuToolBar"
        '
        'mnuImagePreview
        '
        Me.mnuImagePreview.Caption = "&Image Preview"
        Me.mnuImagePreview.Id = 169
        Me.mnuImagePreview.Name = "mnuImagePreview"
        '
        'mnuSubRightPanel
        '
        Me.mnuSubRightPanel.Caption = "Right &Panel"
        Me.mnuSubRightPanel.Id = 145
        Me.mnuSubRightPanel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuChkProfile), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuChkNote), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuChkTask)})
        Me.mnuSubRightPanel.Name = "mnuSubRightPanel"
        '
        'mnuChkProfile
        '
        Me.mnuChkProfile.Caption = "&Profiles"
        Me.mnuChkProfile.Id = 146
        Me.mnuChkProfile.Name = "mnuChkProfile"
        '
        'mnuChkNote
        '
        Me.mnuChkNote.Caption = "Document &Notes"
        Me.mnuChkNote.Id = 149
        Me.mnuChkNote.Name = "mnuChkNote"
        '
        'mnuChkTask
        '
        Me.mnuChkTask.Caption = "Document &Tasks"
        Me.mnuChkTask.Id = 147
        Me.mnuChkTask.Name = "mnuChkTask"
        '
        'mnuSubArrangeIcon
        '
        Me.mnuSubArrangeIcon.Caption = "&Arrange Icon"
        Me.mnuSubArrangeIcon.Id = 116
        Me.mnuSubArrangeIcon.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_btnByName), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_btnBySize), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_btnByDate), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_btnByIcon)})
        Me.mnuSubArrangeIcon.Name = "mnuSubArrangeIcon"
        '
        'mnu_btnByName
        '
        Me.mnu_btnByName.Caption = "by &Name"
        Me.mnu_btnByName.Id = 171
        Me.mnu_btnByName.Name = "mnu_btnByName"
        '
        'mnu_btnBySize
        '
        Me.mnu_btnBySize.Caption = "by &Size"
        Me.mnu_btnBySize.Id = 172
        Me.mnu_btnBySize.Name = "mnu_btnBySize"
        '
        'mnu_btnByDate
        '
        Me.mnu_btnByDate.Caption = "by &Date"
        Me.mnu_btnByDate.Id = 173
        Me.mnu_btnByDate.Name = "mnu_btnByDate"
        '
        'mnu_btnByIcon
        '
        Me.mnu_btnByIcon.Caption = "by &Type"
        Me.mnu_btnByIcon.Id = 174
        Me.mnu_btnByIcon.Name = "mnu_btnByIcon"
        '
        'mnuSubSkins
        '
        Me.mnuSubSkins.Caption = "The&me"
        Me.mnuSubSkins.Id = 117
        Me.mnuSubSkins.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.chkCaramel), New DevExpress.XtraBars.LinkPersistInfo(Me.chkMoneyTwins), New DevExpress.XtraBars.LinkPersistInfo(Me.chkLilian), New DevExpress.XtraBars.LinkPersistInfo(Me.chkAsphalt), New DevExpress.XtraBars.LinkPersistInfo(Me.chkiMaginary), New DevExpress.XtraBars.LinkPersistInfo(Me.chkCoffee), New DevExpress.XtraBars.LinkPersistInfo(Me.chkLiquidSky), New DevExpress.XtraBars.LinkPersistInfo(Me.chkLondonLiqSky), New DevExpress.XtraBars.LinkPersistInfo(Me.chkGlassOceans), New DevExpress.XtraBars.LinkPersistInfo(Me.chkStardust)})
        Me.mnuSubSkins.Name = "mnuSubSkins"
        '
        'chkCaramel
        '
        Me.chkCaramel.Caption = "Caramel"
        Me.chkCaramel.Checked = True
        Me.chkCaramel.Id = 133
        Me.chkCaramel.Name = "chkCaramel"
        Me.chkCaramel.Tag = "0"
        '
        'chkMoneyTwins
        '
        Me.chkMoneyTwins.Caption = "Money Twins"
        Me.chkMoneyTwins.Id = 139
        Me.chkMoneyTwins.Name = "chkMoneyTwins"
        Me.chkMoneyTwins.Tag = "1"
        '
        'chkLilian
        '
        Me.chkLilian.Caption = "Lilian"
        Me.chkLilian.Id = 141
        Me.chkLilian.Name = "chkLilian"
        Me.chkLilian.Tag = "2"
        '
        'chkAsphalt
        '
        Me.chkAsphalt.Caption = "The Asphalt World"
        Me.chkAsphalt.Id = 134
        Me.chkAsphalt.Name = "chkAsphalt"
        Me.chkAsphalt.Tag = "3"
        '
        'chkiMaginary
        '
        Me.chkiMaginary.Caption = "iMaginary"
        Me.chkiMaginary.Id = 140
        Me.chkiMaginary.Name = "chkiMaginary"
        Me.chkiMaginary.Tag = "4"
        '
        'chkCoffee
        '
        Me.chkCoffee.Caption = "Coffee"
        Me.chkCoffee.Id = 136
        Me.chkCoffee.Name = "chkCoffee"
        Me.chkCoffee.Tag = "5"
        '
        'chkLiquidSky
        '
        Me.chkLiquidSky.Caption = "Liquid Sky"
        Me.chkLiquidSky.Id = 135
        Me.chkLiquidSky.Name = "chkLiquidSky"
        Me.chkLiquidSky.Tag = "6"
        '
        'chkLondonLiqSky
        '
        Me.chkLondonLiqSky.Caption = "London Liquid Sky"
        Me.chkLondonLiqSky.Id = 143
        Me.chkLondonLiqSky.Name = "chkLondonLiqSky"
        Me.chkLondonLiqSky.Tag = "7"
        '
        'chkGlassOceans
        '
        Me.chkGlassOceans.Caption = "Glass Oceans"
        Me.chkGlassOceans.Id = 138
        Me.chkGlassOceans.Name = "chkGlassOceans"
        Me.chkGlassOceans.Tag = "8"
        '
        'chkStardust
        '
        Me.chkStardust.Caption = "Stardust"
        Me.chkStardust.Id = 137
        Me.chkStardust.Name = "chkStardust"
        Me.chkStardust.Tag = "9"
        '
        'mnuThumbnails
        '
        Me.mnuThumbnails.Caption = "Thumbnails"
        Me.mnuThumbnails.Id = 212
        Me.mnuThumbnails.Name = "mnuThumbnails"
        '
        'mnuRecyclebin
        '
        Me.mnuRecyclebin.Caption = "Recycle &Bin"
        Me.mnuRecyclebin.Id = 115
        Me.mnuRecyclebin.ImageIndex = 29
        Me.mnuRecyclebin.Name = "mnuRecyclebin"
        '
        'mnuVersionHistory
        '
        Me.mnuVersionHistory.Caption = "Version &History"
        Me.mnuVersionHistory.Id = 118
        Me.mnuVersionHistory.Name = "mnuVersionHistory"
        '
        'mnuCustomizeFields
        '
        Me.mnuCustomizeFields.Caption = "&Customize Fields..."
        Me.mnuCustomizeFields.Id = 119
        Me.mnuCustomizeFields.Name = "mnuCustomizeFields"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Caption = "Re&fresh"
        Me.mnuRefresh.Id = 120
        Me.mnuRefresh.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.mnuRefresh.Name = "mnuRefresh"
        '
        'barTool
        '
        Me.barTool.Caption = "&Tool"
        Me.barTool.Id = 3
        Me.barTool.ImageIndex = 12
        Me.barTool.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuTask), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAuditquery, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuOptions, True)})
        Me.barTool.Name = "barTool"
        '
        'mnuTask
        '
        Me.mnuTask.Caption = "&Tasks"
        Me.mnuTask.Id = 121
        Me.mnuTask.ImageIndex = 30
        Me.mnuTask.Name = "mnuTask"
        '
        'mnuSearch
        '
        Me.mnuSearch.Caption = "Searc&h..."
        Me.mnuSearch.Id = 122
        Me.mnuSearch.ImageIndex = 21
        Me.mnuSearch.Name = "mnuSearch"
        '
        'mnuAuditquery
        '
        Me.mnuAuditquery.Caption = "&Query Audit Trail..."
        Me.mnuAuditquery.Id = 90
        Me.mnuAuditquery.ImageIndex = 12
        Me.mnuAuditquery.Name = "mnuAuditquery"
        '
        'mnuOptions
        '
        Me.mnuOptions.Caption = "&Options..."
        Me.mnuOptions.Id = 33
        Me.mnuOptions.Name = "mnuOptions"
        '
        'barHelp
        '
        Me.barHelp.Caption = "&Help"
        Me.barHelp.Id = 4
        Me.barHelp.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ExprimentForm), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuHelp), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuStartedTutorial), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSupportOnline, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuReportBug), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSuggestAFeature), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuMelranexonWeb, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuActivateMelranex, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuActivateMelranexOCR), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuGiveFeedback), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAbout)})
        Me.barHelp.Name = "barHelp"
        '
        'ExprimentForm
        '
        Me.ExprimentForm.Caption = "ExprimentForm"
        Me.ExprimentForm.Id = 6
        Me.ExprimentForm.Name = "ExprimentForm"
        Me.ExprimentForm.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'mnuHelp
        '
        Me.mnuHelp.Caption = "&Help"
        Me.mnuHelp.Id = 123
        Me.mnuHelp.ImageIndex = 31
        Me.mnuHelp.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F1)
        Me.mnuHelp.Name = "mnuHelp"
        '
        'mnuStartedTutorial
        '
        Me.mnuStartedTutorial.Caption = "Getting Started Tutorials"
        Me.mnuStartedTutorial.Id = 225
        Me.mnuStartedTutorial.Name = "mnuStartedTutorial"
        '
        'mnuSupportOnline
        '
        Me.mnuSupportOnline.Caption = "Get Support Online..."
        Me.mnuSupportOnline.Id = 191
        Me.mnuSupportOnline.Name = "mnuSupportOnline"
        '
        'mnuReportBug
        '
        Me.mnuReportBug.Caption = "&Report A Bug"
        Me.mnuReportBug.Id = 127
        Me.mnuReportBug.Name = "mnuReportBug"
        '
        'mnuSuggestAFeature
        '
        Me.mnuSuggestAFeature.Caption = "Suggest A Feature"
        Me.mnuSuggestAFeature.Id = 227
        Me.mnuSuggestAFeature.Name = "mnuSuggestAFeature"
        '
        'mnuMelranexonWeb
        '
        Me.mnuMelranexonWeb.Caption = "&Melranex Home Page"
        Me.mnuMelranexonWeb.Id = 124
        Me.mnuMelranexonWeb.Name = "mnuMelranexonWeb"
        '
        'mnuActivateMelranex
        '
        Me.mnuActivateMelranex.Caption = "A&ctivate Melranex"
        Me.mnuActivateMelranex.Id = 125
        Me.mnuActivateMelranex.Name = "mnuActivateMelranex"
        '
        'mnuActivateMelranexOCR
        '
        Me.mnuActivateMelranexOCR.Caption = "Activate Melranex &OCR"
        Me.mnuActivateMelranexOCR.Enabled = False
        Me.mnuActivateMelranexOCR.Id = 215
        Me.mnuActivateMelranexOCR.Name = "mnuActivateMelranexOCR"
        '
        'mnuGiveFeedback
        '
        Me.mnuGiveFeedback.Caption = "&Give Feedback"
        Me.mnuGiveFeedback.Id = 126
        Me.mnuGiveFeedback.Name = "mnuGiveFeedback"
        Me.mnuGiveFeedback.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'mnuAbout
        '
        Me.mnuAbout.Caption = "&About Melranex"
        Me.mnuAbout.Id = 128
        Me.mnuAbout.Name = "mnuAbout"
        '
        'StatusBar
        '
        Me.StatusBar.BarName = "StatusBar"
        Me.StatusBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.StatusBar.DockCol = 0
        Me.StatusBar.DockRow = 0
        Me.StatusBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.StatusBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStaticCoName), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticLeftPane), New DevExpress.XtraBars.LinkPersistInfo(Me.barStaticTotal), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticblnk), New DevExpress.XtraBars.LinkPersistInfo(Me.BarstaticOcr)})
        Me.StatusBar.OptionsBar.AllowQuickCustomization = False
        Me.StatusBar.OptionsBar.AllowRename = True
        Me.StatusBar.OptionsBar.DrawDragBorder = False
        Me.StatusBar.OptionsBar.UseWholeRow = True
        Me.StatusBar.Text = "StatusBar"
        '
        'barStaticCoName
        '
        Me.barStaticCoName.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.barStaticCoName.Id = 193
        Me.barStaticCoName.Name = "barStaticCoName"
        Me.barStaticCoName.TextAlignment = System.Drawing.StringAlignment.Near
        Me.barStaticCoName.Width = 300
        '
        'BarStaticLeftPane
        '
        Me.BarStaticLeftPane.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.BarStaticLeftPane.Id = 162
        Me.BarStaticLeftPane.Name = "BarStaticLeftPane"
        Me.BarStaticLeftPane.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticLeftPane.Width = 110
        '
        'barStaticTotal
        '
        Me.barStaticTotal.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.barStaticTotal.Id = 194
        Me.barStaticTotal.Name = "barStaticTotal"
        Me.barStaticTotal.TextAlignment = System.Drawing.StringAlignment.Near
        Me.barStaticTotal.Width = 110
        '
        'BarStaticblnk
        '
        Me.BarStaticblnk.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticblnk.Id = 164
        Me.BarStaticblnk.Name = "BarStaticblnk"
        Me.BarStaticblnk.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticblnk.Width = 80
        '
        'BarstaticOcr
        '
        Me.BarstaticOcr.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.BarstaticOcr.Id = 165
        Me.BarstaticOcr.Name = "BarstaticOcr"
        Me.BarstaticOcr.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarstaticOcr.Width = 160
        '
        'tbMain
        '
        Me.tbMain.BarName = "ToolBar"
        Me.tbMain.DockCol = 0
        Me.tbMain.DockRow = 1
        Me.tbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tbMain.FloatLocation = New System.Drawing.Point(205, 197)
        Me.tbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnNewTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnEditTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnDeleteTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnPriority, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnMarkDone, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnFileTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnNew, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnImport, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnScan, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnCut, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnCopy, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnPaste, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnthumbnails, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnRecycleBin, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnSaveSearch, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnSearch, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnExplorer, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.tbMain.OptionsBar.AllowQuickCustomization = False
        Me.tbMain.OptionsBar.DrawDragBorder = False
        Me.tbMain.OptionsBar.UseWholeRow = True
        Me.tbMain.Text = "ToolBar"
        '
        'tbtnNewTask
        '
        Me.tbtnNewTask.Caption = "New"
        Me.tbtnNewTask.Glyph = CType(resources.GetObject("tbtnNewTask.Glyph"), System.Drawing.Image)
        Me.tbtnNewTask.Hint = "New Task"
        Me.tbtnNewTask.Id = 13
        Me.tbtnNewTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnNewTask.Name = "tbtnNewTask"
        Me.tbtnNewTask.Tag = "Task"
        Me.tbtnNewTask.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnEditTask
        '
        Me.tbtnEditTask.Caption = "Edit"
        Me.tbtnEditTask.Glyph = CType(resources.GetObject("tbtnEditTask.Glyph"), System.Drawing.Image)
        Me.tbtnEditTask.Hint = "Edit Task"
        Me.tbtnEditTask.Id = 32
        Me.tbtnEditTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnEditTask.Name = "tbtnEditTask"
        Me.tbtnEditTask.Tag = "Task"
        Me.tbtnEditTask.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnDeleteTask
        '
        Me.tbtnDeleteTask.Caption = "Delete"
        Me.tbtnDeleteTask.Glyph = CType(resources.GetObject("tbtnDeleteTask.Glyph"), System.Drawing.Image)
        Me.tbtnDeleteTask.Hint = "Delete Task"
        Me.tbtnDeleteTask.Id = 15
        Me.tbtnDeleteTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnDeleteTask.Name = "tbtnDeleteTask"
        Me.tbtnDeleteTask.Tag = "Task"
        Me.tbtnDeleteTask.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnPriority
        '
        Me.tbtnPriority.Caption = "Priority"
        Me.tbtnPriority.Glyph = CType(resources.GetObject("tbtnPriority.Glyph"), System.Drawing.Image)
        Me.tbtnPriority.Hint = "High Priority"
        Me.tbtnPriority.Id = 16
        Me.tbtnPriority.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnPriority.Name = "tbtnPriority"
        Me.tbtnPriority.Tag = "Task"
        Me.tbtnPriority.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnMarkDone
        '
        Me.tbtnMarkDone.Caption = "Done"
        Me.tbtnMarkDone.Glyph = CType(resources.GetObject("tbtnMarkDone.Glyph"), System.Drawing.Image)
        Me.tbtnMarkDone.Hint = "Mark Done"
        Me.tbtnMarkDone.Id = 17
        Me.tbtnMarkDone.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnMarkDone.Name = "tbtnMarkDone"
        Me.tbtnMarkDone.Tag = "Task"
        Me.tbtnMarkDone.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnFileTask
        '
        Me.tbtnFileTask.Caption = "File"
        Me.tbtnFileTask.Glyph = CType(resources.GetObject("tbtnFileTask.Glyph"), System.Drawing.Image)
        Me.tbtnFileTask.Hint = "File Task"
        Me.tbtnFileTask.Id = 18
        Me.tbtnFileTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnFileTask.Name = "tbtnFileTask"
        Me.tbtnFileTask.Tag = "Task"
        Me.tbtnFileTask.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnNew
        '
        Me.tbtnNew.Caption = "New"
        Me.tbtnNew.Glyph = CType(resources.GetObject("tbtnNew.Glyph"), System.Drawing.Image)
        Me.tbtnNew.Hint = "New Cabinet/Folder"
        Me.tbtnNew.Id = 19
        Me.tbtnNew.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnNew.Name = "tbtnNew"
        Me.tbtnNew.Tag = "Explorer"
        '
        'tbtnImport
        '
        Me.tbtnImport.Caption = "Import"
        Me.tbtnImport.Glyph = CType(resources.GetObject("tbtnImport.Glyph"), System.Drawing.Image)
        Me.tbtnImport.Hint = "Import Documents"
        Me.tbtnImport.Id = 21
        Me.tbtnImport.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnImport.Name = "tbtnImport"
        Me.tbtnImport.Tag = "Explorer"
        '
        'tbtnScan
        '
        Me.tbtnScan.Caption = "Scan"
        Me.tbtnScan.Glyph = CType(resources.GetObject("tbtnScan.Glyph"), System.Drawing.Image)
        Me.tbtnScan.Hint = "Scan Document"
        Me.tbtnScan.Id = 22
        Me.tbtnScan.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnScan.Name = "tbtnScan"
        Me.tbtnScan.Tag = "Explorer"
        '
        'tbtnCut
        '
        Me.tbtnCut.Caption = "Cut"
        Me.tbtnCut.Glyph = CType(resources.GetObject("tbtnCut.Glyph"), System.Drawing.Image)
        Me.tbtnCut.Hint = "Cut"
        Me.tbtnCut.Id = 23
        Me.tbtnCut.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnCut.Name = "tbtnCut"
        Me.tbtnCut.Tag = "ExplorerSearch"
        '
        'tbtnCopy
        '
        Me.tbtnCopy.Caption = "Copy"
        Me.tbtnCopy.Glyph = CType(resources.GetObject("tbtnCopy.Glyph"), System.Drawing.Image)
        Me.tbtnCopy.Hint = "Copy"
        Me.tbtnCopy.Id = 24
        Me.tbtnCopy.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnCopy.Name = "tbtnCopy"
        Me.tbtnCopy.Tag = "ExplorerSearch"
        '
        'tbtnPaste
        '
        Me.tbtnPaste.Caption = "Paste"
        Me.tbtnPaste.Glyph = CType(resources.GetObject("tbtnPaste.Glyph"), System.Drawing.Image)
        Me.tbtnPaste.Hint = "Paste"
        Me.tbtnPaste.Id = 25
        Me.tbtnPaste.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnPaste.Name = "tbtnPaste"
        Me.tbtnPaste.Tag = "ExplorerSearch"
        '
        'tbtnDelete
        '
        Me.tbtnDelete.Caption = "Delete"
        Me.tbtnDelete.Glyph = CType(resources.GetObject("tbtnDelete.Glyph"), System.Drawing.Image)
        Me.tbtnDelete.Hint = "Delete"
        Me.tbtnDelete.Id = 26
        Me.tbtnDelete.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnDelete.Name = "tbtnDelete"
        Me.tbtnDelete.Tag = "ExplorerSearch"
        '
        'tbtnthumbnails
        '
        Me.tbtnthumbnails.Caption = "Thumbnails"
        Me.tbtnthumbnails.Glyph = CType(resources.GetObject("tbtnthumbnails.Glyph"), System.Drawing.Image)
        Me.tbtnthumbnails.Hint = "Thumbnail View"
        Me.tbtnthumbnails.Id = 190
        Me.tbtnthumbnails.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnthumbnails.Name = "tbtnthumbnails"
        Me.tbtnthumbnails.Tag = "ExplorerSearch"
        '
        'tbtnRecycleBin
        '
        Me.tbtnRecycleBin.Caption = "Recycle Bin"
        Me.tbtnRecycleBin.Glyph = CType(resources.GetObject("tbtnRecycleBin.Glyph"), System.Drawing.Image)
        Me.tbtnRecycleBin.Hint = "Recycle Bin"
        Me.tbtnRecycleBin.Id = 27
        Me.tbtnRecycleBin.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnRecycleBin.Name = "tbtnRecycleBin"
        Me.tbtnRecycleBin.Tag = ""
        '
        'tbtnSaveSearch
        '
        Me.tbtnSaveSearch.Caption = "Save Search"
        Me.tbtnSaveSearch.Glyph = CType(resources.GetObject("tbtnSaveSearch.Glyph"), System.Drawing.Image)
        Me.tbtnSaveSearch.Hint = "Save Search"
        Me.tbtnSaveSearch.Id = 28
        Me.tbtnSaveSearch.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnSaveSearch.Name = "tbtnSaveSearch"
        Me.tbtnSaveSearch.Tag = "Search"
        Me.tbtnSaveSearch.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnTask
        '
        Me.tbtnTask.Caption = "Tasks"
        Me.tbtnTask.Glyph = CType(resources.GetObject("tbtnTask.Glyph"), System.Drawing.Image)
        Me.tbtnTask.Hint = "Tasks"
        Me.tbtnTask.Id = 30
        Me.tbtnTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnTask.Name = "tbtnTask"
        Me.tbtnTask.Tag = "ExplorerSearch"
        '
        'tbtnSearch
        '
        Me.tbtnSearch.Caption = "Search"
        Me.tbtnSearch.Glyph = CType(resources.GetObject("tbtnSearch.Glyph"), System.Drawing.Image)
        Me.tbtnSearch.Hint = "Search"
        Me.tbtnSearch.Id = 182
        Me.tbtnSearch.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnSearch.Name = "tbtnSearch"
        '
        'tbtnExplorer
        '
        Me.tbtnExplorer.Caption = "Home"
        Me.tbtnExplorer.Glyph = CType(resources.GetObject("tbtnExplorer.Glyph"), System.Drawing.Image)
        Me.tbtnExplorer.Hint = "Explorer"
        Me.tbtnExplorer.Id = 31
        Me.tbtnExplorer.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnExplorer.Name = "tbtnExplorer"
        Me.tbtnExplorer.Tag = "TaskSearch"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'mnuVersion
        '
        Me.mnuVersion.Caption = "Version Viewer"
        Me.mnuVersion.Id = 10
        Me.mnuVersion.Name = "mnuVersion"
        '
        'mnuVersion1
        '
        Me.mnuVersion1.Caption = "Version Viewer"
        Me.mnuVersion1.Id = 11
        Me.mnuVersion1.Name = "mnuVersion1"
        '
        'miNewTask
        '
        Me.miNewTask.Caption = "&New Task"
        Me.miNewTask.Id = 35
        Me.miNewTask.Name = "miNewTask"
        '
        'miEditTask
        '
        Me.miEditTask.Caption = "Edit"
        Me.miEditTask.Id = 36
        Me.miEditTask.Name = "miEditTask"
        '
        'miDeleteTask
        '
        Me.miDeleteTask.Caption = "&Delete"
        Me.miDeleteTask.Id = 37
        Me.miDeleteTask.Name = "miDeleteTask"
        '
        'miPriority
        '
        Me.miPriority.Caption = "High Priority"
        Me.miPriority.Id = 38
        Me.miPriority.Name = "miPriority"
        '
        'miMarkDone
        '
        Me.miMarkDone.Caption = "Mark Done"
        Me.miMarkDone.Id = 39
        Me.miMarkDone.Name = "miMarkDone"
        '
        'miFileTask
        '
        Me.miFileTask.Caption = "File Task"
        Me.miFileTask.Id = 40
        Me.miFileTask.Name = "miFileTask"
        '
        'popNewcabFolGridBlank
        '
        Me.popNewcabFolGridBlank.Caption = "&New Cabinet/Folder"
        Me.popNewcabFolGridBlank.Id = 42
        Me.popNewcabFolGridBlank.ImageIndex = 28
        Me.popNewcabFolGridBlank.Name = "popNewcabFolGridBlank"
        '
        'popImportDocsGridBlank
        '
        Me.popImportDocsGridBlank.Caption = "&Import Docs"
        Me.popImportDocsGridBlank.Id = 44
        Me.popImportDocsGridBlank.ImageIndex = 26
        Me.popImportDocsGridBlank.Name = "popImportDocsGridBlank"
        '
        'popArrIconGridBlank
        '
        Me.popArrIconGridBlank.Caption = "A&rrange Icons"
        Me.popArrIconGridBlank.Id = 47
        Me.popArrIconGridBlank.Name = "popArrIconGridBlank"
        '
        'popRefreshGridBlank
        '
        Me.popRefreshGridBlank.Caption = "Re&fresh"
        Me.popRefreshGridBlank.Id = 48
        Me.popRefreshGridBlank.Name = "popRefreshGridBlank"
        '
        'popPasteGridBlank
        '
        Me.popPasteGridBlank.Caption = "&Paste"
        Me.popPasteGridBlank.Id = 50
        Me.popPasteGridBlank.ImageIndex = 27
        Me.popPasteGridBlank.Name = "popPasteGridBlank"
        '
        'popCustomizeGridBlank
        '
        Me.popCustomizeGridBlank.Caption = "C&ustomize Fields"
        Me.popCustomizeGridBlank.Id = 51
        Me.popCustomizeGridBlank.Name = "popCustomizeGridBlank"
        '
        'popCloseTabGridBlank
        '
        Me.popCloseTabGridBlank.Caption = "&Close Tab"
        Me.popCloseTabGridBlank.Id = 52
        Me.popCloseTabGridBlank.Name = "popCloseTabGridBlank"
        '
        'popOpenNewtabTree
        '
        Me.popOpenNewtabTree.Caption = "Open in Ne&wTab"
        Me.popOpenNewtabTree.Id = 53
        Me.popOpenNewtabTree.Name = "popOpenNewtabTree"
        '
        'popNewCabFolTree
        '
        Me.popNewCabFolTree.Caption = "&New Folder/Cabinet"
        Me.popNewCabFolTree.Id = 54
        Me.popNewCabFolTree.ImageIndex = 28
        Me.popNewCabFolTree.Name = "popNewCabFolTree"
        '
        'popBurnCDTree
        '
        Me.popBurnCDTree.Caption = "&Burn to CD/DVD"
        Me.popBurnCDTree.Id = 55
        Me.popBurnCDTree.Name = "popBurnCDTree"
        '
        'popImportDoscTree
        '
        Me.popImportDoscTree.Caption = "&Import Docs..."
        Me.popImportDoscTree.Id = 56
        Me.popImportDoscTree.ImageIndex = 26
        Me.popImportDoscTree.Name = "popImportDoscTree"
        '
        'popScanDocsTree
        '
        Me.popScanDocsTree.Caption = "&Scan Docs..."
        Me.popScanDocsTree.Id = 57
        Me.popScanDocsTree.ImageIndex = 20
        Me.popScanDocsTree.Name = "popScanDocsTree"
        '
        'popExporttoTree
        '
        Me.popExporttoTree.Caption = "&Export to"
        Me.popExporttoTree.Id = 58
        Me.popExporttoTree.Name = "popExporttoTree"
        '
        'popSearchTree
        '
        Me.popSearchTree.Caption = "Searc&h"
        Me.popSearchTree.Id = 59
        Me.popSearchTree.ImageIndex = 21
        Me.popSearchTree.Name = "popSearchTree"
        '
        'popCutTree
        '
        Me.popCutTree.Caption = "Cu&t"
        Me.popCutTree.Id = 60
        Me.popCutTree.ImageIndex = 3
        Me.popCutTree.Name = "popCutTree"
        '
        'popCopyTree
        '
        Me.popCopyTree.Caption = "&Copy"
        Me.popCopyTree.Id = 61
        Me.popCopyTree.ImageIndex = 1
        Me.popCopyTree.Name = "popCopyTree"
        '
        'popPasteTree
        '
        Me.popPasteTree.Caption = "&Paste"
        Me.popPasteTree.Id = 62
        Me.popPasteTree.ImageIndex = 27
        Me.popPasteTree.Name = "popPasteTree"
        '
        'popDeleteTree
        '
        Me.popDeleteTree.Caption = "&Delete"
        Me.popDeleteTree.Id = 63
        Me.popDeleteTree.ImageIndex = 4
        Me.popDeleteTree.Name = "popDeleteTree"
        '
        'popRenameTree
        '
        Me.popRenameTree.Caption = "Rena&me"
        Me.popRenameTree.Id = 64
        Me.popRenameTree.Name = "popRenameTree"
        '
        'popRefreshTree
        '
        Me.popRefreshTree.Caption = "Re&fresh"
        Me.popRefreshTree.Id = 65
        Me.popRefreshTree.Name = "popRefreshTree"
        '
        'popPropertiesTree
        '
        Me.popPropertiesTree.Caption = "P&roperties"
        Me.popPropertiesTree.Id = 66
        Me.popPropertiesTree.ImageIndex = 7
        Me.popPropertiesTree.Name = "popPropertiesTree"
        '
        'popViewGrid
        '
        Me.popViewGrid.Caption = "&View"
        Me.popViewGrid.Id = 67
        Me.popViewGrid.Name = "popViewGrid"
        '
        'popOpenWithGrid
        '
        Me.popOpenWithGrid.Caption = "Open with..."
        Me.popOpenWithGrid.Id = 68
        Me.popOpenWithGrid.Name = "popOpenWithGrid"
        '
        'popOpenNewTabGrid
        '
        Me.popOpenNewTabGrid.Caption = "Open in Ne&w Tab"
        Me.popOpenNewTabGrid.Id = 69
        Me.popOpenNewTabGrid.Name = "popOpenNewTabGrid"
        '
        'popCheckInGrid
        '
        Me.popCheckInGrid.Caption = "Check I&n ..."
        Me.popCheckInGrid.Id = 70
        Me.popCheckInGrid.Name = "popCheckInGrid"
        '
        'popCheckOutGrid
        '
        Me.popCheckOutGrid.Caption = "Chec&k Out..."
        Me.popCheckOutGrid.Id = 71
        Me.popCheckOutGrid.Name = "popCheckOutGrid"
        '
        'popUndoCheckOutGrid
        '
        Me.popUndoCheckOutGrid.Caption = "&Undo Check Out"
        Me.popUndoCheckOutGrid.Id = 72
        Me.popUndoCheckOutGrid.Name = "popUndoCheckOutGrid"
        '
        'popImportDocsGrid
        '
        Me.popImportDocsGrid.Caption = "&Imports Docs..."
        Me.popImportDocsGrid.Id = 73
        Me.popImportDocsGrid.ImageIndex = 26
        Me.popImportDocsGrid.Name = "popImportDocsGrid"
        '
        'popScanDocsGrid
        '
        Me.popScanDocsGrid.Caption = "&Scan Docs..."
        Me.popScanDocsGrid.Id = 74
        Me.popScanDocsGrid.ImageIndex = 20
        Me.popScanDocsGrid.Name = "popScanDocsGrid"
        '
        'popBurnCDGrid
        '
        Me.popBurnCDGrid.Caption = "&Burn to CD/DVD..."
        Me.popBurnCDGrid.Id = 75
        Me.popBurnCDGrid.Name = "popBurnCDGrid"
        '
        'popExportToGrid
        '
        Me.popExportToGrid.Caption = "Export To "
        Me.popExportToGrid.Id = 77
        Me.popExportToGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popEmailasAttchment)})
        Me.popExportToGrid.Name = "popExportToGrid"
        '
        'popFolder
        '
        Me.popFolder.Caption = "Choose Location"
        Me.popFolder.Id = 87
        Me.popFolder.Name = "popFolder"
        '
        'popEmailasAttchment
        '
        Me.popEmailasAttchment.Caption = "&Email As Attachment"
        Me.popEmailasAttchment.Id = 88
        Me.popEmailasAttchment.Name = "popEmailasAttchment"
        '
        'popSearchGrid
        '
        Me.popSearchGrid.Caption = "Searc&h..."
        Me.popSearchGrid.Id = 78
        Me.popSearchGrid.ImageIndex = 21
        Me.popSearchGrid.Name = "popSearchGrid"
        '
        'popCutGrid
        '
        Me.popCutGrid.Caption = "Cu&t"
        Me.popCutGrid.Id = 79
        Me.popCutGrid.ImageIndex = 3
        Me.popCutGrid.Name = "popCutGrid"
        '
        'popCopyGrid
        '
        Me.popCopyGrid.Caption = "&Copy"
        Me.popCopyGrid.Id = 80
        Me.popCopyGrid.ImageIndex = 1
        Me.popCopyGrid.Name = "popCopyGrid"
        '
        'popPasteGrid
        '
        Me.popPasteGrid.Caption = "&Paste"
        Me.popPasteGrid.Id = 81
        Me.popPasteGrid.ImageIndex = 27
        Me.popPasteGrid.Name = "popPasteGrid"
        '
        'popDeleteGrid
        '
        Me.popDeleteGrid.Caption = "&Delete"
        Me.popDeleteGrid.Id = 82
        Me.popDeleteGrid.ImageIndex = 4
        Me.popDeleteGrid.Name = "popDeleteGrid"
        '
        'popRenameGrid
        '
        Me.popRenameGrid.Caption = "Rena&me"
        Me.popRenameGrid.Id = 83
        Me.popRenameGrid.Name = "popRenameGrid"
        '
        'popAudittrailGrid
        '
        Me.popAudittrailGrid.Caption = "Audit Trail"
        Me.popAudittrailGrid.Id = 84
        Me.popAudittrailGrid.ImageIndex = 12
        Me.popAudittrailGrid.Name = "popAudittrailGrid"
        '
        'popVersionGrid
        '
        Me.popVersionGrid.Caption = "Version Histor&y"
        Me.popVersionGrid.Id = 85
        Me.popVersionGrid.Name = "popVersionGrid"
        '
        'popPropertiesGrid
        '
        Me.popPropertiesGrid.Caption = "P&roperties"
        Me.popPropertiesGrid.Id = 86
        Me.popPropertiesGrid.ImageIndex = 7
        Me.popPropertiesGrid.Name = "popPropertiesGrid"
        '
        'popExportTo
        '
        Me.popExportTo.Caption = "&Export To"
        Me.popExportTo.Id = 129
        Me.popExportTo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popSendtoFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popEmail)})
        Me.popExportTo.Name = "popExportTo"
        '
        'popSendtoFolder
        '
        Me.popSendtoFolder.Caption = "Choose Location"
        Me.popSendtoFolder.Id = 130
        Me.popSendtoFolder.Name = "popSendtoFolder"
        '
        'popEmail
        '
        Me.popEmail.Caption = "&Email As Attachement"
        Me.popEmail.Id = 131
        Me.popEmail.Name = "popEmail"
        '
        'popCreateLinkGrid
        '
        Me.popCreateLinkGrid.Caption = "Create &Link"
        Me.popCreateLinkGrid.Id = 132
        Me.popCreateLinkGrid.Name = "popCreateLinkGrid"
        '
        'mnuChangePassword
        '
        Me.mnuChangePassword.Caption = "Change Password"
        Me.mnuChangePassword.Id = 150
        Me.mnuChangePassword.Name = "mnuChangePassword"
        '
        'popOpenConnect
        '
        Me.popOpenConnect.Caption = "Open &Melranex"
        Me.popOpenConnect.Id = 151
        Me.popOpenConnect.Name = "popOpenConnect"
        '
        'popLogOut
        '
        Me.popLogOut.Caption = "Lo&g Out"
        Me.popLogOut.Id = 152
        Me.popLogOut.Name = "popLogOut"
        '
        'popHelp
        '
        Me.popHelp.Caption = "Melranex &Help"
        Me.popHelp.Id = 153
        Me.popHelp.ImageIndex = 31
        Me.popHelp.Name = "popHelp"
        '
        'popAbout
        '
        Me.popAbout.Caption = "&About..."
        Me.popAbout.Id = 154
        Me.popAbout.Name = "popAbout"
        '
        'popOption
        '
        Me.popOption.Caption = "&Options..."
        Me.popOption.Id = 155
        Me.popOption.Name = "popOption"
        '
        'popExit
        '
        Me.popExit.Caption = "E&xit Melranex"
        Me.popExit.Id = 156
        Me.popExit.Name = "popExit"
        '
        'popServerName
        '
        Me.popServerName.Caption = "&Server"
        Me.popServerName.Id = 163
        Me.popServerName.Name = "popServerName"
        '
        'miTaskOut
        '
        Me.miTaskOut.Caption = "&Task Out"
        Me.miTaskOut.Id = 167
        Me.miTaskOut.Name = "miTaskOut"
        Me.miTaskOut.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'miPersonal
        '
        Me.miPersonal.Caption = "&Personal"
        Me.miPersonal.Id = 168
        Me.miPersonal.Name = "miPersonal"
        '
        'popupSaveSearchDelete
        '
        Me.popupSaveSearchDelete.Caption = "&Delete"
        Me.popupSaveSearchDelete.Id = 170
        Me.popupSaveSearchDelete.Name = "popupSaveSearchDelete"
        '
        'miOpen
        '
        Me.miOpen.Caption = "&Open"
        Me.miOpen.Id = 175
        Me.miOpen.Name = "miOpen"
        '
        'miCheckIn
        '
        Me.miCheckIn.Caption = "Check I&n"
        Me.miCheckIn.Id = 176
        Me.miCheckIn.Name = "miCheckIn"
        '
        'miCheckOut
        '
        Me.miCheckOut.Caption = "Chec&k Out"
        Me.miCheckOut.Id = 177
        Me.miCheckOut.Name = "miCheckOut"
        '
        'miRequestCheckIn
        '
        Me.miRequestCheckIn.Caption = "&Request Check In"
        Me.miRequestCheckIn.Id = 178
        Me.miRequestCheckIn.Name = "miRequestCheckIn"
        '
        'popPrev_File
        '
        Me.popPrev_File.Caption = "Preview File"
        Me.popPrev_File.Id = 184
        Me.popPrev_File.Name = "popPrev_File"
        '
        'popScanDocsGridBlank
        '
        Me.popScanDocsGridBlank.Caption = "&Scan Docs..."
        Me.popScanDocsGridBlank.Id = 185
        Me.popScanDocsGridBlank.ImageIndex = 20
        Me.popScanDocsGridBlank.Name = "popScanDocsGridBlank"
        '
        'tbtnDetail
        '
        Me.tbtnDetail.Caption = "Detail"
        Me.tbtnDetail.Glyph = CType(resources.GetObject("tbtnDetail.Glyph"), System.Drawing.Image)
        Me.tbtnDetail.Id = 188
        Me.tbtnDetail.Name = "tbtnDetail"
        '
        'popTabClose
        '
        Me.popTabClose.Caption = "Close Tab"
        Me.popTabClose.Id = 195
        Me.popTabClose.Name = "popTabClose"
        '
        'popTabCloseAll
        '
        Me.popTabCloseAll.Caption = "Close All Tabs"
        Me.popTabCloseAll.Id = 196
        Me.popTabCloseAll.Name = "popTabCloseAll"
        '
        'popTabRefresh
        '
        Me.popTabRefresh.Caption = "Refresh"
        Me.popTabRefresh.Id = 197
        Me.popTabRefresh.Name = "popTabRefresh"
        '
        'popTabNewTab
        '
        Me.popTabNewTab.Caption = "New Tab"
        Me.popTabNewTab.Id = 199
        Me.popTabNewTab.Name = "popTabNewTab"
        '
        'popEditpdfgrid
        '
        Me.popEditpdfgrid.Caption = "Edit PDF"
        Me.popEditpdfgrid.Id = 200
        Me.popEditpdfgrid.Name = "popEditpdfgrid"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem1.Id = 201
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'popFlagSetting
        '
        Me.popFlagSetting.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.popFlagSetting.Caption = "Assign Flag"
        Me.popFlagSetting.Id = 202
        Me.popFlagSetting.Name = "popFlagSetting"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 203
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 204
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'popFlag
        '
        Me.popFlag.Caption = "Flag"
        Me.popFlag.Id = 205
        Me.popFlag.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupClearFlag, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCustomiseFlag, True)})
        Me.popFlag.Name = "popFlag"
        '
        'popupClearFlag
        '
        Me.popupClearFlag.Caption = "Clear Flag"
        Me.popupClearFlag.Id = 208
        Me.popupClearFlag.Name = "popupClearFlag"
        '
        'popCustomiseFlag
        '
        Me.popCustomiseFlag.Caption = "Customize..."
        Me.popCustomiseFlag.Id = 207
        Me.popCustomiseFlag.Name = "popCustomiseFlag"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "BarButtonItem3"
        Me.BarButtonItem3.Id = 206
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'poppdf
        '
        Me.poppdf.Caption = "PDF Options"
        Me.poppdf.Id = 209
        Me.poppdf.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuSplitPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuApndPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.popReorderGrid)})
        Me.poppdf.Name = "poppdf"
        '
        'popmnuSplitPdf
        '
        Me.popmnuSplitPdf.Caption = "Split/Extract Pages"
        Me.popmnuSplitPdf.Id = 210
        Me.popmnuSplitPdf.Name = "popmnuSplitPdf"
        '
        'popmnuApndPdf
        '
        Me.popmnuApndPdf.Caption = "Append/Merge file"
        Me.popmnuApndPdf.Id = 211
        Me.popmnuApndPdf.Name = "popmnuApndPdf"
        '
        'popReorderGrid
        '
        Me.popReorderGrid.Caption = "ReOrder Pages"
        Me.popReorderGrid.Id = 214
        Me.popReorderGrid.Name = "popReorderGrid"
        Me.popReorderGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'popCustomizeFlag
        '
        Me.popCustomizeFlag.Caption = "Customize &Flag..."
        Me.popCustomizeFlag.Id = 213
        Me.popCustomizeFlag.Name = "popCustomizeFlag"
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "&Archive Repository"
        Me.BarCheckItem1.Id = 217
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'popScanToFileGrid
        '
        Me.popScanToFileGrid.Caption = "Add Pages..."
        Me.popScanToFileGrid.Id = 224
        Me.popScanToFileGrid.Name = "popScanToFileGrid"
        '
        'mnuReportABug
        '
        Me.mnuReportABug.Caption = "Report A Bug"
        Me.mnuReportABug.Id = 226
        Me.mnuReportABug.Name = "mnuReportABug"
        '
        'popDocuments
        '
        Me.popDocuments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miRequestCheckIn)})
        Me.popDocuments.Manager = Me.barMain
        Me.popDocuments.Name = "popDocuments"
        '
        'pnlMain
        '
        Me.pnlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlMain.Controls.Add(Me.pnlTab)
        Me.pnlMain.Controls.Add(Me.SpcRight)
        Me.pnlMain.Controls.Add(Me.pnlProfile)
        Me.pnlMain.Controls.Add(Me.spcLeft)
        Me.pnlMain.Controls.Add(Me.pnlTreeMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 77)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(977, 480)
        Me.pnlMain.TabIndex = 4
        Me.pnlMain.Text = "PanelControl1"
        '
        'pnlTab
        '
        Me.pnlTab.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTab.Controls.Add(Me.tcMain)
        Me.pnlTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab.Location = New System.Drawing.Point(158, 0)
        Me.pnlTab.Name = "pnlTab"
        Me.pnlTab.Size = New System.Drawing.Size(653, 480)
        Me.pnlTab.TabIndex = 8
        Me.pnlTab.Text = "PanelControl1"
        '
        'tcMain
        '
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.HeaderButtons = CType((DevExpress.XtraTab.TabButtons.Close Or DevExpress.XtraTab.TabButtons.Default), DevExpress.XtraTab.TabButtons)
        Me.tcMain.Images = Me.imglstMain
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.Size = New System.Drawing.Size(653, 480)
        Me.tcMain.TabIndex = 2
        Me.tcMain.Text = "XtraTabControl1"
        '
        'imglstMain
        '
        Me.imglstMain.ImageStream = CType(resources.GetObject("imglstMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstMain.Images.SetKeyName(0, "")
        Me.imglstMain.Images.SetKeyName(1, "")
        Me.imglstMain.Images.SetKeyName(2, "")
        Me.imglstMain.Images.SetKeyName(3, "")
        Me.imglstMain.Images.SetKeyName(4, "")
        Me.imglstMain.Images.SetKeyName(5, "")
        Me.imglstMain.Images.SetKeyName(6, "")
        Me.imglstMain.Images.SetKeyName(7, "")
        Me.imglstMain.Images.SetKeyName(8, "")
        Me.imglstMain.Images.SetKeyName(9, "")
        Me.imglstMain.Images.SetKeyName(10, "")
        Me.imglstMain.Images.SetKeyName(11, "")
        Me.imglstMain.Images.SetKeyName(12, "")
        Me.imglstMain.Images.SetKeyName(13, "")
        Me.imglstMain.Images.SetKeyName(14, "")
        Me.imglstMain.Images.SetKeyName(15, "")
        Me.imglstMain.Images.SetKeyName(16, "")
        Me.imglstMain.Images.SetKeyName(17, "")
        Me.imglstMain.Images.SetKeyName(18, "")
        Me.imglstMain.Images.SetKeyName(19, "")
        Me.imglstMain.Images.SetKeyName(20, "")
        '
        'SpcRight
        '
        Me.SpcRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.SpcRight.Location = New System.Drawing.Point(811, 0)
        Me.SpcRight.Name = "SpcRight"
        Me.SpcRight.Size = New System.Drawing.Size(6, 480)
        Me.SpcRight.TabIndex = 7
        Me.SpcRight.TabStop = False
        '
        'pnlProfile
        '
        Me.pnlProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProfile.Controls.Add(Me.pnlNotes)
        Me.pnlProfile.Controls.Add(Me.pnlTask)
        Me.pnlProfile.Controls.Add(Me.pnlProperty)
        Me.pnlProfile.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlProfile.Location = New System.Drawing.Point(817, 0)
        Me.pnlProfile.Name = "pnlProfile"
        Me.pnlProfile.Size = New System.Drawing.Size(160, 480)
        Me.pnlProfile.TabIndex = 6
        Me.pnlProfile.Text = "PanelControl1"
        '
        'pnlNotes
        '
        Me.pnlNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlNotes.Controls.Add(Me.grpNotes)
        Me.pnlNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNotes.Location = New System.Drawing.Point(0, 293)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Size = New System.Drawing.Size(160, 41)
        Me.pnlNotes.TabIndex = 3
        Me.pnlNotes.Text = "PanelControl1"
        '
        'grpNotes
        '
        Me.grpNotes.Appearance.Options.UseTextOptions = True
        Me.grpNotes.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.grpNotes.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grpNotes.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.grpNotes.AppearanceCaption.Options.UseFont = True
        Me.grpNotes.Controls.Add(Me.pnlDocumentsNotes)
        Me.grpNotes.Controls.Add(Me.txtNotes)
        Me.grpNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpNotes.Location = New System.Drawing.Point(0, 0)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Size = New System.Drawing.Size(160, 41)
        Me.grpNotes.TabIndex = 1
        Me.grpNotes.Text = "Document Notes"
        '
        'pnlDocumentsNotes
        '
        Me.pnlDocumentsNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDocumentsNotes.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDocumentsNotes.Appearance.Options.UseBackColor = True
        Me.pnlDocumentsNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocumentsNotes.Controls.Add(Me.cmdNoteShow)
        Me.pnlDocumentsNotes.Controls.Add(Me.cmdDocumentNotes)
        Me.pnlDocumentsNotes.Location = New System.Drawing.Point(120, 1)
        Me.pnlDocumentsNotes.Name = "pnlDocumentsNotes"
        Me.pnlDocumentsNotes.Size = New System.Drawing.Size(40, 18)
        Me.pnlDocumentsNotes.TabIndex = 30
        '
        'cmdNoteShow
        '
        Me.cmdNoteShow.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNoteShow.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdNoteShow.Appearance.Options.UseFont = True
        Me.cmdNoteShow.Appearance.Options.UseForeColor = True
        Me.cmdNoteShow.Appearance.Options.UseTextOptions = True
        Me.cmdNoteShow.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNoteShow.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdNoteShow.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdNoteShow.Image = CType(resources.GetObject("cmdNoteShow.Image"), System.Drawing.Image)
        Me.cmdNoteShow.Location = New System.Drawing.Point(2, 2)
        Me.cmdNoteShow.Name = "cmdNoteShow"
        Me.cmdNoteShow.Size = New System.Drawing.Size(16, 16)
        Me.cmdNoteShow.TabIndex = 7
        Me.cmdNoteShow.ToolTip = "Edit Notes"
        '
        'cmdDocumentNotes
        '
        Me.cmdDocumentNotes.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDocumentNotes.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdDocumentNotes.Appearance.Options.UseFont = True
        Me.cmdDocumentNotes.Appearance.Options.UseForeColor = True
        Me.cmdDocumentNotes.Appearance.Options.UseTextOptions = True
        Me.cmdDocumentNotes.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdDocumentNotes.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdDocumentNotes.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdDocumentNotes.Image = CType(resources.GetObject("cmdDocumentNotes.Image"), System.Drawing.Image)
        Me.cmdDocumentNotes.ImageAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.cmdDocumentNotes.Location = New System.Drawing.Point(20, 2)
        Me.cmdDocumentNotes.Name = "cmdDocumentNotes"
        Me.cmdDocumentNotes.Size = New System.Drawing.Size(16, 16)
        Me.cmdDocumentNotes.TabIndex = 6
        Me.cmdDocumentNotes.ToolTip = "Close"
        '
        'txtNotes
        '
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(2, 23)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.txtNotes.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.txtNotes.Properties.Appearance.Options.UseBackColor = True
        Me.txtNotes.Properties.Appearance.Options.UseForeColor = True
        Me.txtNotes.Properties.MaxLength = 5000
        Me.txtNotes.Size = New System.Drawing.Size(156, 16)
        Me.txtNotes.TabIndex = 0
        '
        'pnlTask
        '
        Me.pnlTask.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTask.Controls.Add(Me.grpTasks)
        Me.pnlTask.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTask.Location = New System.Drawing.Point(0, 334)
        Me.pnlTask.Name = "pnlTask"
        Me.pnlTask.Size = New System.Drawing.Size(160, 146)
        Me.pnlTask.TabIndex = 1
        Me.pnlTask.Text = "PanelControl1"
        '
        'grpTasks
        '
        Me.grpTasks.Appearance.Options.UseTextOptions = True
        Me.grpTasks.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.grpTasks.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.grpTasks.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.grpTasks.AppearanceCaption.Options.UseFont = True
        Me.grpTasks.Controls.Add(Me.pnlDocumentTasks)
        Me.grpTasks.Controls.Add(Me.gdTasks)
        Me.grpTasks.Controls.Add(Me.pnlTaskButtons)
        Me.grpTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpTasks.Location = New System.Drawing.Point(0, 0)
        Me.grpTasks.Name = "grpTasks"
        Me.grpTasks.Size = New System.Drawing.Size(160, 146)
        Me.grpTasks.TabIndex = 2
        Me.grpTasks.Text = "Document Tasks"
        '
        'pnlDocumentTasks
        '
        Me.pnlDocumentTasks.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDocumentTasks.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDocumentTasks.Appearance.Options.UseBackColor = True
        Me.pnlDocumentTasks.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocumentTasks.Controls.Add(Me.lblTaskClose)
        Me.pnlDocumentTasks.Controls.Add(Me.cmdTask)
        Me.pnlDocumentTasks.Location = New System.Drawing.Point(140, 1)
        Me.pnlDocumentTasks.Name = "pnlDocumentTasks"
        Me.pnlDocumentTasks.Size = New System.Drawing.Size(18, 18)
        Me.pnlDocumentTasks.TabIndex = 29
        '
        'lblTaskClose
        '
        Me.lblTaskClose.BackColor = System.Drawing.Color.Transparent
        Me.lblTaskClose.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaskClose.Location = New System.Drawing.Point(40, 0)
        Me.lblTaskClose.Name = "lblTaskClose"
        Me.lblTaskClose.Size = New System.Drawing.Size(15, 16)
        Me.lblTaskClose.TabIndex = 4
        Me.lblTaskClose.Text = "x"
        Me.lblTaskClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTaskClose.Visible = False
        '
        'cmdTask
        '
        Me.cmdTask.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTask.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdTask.Appearance.Options.UseFont = True
        Me.cmdTask.Appearance.Options.UseForeColor = True
        Me.cmdTask.Appearance.Options.UseTextOptions = True
        Me.cmdTask.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTask.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdTask.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdTask.Image = CType(resources.GetObject("cmdTask.Image"), System.Drawing.Image)
        Me.cmdTask.ImageAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.cmdTask.Location = New System.Drawing.Point(0, 1)
        Me.cmdTask.Name = "cmdTask"
        Me.cmdTask.Size = New System.Drawing.Size(16, 16)
        Me.cmdTask.TabIndex = 5
        Me.cmdTask.ToolTip = "Close"
        '
        'gdTasks
        '
        Me.gdTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdTasks.EmbeddedNavigator.Name = ""
        Me.gdTasks.Location = New System.Drawing.Point(2, 45)
        Me.gdTasks.MainView = Me.gvTasks
        Me.gdTasks.Name = "gdTasks"
        Me.gdTasks.Size = New System.Drawing.Size(156, 99)
        Me.gdTasks.TabIndex = 1
        Me.gdTasks.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTasks})
        '
        'gvTasks
        '
        Me.gvTasks.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colTASKTITLE})
        Me.gvTasks.GridControl = Me.gdTasks
        Me.gvTasks.Name = "gvTasks"
        Me.gvTasks.OptionsBehavior.Editable = False
        Me.gvTasks.OptionsView.ShowColumnHeaders = False
        Me.gvTasks.OptionsView.ShowGroupPanel = False
        Me.gvTasks.OptionsView.ShowIndicator = False
        '
        'colTASKTITLE
        '
        Me.colTASKTITLE.Caption = "Title"
        Me.colTASKTITLE.FieldName = "TASKTITLE"
        Me.colTASKTITLE.Name = "colTASKTITLE"
        Me.colTASKTITLE.Visible = True
        Me.colTASKTITLE.VisibleIndex = 0
        '
        'pnlTaskButtons
        '
        Me.pnlTaskButtons.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTaskButtons.Controls.Add(Me.picMarkDone)
        Me.pnlTaskButtons.Controls.Add(Me.picDeleteTask)
        Me.pnlTaskButtons.Controls.Add(Me.picEditTask)
        Me.pnlTaskButtons.Controls.Add(Me.picNewTask)
        Me.pnlTaskButtons.Controls.Add(Me.picTaskPriority)
        Me.pnlTaskButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTaskButtons.Location = New System.Drawing.Point(2, 23)
        Me.pnlTaskButtons.Name = "pnlTaskButtons"
        Me.pnlTaskButtons.Size = New System.Drawing.Size(156, 22)
        Me.pnlTaskButtons.TabIndex = 2
        Me.pnlTaskButtons.Text = "PanelControl2"
        '
        'picMarkDone
        '
        Me.picMarkDone.EditValue = resources.GetObject("picMarkDone.EditValue")
        Me.picMarkDone.Location = New System.Drawing.Point(100, 3)
        Me.picMarkDone.Name = "picMarkDone"
        Me.picMarkDone.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picMarkDone.Properties.Appearance.Options.UseBackColor = True
        Me.picMarkDone.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picMarkDone.Properties.ShowMenu = False
        Me.picMarkDone.Size = New System.Drawing.Size(18, 18)
        Me.picMarkDone.TabIndex = 9
        Me.picMarkDone.ToolTip = "Mark Done"
        '
        'picDeleteTask
        '
        Me.picDeleteTask.EditValue = resources.GetObject("picDeleteTask.EditValue")
        Me.picDeleteTask.Location = New System.Drawing.Point(52, 1)
        Me.picDeleteTask.Name = "picDeleteTask"
        Me.picDeleteTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picDeleteTask.Properties.Appearance.Options.UseBackColor = True
        Me.picDeleteTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picDeleteTask.Properties.ShowMenu = False
        Me.picDeleteTask.Size = New System.Drawing.Size(18, 18)
        Me.picDeleteTask.TabIndex = 7
        Me.picDeleteTask.ToolTip = "Delete Task"
        '
        'picEditTask
        '
        Me.picEditTask.EditValue = resources.GetObject("picEditTask.EditValue")
        Me.picEditTask.Location = New System.Drawing.Point(28, 3)
        Me.picEditTask.Name = "picEditTask"
        Me.picEditTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picEditTask.Properties.Appearance.Options.UseBackColor = True
        Me.picEditTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picEditTask.Properties.ShowMenu = False
        Me.picEditTask.Size = New System.Drawing.Size(18, 18)
        Me.picEditTask.TabIndex = 6
        Me.picEditTask.ToolTip = "Edit Task"
        '
        'picNewTask
        '
        Me.picNewTask.EditValue = resources.GetObject("picNewTask.EditValue")
        Me.picNewTask.Location = New System.Drawing.Point(4, 2)
        Me.picNewTask.Name = "picNewTask"
        Me.picNewTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picNewTask.Properties.Appearance.Options.UseBackColor = True
        Me.picNewTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picNewTask.Properties.ShowMenu = False
        Me.picNewTask.Size = New System.Drawing.Size(18, 18)
        Me.picNewTask.TabIndex = 5
        Me.picNewTask.ToolTip = "New Task"
        '
        'picTaskPriority
        '
        Me.picTaskPriority.EditValue = resources.GetObject("picTaskPriority.EditValue")
        Me.picTaskPriority.Location = New System.Drawing.Point(76, 3)
        Me.picTaskPriority.Name = "picTaskPriority"
        Me.picTaskPriority.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picTaskPriority.Properties.Appearance.Options.UseBackColor = True
        Me.picTaskPriority.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picTaskPriority.Properties.ShowMenu = False
        Me.picTaskPriority.Size = New System.Drawing.Size(18, 18)
        Me.picTaskPriority.TabIndex = 8
        Me.picTaskPriority.ToolTip = "High Priority"
        '
        'pnlProperty
        '
        Me.pnlProperty.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProperty.Controls.Add(Me.grpProfile)
        Me.pnlProperty.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlProperty.Location = New System.Drawing.Point(0, 0)
        Me.pnlProperty.Name = "pnlProperty"
        Me.pnlProperty.Size = New System.Drawing.Size(160, 293)
        Me.pnlProperty.TabIndex = 0
        Me.pnlProperty.Text = "PanelControl1"
        '
        'grpProfile
        '
        Me.grpProfile.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.grpProfile.AppearanceCaption.Options.UseFont = True
        Me.grpProfile.AppearanceCaption.Options.UseTextOptions = True
        Me.grpProfile.AppearanceCaption.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.grpProfile.AppearanceCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grpProfile.Controls.Add(Me.gdProperty)
        Me.grpProfile.Controls.Add(Me.pnlDcomentProfiles)
        Me.grpProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpProfile.Location = New System.Drawing.Point(0, 0)
        Me.grpProfile.Name = "grpProfile"
        Me.grpProfile.Size = New System.Drawing.Size(160, 293)
        Me.grpProfile.TabIndex = 0
        Me.grpProfile.Text = "Profiles"
        '
        'gdProperty
        '
        Me.gdProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdProperty.EmbeddedNavigator.Name = ""
        Me.gdProperty.Location = New System.Drawing.Point(2, 23)
        Me.gdProperty.MainView = Me.gvProfile
        Me.gdProperty.Name = "gdProperty"
        Me.gdProperty.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMemoProfile})
        Me.gdProperty.Size = New System.Drawing.Size(156, 268)
        Me.gdProperty.TabIndex = 0
        Me.gdProperty.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.Appearance.OddRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gvProfile.Appearance.OddRow.Options.UseFont = True
        Me.gvProfile.ColumnPanelRowHeight = 10
        Me.gvProfile.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvProfile.GridControl = Me.gdProperty
        Me.gvProfile.GroupRowHeight = 10
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsBehavior.Editable = False
        Me.gvProfile.OptionsCustomization.AllowGroup = False
        Me.gvProfile.OptionsNavigation.UseTabKey = False
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfile.OptionsView.EnableAppearanceOddRow = True
        Me.gvProfile.OptionsView.RowAutoHeight = True
        Me.gvProfile.OptionsView.ShowColumnHeaders = False
        Me.gvProfile.OptionsView.ShowDetailButtons = False
        Me.gvProfile.OptionsView.ShowFilterPanel = False
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'RepositoryItemMemoProfile
        '
        Me.RepositoryItemMemoProfile.Name = "RepositoryItemMemoProfile"
        '
        'pnlDcomentProfiles
        '
        Me.pnlDcomentProfiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDcomentProfiles.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDcomentProfiles.Appearance.Options.UseBackColor = True
        Me.pnlDcomentProfiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDcomentProfiles.Controls.Add(Me.cmdEditProfile)
        Me.pnlDcomentProfiles.Controls.Add(Me.cmdProfile)
        Me.pnlDcomentProfiles.Location = New System.Drawing.Point(120, 1)
        Me.pnlDcomentProfiles.Name = "pnlDcomentProfiles"
        Me.pnlDcomentProfiles.Size = New System.Drawing.Size(40, 18)
        Me.pnlDcomentProfiles.TabIndex = 29
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdEditProfile.Appearance.Options.UseFont = True
        Me.cmdEditProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdEditProfile.Image = CType(resources.GetObject("cmdEditProfile.Image"), System.Drawing.Image)
        Me.cmdEditProfile.Location = New System.Drawing.Point(2, 2)
        Me.cmdEditProfile.Name = "cmdEditProfile"
        Me.cmdEditProfile.Size = New System.Drawing.Size(16, 16)
        Me.cmdEditProfile.TabIndex = 32
        Me.cmdEditProfile.ToolTip = "Edit Profile"
        '
        'cmdProfile
        '
        Me.cmdProfile.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdProfile.Appearance.Options.UseFont = True
        Me.cmdProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdProfile.Image = CType(resources.GetObject("cmdProfile.Image"), System.Drawing.Image)
        Me.cmdProfile.Location = New System.Drawing.Point(20, 2)
        Me.cmdProfile.Name = "cmdProfile"
        Me.cmdProfile.Size = New System.Drawing.Size(16, 16)
        Me.cmdProfile.TabIndex = 31
        Me.cmdProfile.ToolTip = "Close"
        '
        'spcLeft
        '
        Me.spcLeft.Location = New System.Drawing.Point(152, 0)
        Me.spcLeft.Name = "spcLeft"
        Me.spcLeft.Size = New System.Drawing.Size(6, 480)
        Me.spcLeft.TabIndex = 4
        Me.spcLeft.TabStop = False
        '
        'pnlTreeMain
        '
        Me.pnlTreeMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTreeMain.Controls.Add(Me.pnlTreeSub)
        Me.pnlTreeMain.Controls.Add(Me.pnlPicture)
        Me.pnlTreeMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTreeMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlTreeMain.Name = "pnlTreeMain"
        Me.pnlTreeMain.Size = New System.Drawing.Size(152, 480)
        Me.pnlTreeMain.TabIndex = 3
        Me.pnlTreeMain.Text = "PanelControl1"
        '
        'pnlTreeSub
        '
        Me.pnlTreeSub.Controls.Add(Me.pnlsearch)
        Me.pnlTreeSub.Controls.Add(Me.trvExplorer)
        Me.pnlTreeSub.Controls.Add(Me.trvTask)
        Me.pnlTreeSub.Controls.Add(Me.trvSearch)
        Me.pnlTreeSub.Controls.Add(Me.AxVSPDFEditmain)
        Me.pnlTreeSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTreeSub.Location = New System.Drawing.Point(0, 0)
        Me.pnlTreeSub.Name = "pnlTreeSub"
        Me.pnlTreeSub.Size = New System.Drawing.Size(152, 326)
        Me.pnlTreeSub.TabIndex = 6
        '
        'pnlsearch
        '
        Me.pnlsearch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlsearch.Controls.Add(Me.grpSearch)
        Me.pnlsearch.Controls.Add(Me.pnlButton)
        Me.pnlsearch.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlsearch.Location = New System.Drawing.Point(0, 174)
        Me.pnlsearch.Name = "pnlsearch"
        Me.pnlsearch.Size = New System.Drawing.Size(152, 152)
        Me.pnlsearch.TabIndex = 6
        Me.pnlsearch.Text = "PanelControl1"
        Me.pnlsearch.Visible = False
        '
        'grpSearch
        '
        Me.grpSearch.Controls.Add(Me.picSearch)
        Me.grpSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSearch.Location = New System.Drawing.Point(0, 0)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(152, 119)
        Me.grpSearch.TabIndex = 1
        Me.grpSearch.Text = "Search"
        '
        'picSearch
        '
        Me.picSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picSearch.Image = CType(resources.GetObject("picSearch.Image"), System.Drawing.Image)
        Me.picSearch.Location = New System.Drawing.Point(2, 20)
        Me.picSearch.Name = "picSearch"
        Me.picSearch.Size = New System.Drawing.Size(148, 97)
        Me.picSearch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSearch.TabIndex = 19
        Me.picSearch.TabStop = False
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.cmdStop)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 119)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(152, 33)
        Me.pnlButton.TabIndex = 210
        Me.pnlButton.Text = "PanelControl2"
        '
        'cmdStop
        '
        Me.cmdStop.Location = New System.Drawing.Point(39, 4)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(75, 25)
        Me.cmdStop.TabIndex = 0
        Me.cmdStop.Text = "&Stop"
        '
        'trvExplorer
        '
        Me.trvExplorer.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.trvExplorer.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.trvExplorer.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.trvExplorer.Appearance.HideSelectionRow.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.trvExplorer.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.trvExplorer.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Folder, Me.Path})
        Me.trvExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvExplorer.Location = New System.Drawing.Point(0, 0)
        Me.trvExplorer.Name = "trvExplorer"
        Me.trvExplorer.OptionsBehavior.DragNodes = True
        Me.trvExplorer.OptionsMenu.EnableColumnMenu = False
        Me.trvExplorer.OptionsMenu.EnableFooterMenu = False
        Me.trvExplorer.OptionsSelection.InvertSelection = True
        Me.trvExplorer.OptionsView.AutoWidth = False
        Me.trvExplorer.OptionsView.ShowHorzLines = False
        Me.trvExplorer.OptionsView.ShowIndicator = False
        Me.trvExplorer.OptionsView.ShowVertLines = False
        Me.trvExplorer.Size = New System.Drawing.Size(152, 326)
        Me.trvExplorer.TabIndex = 0
        '
        'Folder
        '
        Me.Folder.Caption = "Folders"
        Me.Folder.FieldName = "Folder"
        Me.Folder.Name = "Folder"
        Me.Folder.OptionsColumn.AllowEdit = False
        Me.Folder.OptionsColumn.AllowMove = False
        Me.Folder.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.Folder.OptionsColumn.AllowSort = False
        Me.Folder.VisibleIndex = 0
        Me.Folder.Width = 111
        '
        'Path
        '
        Me.Path.Caption = "Path"
        Me.Path.FieldName = "Path"
        Me.Path.Name = "Path"
        '
        'trvTask
        '
        Me.trvTask.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvColTask})
        Me.trvTask.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvTask.Location = New System.Drawing.Point(0, 0)
        Me.trvTask.Name = "trvTask"
        Me.trvTask.BeginUnboundLoad()
        Me.trvTask.AppendNode(New Object() {"Personal"}, -1)
        Me.trvTask.EndUnboundLoad()
        Me.trvTask.OptionsMenu.EnableColumnMenu = False
        Me.trvTask.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.trvTask.OptionsView.ShowHorzLines = False
        Me.trvTask.OptionsView.ShowIndentAsRowStyle = True
        Me.trvTask.OptionsView.ShowIndicator = False
        Me.trvTask.OptionsView.ShowVertLines = False
        Me.trvTask.RowHeight = 50
        Me.trvTask.Size = New System.Drawing.Size(152, 326)
        Me.trvTask.TabIndex = 4
        Me.trvTask.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.None
        '
        'trvColTask
        '
        Me.trvColTask.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trvColTask.AppearanceCell.Options.UseFont = True
        Me.trvColTask.Caption = "Tasks"
        Me.trvColTask.FieldName = "Tasks"
        Me.trvColTask.MinWidth = 28
        Me.trvColTask.Name = "trvColTask"
        Me.trvColTask.OptionsColumn.AllowEdit = False
        Me.trvColTask.OptionsColumn.AllowMove = False
        Me.trvColTask.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.trvColTask.VisibleIndex = 0
        '
        'trvSearch
        '
        Me.trvSearch.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvColSearch})
        Me.trvSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvSearch.Location = New System.Drawing.Point(0, 0)
        Me.trvSearch.Name = "trvSearch"
        Me.trvSearch.BeginUnboundLoad()
        Me.trvSearch.AppendNode(New Object() {"Saved Search"}, -1, -1, -1, 13)
        Me.trvSearch.EndUnboundLoad()
        Me.trvSearch.OptionsMenu.EnableColumnMenu = False
        Me.trvSearch.OptionsSelection.InvertSelection = True
        Me.trvSearch.OptionsView.ShowIndicator = False
        Me.trvSearch.SelectImageList = Me.imglstMain
        Me.trvSearch.Size = New System.Drawing.Size(152, 326)
        Me.trvSearch.TabIndex = 4
        '
        'trvColSearch
        '
        Me.trvColSearch.Caption = "Search"
        Me.trvColSearch.FieldName = "TreeListColumn2"
        Me.trvColSearch.MinWidth = 46
        Me.trvColSearch.Name = "trvColSearch"
        Me.trvColSearch.OptionsColumn.AllowEdit = False
        Me.trvColSearch.OptionsColumn.AllowMove = False
        Me.trvColSearch.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.trvColSearch.OptionsColumn.AllowSort = False
        Me.trvColSearch.VisibleIndex = 0
        Me.trvColSearch.Width = 93
        '
        'AxVSPDFEditmain
        '
        Me.AxVSPDFEditmain.Location = New System.Drawing.Point(0, 0)
        Me.AxVSPDFEditmain.Name = "AxVSPDFEditmain"
        Me.AxVSPDFEditmain.OcxState = CType(resources.GetObject("AxVSPDFEditmain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVSPDFEditmain.Size = New System.Drawing.Size(54, 34)
        Me.AxVSPDFEditmain.TabIndex = 7
        Me.AxVSPDFEditmain.Visible = False
        '
        'pnlPicture
        '
        Me.pnlPicture.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlPicture.Controls.Add(Me.grpImage)
        Me.pnlPicture.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPicture.Location = New System.Drawing.Point(0, 326)
        Me.pnlPicture.Name = "pnlPicture"
        Me.pnlPicture.Size = New System.Drawing.Size(152, 154)
        Me.pnlPicture.TabIndex = 211
        Me.pnlPicture.Text = "PanelControl1"
        '
        'grpImage
        '
        Me.grpImage.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.grpImage.AppearanceCaption.Options.UseFont = True
        Me.grpImage.Controls.Add(Me.pnlPrevNext)
        Me.grpImage.Controls.Add(Me.pnlImagePreview)
        Me.grpImage.Controls.Add(Me.PicPrev)
        Me.grpImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpImage.Location = New System.Drawing.Point(0, 0)
        Me.grpImage.Name = "grpImage"
        Me.grpImage.Size = New System.Drawing.Size(152, 154)
        Me.grpImage.TabIndex = 100
        Me.grpImage.Text = "Image Preview"
        '
        'pnlPrevNext
        '
        Me.pnlPrevNext.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pnlPrevNext.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlPrevNext.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlPrevNext.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlPrevNext.Appearance.Options.UseBackColor = True
        Me.pnlPrevNext.Appearance.Options.UseBorderColor = True
        Me.pnlPrevNext.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlPrevNext.Controls.Add(Me.cmdPrevPg)
        Me.pnlPrevNext.Controls.Add(Me.cmdNextPg)
        Me.pnlPrevNext.Location = New System.Drawing.Point(109, 133)
        Me.pnlPrevNext.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlPrevNext.Name = "pnlPrevNext"
        Me.pnlPrevNext.Size = New System.Drawing.Size(40, 18)
        Me.pnlPrevNext.TabIndex = 44
        '
        'cmdPrevPg
        '
        Me.cmdPrevPg.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrevPg.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdPrevPg.Appearance.Options.UseFont = True
        Me.cmdPrevPg.Appearance.Options.UseForeColor = True
        Me.cmdPrevPg.Appearance.Options.UseTextOptions = True
        Me.cmdPrevPg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPrevPg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPrevPg.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdPrevPg.Image = CType(resources.GetObject("cmdPrevPg.Image"), System.Drawing.Image)
        Me.cmdPrevPg.ImageAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.cmdPrevPg.Location = New System.Drawing.Point(3, 1)
        Me.cmdPrevPg.Name = "cmdPrevPg"
        Me.cmdPrevPg.Size = New System.Drawing.Size(16, 16)
        Me.cmdPrevPg.TabIndex = 41
        '
        'cmdNextPg
        '
        Me.cmdNextPg.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNextPg.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdNextPg.Appearance.Options.UseFont = True
        Me.cmdNextPg.Appearance.Options.UseForeColor = True
        Me.cmdNextPg.Appearance.Options.UseTextOptions = True
        Me.cmdNextPg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNextPg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdNextPg.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdNextPg.Image = CType(resources.GetObject("cmdNextPg.Image"), System.Drawing.Image)
        Me.cmdNextPg.ImageAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.cmdNextPg.Location = New System.Drawing.Point(22, 1)
        Me.cmdNextPg.Name = "cmdNextPg"
        Me.cmdNextPg.Size = New System.Drawing.Size(16, 16)
        Me.cmdNextPg.TabIndex = 40
        '
        'pnlImagePreview
        '
        Me.pnlImagePreview.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.pnlImagePreview.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlImagePreview.Appearance.Options.UseBackColor = True
        Me.pnlImagePreview.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlImagePreview.Controls.Add(Me.cmdOpenFile)
        Me.pnlImagePreview.Controls.Add(Me.cmdImageClose)
        Me.pnlImagePreview.Location = New System.Drawing.Point(111, 1)
        Me.pnlImagePreview.Name = "pnlImagePreview"
        Me.pnlImagePreview.Size = New System.Drawing.Size(40, 18)
        Me.pnlImagePreview.TabIndex = 29
        '
        'cmdOpenFile
        '
        Me.cmdOpenFile.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenFile.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdOpenFile.Appearance.Options.UseFont = True
        Me.cmdOpenFile.Appearance.Options.UseForeColor = True
        Me.cmdOpenFile.Appearance.Options.UseTextOptions = True
        Me.cmdOpenFile.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOpenFile.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdOpenFile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdOpenFile.Image = CType(resources.GetObject("cmdOpenFile.Image"), System.Drawing.Image)
        Me.cmdOpenFile.ImageAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.cmdOpenFile.Location = New System.Drawing.Point(3, 2)
        Me.cmdOpenFile.Name = "cmdOpenFile"
        Me.cmdOpenFile.Size = New System.Drawing.Size(16, 16)
        Me.cmdOpenFile.TabIndex = 41
        Me.cmdOpenFile.ToolTip = "View File"
        '
        'cmdImageClose
        '
        Me.cmdImageClose.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImageClose.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdImageClose.Appearance.Options.UseFont = True
        Me.cmdImageClose.Appearance.Options.UseForeColor = True
        Me.cmdImageClose.Appearance.Options.UseTextOptions = True
        Me.cmdImageClose.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdImageClose.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdImageClose.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdImageClose.Image = CType(resources.GetObject("cmdImageClose.Image"), System.Drawing.Image)
        Me.cmdImageClose.ImageAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.cmdImageClose.Location = New System.Drawing.Point(22, 2)
        Me.cmdImageClose.Name = "cmdImageClose"
        Me.cmdImageClose.Size = New System.Drawing.Size(16, 16)
        Me.cmdImageClose.TabIndex = 40
        Me.cmdImageClose.ToolTip = "Close"
        '
        'PicPrev
        '
        Me.PicPrev.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicPrev.Location = New System.Drawing.Point(2, 23)
        Me.PicPrev.Name = "PicPrev"
        Me.PicPrev.Properties.AllowFocused = False
        Me.PicPrev.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PicPrev.Properties.Appearance.Options.UseBackColor = True
        Me.PicPrev.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PicPrev.Properties.NullText = "No Image Available"
        Me.PicPrev.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.Image
        Me.PicPrev.Properties.ShowMenu = False
        Me.PicPrev.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.PicPrev.Size = New System.Drawing.Size(148, 129)
        Me.PicPrev.TabIndex = 212
        '
        'popTask
        '
        Me.popTask.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.miNewTask, "New Task"), New DevExpress.XtraBars.LinkPersistInfo(Me.miEditTask, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.miDeleteTask, "Delete"), New DevExpress.XtraBars.LinkPersistInfo(Me.miPriority, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miMarkDone), New DevExpress.XtraBars.LinkPersistInfo(Me.miFileTask, True)})
        Me.popTask.Manager = Me.barMain
        Me.popTask.Name = "popTask"
        '
        'tmrReminder
        '
        Me.tmrReminder.Interval = 60000
        '
        'PopupTreeList
        '
        Me.PopupTreeList.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenNewtabTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popNewCabFolTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popImportDoscTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popScanDocsTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popBurnCDTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popExportTo), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popSearchTree, "&Search", True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCutTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCopyTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popPasteTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popDeleteTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popRenameTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popRefreshTree, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popPropertiesTree, "P&roperties", True)})
        Me.PopupTreeList.Manager = Me.barMain
        Me.PopupTreeList.Name = "PopupTreeList"
        '
        'PopupGridBlankArea
        '
        Me.PopupGridBlankArea.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popNewcabFolGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popImportDocsGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popScanDocsGridBlank), New DevExpress.XtraBars.LinkPersistInfo(Me.popArrIconGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popPasteGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCustomizeGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCustomizeFlag), New DevExpress.XtraBars.LinkPersistInfo(Me.popRefreshGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCloseTabGridBlank)})
        Me.PopupGridBlankArea.Manager = Me.barMain
        Me.PopupGridBlankArea.Name = "PopupGridBlankArea"
        '
        'PopupGridFileFolder
        '
        Me.PopupGridFileFolder.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popViewGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenWithGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenNewTabGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popCheckInGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCheckOutGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popUndoCheckOutGrid), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popImportDocsGrid, "&Imports Docs...", True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popScanDocsGrid, "&Scan Docs..."), New DevExpress.XtraBars.LinkPersistInfo(Me.poppdf, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popScanToFileGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popFlag), New DevExpress.XtraBars.LinkPersistInfo(Me.popCreateLinkGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popBurnCDGrid, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popExportToGrid, "&Export To"), New DevExpress.XtraBars.LinkPersistInfo(Me.popSearchGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCutGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCopyGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popPasteGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popDeleteGrid), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popRenameGrid, "Rena&me", True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.popAudittrailGrid, "Audit Trail", True), New DevExpress.XtraBars.LinkPersistInfo(Me.popVersionGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popPropertiesGrid, True)})
        Me.PopupGridFileFolder.Manager = Me.barMain
        Me.PopupGridFileFolder.Name = "PopupGridFileFolder"
        '
        'PopupNotify
        '
        Me.PopupNotify.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenConnect), New DevExpress.XtraBars.LinkPersistInfo(Me.popServerName), New DevExpress.XtraBars.LinkPersistInfo(Me.popLogOut), New DevExpress.XtraBars.LinkPersistInfo(Me.popHelp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popAbout), New DevExpress.XtraBars.LinkPersistInfo(Me.popOption, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popExit, True)})
        Me.PopupNotify.Manager = Me.barMain
        Me.PopupNotify.Name = "PopupNotify"
        '
        'AxMAPIMessages1
        '
        Me.AxMAPIMessages1.Enabled = True
        Me.AxMAPIMessages1.Location = New System.Drawing.Point(16, 32)
        Me.AxMAPIMessages1.Name = "AxMAPIMessages1"
        Me.AxMAPIMessages1.OcxState = CType(resources.GetObject("AxMAPIMessages1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMAPIMessages1.Size = New System.Drawing.Size(38, 38)
        Me.AxMAPIMessages1.TabIndex = 5
        '
        'AxMAPISession1
        '
        Me.AxMAPISession1.Enabled = True
        Me.AxMAPISession1.Location = New System.Drawing.Point(8, 40)
        Me.AxMAPISession1.Name = "AxMAPISession1"
        Me.AxMAPISession1.OcxState = CType(resources.GetObject("AxMAPISession1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMAPISession1.Size = New System.Drawing.Size(38, 38)
        Me.AxMAPISession1.TabIndex = 6
        '
        'PopupSearch
        '
        Me.PopupSearch.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupSaveSearchDelete)})
        Me.PopupSearch.Manager = Me.barMain
        Me.PopupSearch.Name = "PopupSearch"
        '
        'imgNotifyIcon
        '
        Me.imgNotifyIcon.ImageStream = CType(resources.GetObject("imgNotifyIcon.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'imglstcardview
        '
        Me.imglstcardview.ImageSize = New System.Drawing.Size(28, 28)
        Me.imglstcardview.ImageStream = CType(resources.GetObject("imglstcardview.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'imglstTaskAttributes
        '
        Me.imglstTaskAttributes.ImageStream = CType(resources.GetObject("imglstTaskAttributes.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'tmrCheckForNewTasks
        '
        Me.tmrCheckForNewTasks.Interval = 15000
        '
        'BarLargeButtonItem1
        '
        Me.BarLargeButtonItem1.Caption = "Logout"
        Me.BarLargeButtonItem1.Glyph = CType(resources.GetObject("BarLargeButtonItem1.Glyph"), System.Drawing.Image)
        Me.BarLargeButtonItem1.Hint = "Logout"
        Me.BarLargeButtonItem1.Id = 161
        Me.BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        Me.BarLargeButtonItem1.Tag = ""
        '
        'imglstTaskActions
        '
        Me.imglstTaskActions.ImageSize = New System.Drawing.Size(28, 28)
        Me.imglstTaskActions.ImageStream = CType(resources.GetObject("imglstTaskActions.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'popTabPage
        '
        Me.popTabPage.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popTabNewTab), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabClose, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabCloseAll)})
        Me.popTabPage.Manager = Me.barMain
        Me.popTabPage.Name = "popTabPage"
        '
        'lbDocuments
        '
        Me.lbDocuments.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.lbDocuments.Appearance.Options.UseBackColor = True
        Me.lbDocuments.ImageList = Me.imglstMain
        Me.lbDocuments.Location = New System.Drawing.Point(56, 112)
        Me.lbDocuments.Name = "lbDocuments"
        Me.lbDocuments.Size = New System.Drawing.Size(200, 75)
        Me.lbDocuments.TabIndex = 0
        Me.lbDocuments.Visible = False
        '
        'ImgFlag
        '
        Me.ImgFlag.ImageStream = CType(resources.GetObject("ImgFlag.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(977, 580)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.AxMAPISession1)
        Me.Controls.Add(Me.AxMAPIMessages1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.LookAndFeel.SkinName = "iMaginary"
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.pnlTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTab.ResumeLayout(False)
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfile.ResumeLayout(False)
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNotes.ResumeLayout(False)
        CType(Me.grpNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNotes.ResumeLayout(False)
        CType(Me.pnlDocumentsNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocumentsNotes.ResumeLayout(False)
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTask.ResumeLayout(False)
        CType(Me.grpTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTasks.ResumeLayout(False)
        CType(Me.pnlDocumentTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocumentTasks.ResumeLayout(False)
        CType(Me.gdTasks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvTasks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTaskButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTaskButtons.ResumeLayout(False)
        CType(Me.picMarkDone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDeleteTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEditTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNewTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTaskPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProperty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProperty.ResumeLayout(False)
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        CType(Me.gdProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlDcomentProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDcomentProfiles.ResumeLayout(False)
        CType(Me.pnlTreeMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTreeMain.ResumeLayout(False)
        Me.pnlTreeSub.ResumeLayout(False)
        CType(Me.pnlsearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlsearch.ResumeLayout(False)
        CType(Me.grpSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearch.ResumeLayout(False)
        CType(Me.picSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButton.ResumeLayout(False)
        CType(Me.trvExplorer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trvTask, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trvSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxVSPDFEditmain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPicture.ResumeLayout(False)
        CType(Me.grpImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImage.ResumeLayout(False)
        CType(Me.pnlPrevNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrevNext.ResumeLayout(False)
        CType(Me.pnlImagePreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlImagePreview.ResumeLayout(False)
        CType(Me.PicPrev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popTask, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupTreeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupGridBlankArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupGridFileFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupNotify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMAPIMessages1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMAPISession1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNotifyIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstcardview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstTaskAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstTaskActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popTabPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
