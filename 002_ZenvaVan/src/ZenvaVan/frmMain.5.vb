Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.MainMenu = New DevExpress.XtraBars.Bar
        Me.barFile = New DevExpress.XtraBars.BarSubItem
        Me.mnuOpenNewTab = New DevExpress.XtraBars.BarButtonItem
        Me.mnuNewCabFol = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCheckin = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCheckout = New DevExpress.XtraBars.BarButtonItem
        Me.mnuUndoCheckout = New DevExpress.XtraBars.BarButtonItem
        Me.mnuImportDocs = New DevExpress.XtraBars.BarButtonItem
        Me.mnuScanDocs = New DevExpress.XtraBars.BarButtonItem
        Me.mnuVersionHistory = New DevExpress.XtraBars.BarButtonItem
        Me.mnuRouteDocs = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCreateLink = New DevExpress.XtraBars.BarButtonItem
        Me.popFlag = New DevExpress.XtraBars.BarSubItem
        Me.popupClearFlag = New DevExpress.XtraBars.BarButtonItem
        Me.popCustomiseFlag = New DevExpress.XtraBars.BarButtonItem
        Me.mnuBurnToCDDVD = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSubExport = New DevExpress.XtraBars.BarSubItem
        Me.popFolder = New DevExpress.XtraBars.BarButtonItem
        Me.popEmailWith = New DevExpress.XtraBars.BarSubItem
        Me.popEmailTo = New DevExpress.XtraBars.BarButtonItem
        Me.mnuPrint = New DevExpress.XtraBars.BarButtonItem
        Me.mnuCloseTab = New DevExpress.XtraBars.BarButtonItem
        Me.mnuLogOutIn = New DevExpress.XtraBars.BarButtonItem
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
        Me.mnuSubRightPanel = New DevExpress.XtraBars.BarSubItem
        Me.mnuChkProfile = New DevExpress.XtraBars.BarCheckItem
        Me.mnuChkNote = New DevExpress.XtraBars.BarCheckItem
        Me.mnuChkTask = New DevExpress.XtraBars.BarCheckItem
        Me.mnuBtmPnl = New DevExpress.XtraBars.BarCheckItem
        Me.mnuSubArrangeIcon = New DevExpress.XtraBars.BarSubItem
        Me.mnu_btnByName = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_btnBySize = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_btnByDate = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_btnByIcon = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItemTheme = New DevExpress.XtraBars.BarSubItem
        Me.mnuThumbnails = New DevExpress.XtraBars.BarButtonItem
        Me.popCustomizeGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnRefresh = New DevExpress.XtraBars.BarLargeButtonItem
        Me.barTool = New DevExpress.XtraBars.BarSubItem
        Me.mnuTask = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSearch = New DevExpress.XtraBars.BarButtonItem
        Me.mnuMyProfile = New DevExpress.XtraBars.BarButtonItem
        Me.mnuAuditquery = New DevExpress.XtraBars.BarButtonItem
        Me.mnuRecyclebin = New DevExpress.XtraBars.BarButtonItem
        Me.mnuFolderTemplates = New DevExpress.XtraBars.BarButtonItem
        Me.popCustomizeFlag = New DevExpress.XtraBars.BarButtonItem
        Me.mnuOptions = New DevExpress.XtraBars.BarButtonItem
        Me.mnuAdvSetting = New DevExpress.XtraBars.BarButtonItem
        Me.barHelp = New DevExpress.XtraBars.BarSubItem
        Me.mnuHelp = New DevExpress.XtraBars.BarButtonItem
        Me.mnuSupportOnline = New DevExpress.XtraBars.BarButtonItem
        Me.mnuDocsvaultonWeb = New DevExpress.XtraBars.BarButtonItem
        Me.mnuActivateDocsvault = New DevExpress.XtraBars.BarButtonItem
        Me.mnuGiveFeedback = New DevExpress.XtraBars.BarButtonItem
        Me.mnuReportBug = New DevExpress.XtraBars.BarButtonItem
        Me.mnuAbout = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem
        Me.StatusBar = New DevExpress.XtraBars.Bar
        Me.barStaticCoName = New DevExpress.XtraBars.BarStaticItem
        Me.BarStaticLeftPane = New DevExpress.XtraBars.BarStaticItem
        Me.barStaticTotal = New DevExpress.XtraBars.BarStaticItem
        Me.BarStaticblnk = New DevExpress.XtraBars.BarStaticItem
        Me.BarstaticUser = New DevExpress.XtraBars.BarStaticItem
        Me.tbMain = New DevExpress.XtraBars.Bar
        Me.tbtnNewTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnEditTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnDeleteTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnPriority = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnMarkDone = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnFileTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnNew = New DevExpress.XtraBars.BarLargeButtonItem
        Me.popupNewFolder = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popupNewFolder1 = New DevExpress.XtraBars.BarButtonItem
        Me.popupNewFolderTemplate = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnImport = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnScan = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnPDFOptions = New DevExpress.XtraBars.BarLargeButtonItem
        Me.poppdfoption = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tbtnsubPDFView = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsubScanaddpages = New DevExpress.XtraBars.BarButtonItem
        Me.popmnuSplitPdf = New DevExpress.XtraBars.BarButtonItem
        Me.popmnuApndPdf = New DevExpress.XtraBars.BarButtonItem
        Me.popReorderGrid = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsubAdvanceEdit = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnCut = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnCopy = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnPaste = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnDelete = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnthumbnails = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnRecycleBin = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnTask = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnSearch = New DevExpress.XtraBars.BarLargeButtonItem
        Me.tbtnExplorer = New DevExpress.XtraBars.BarLargeButtonItem
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
        Me.barGridLayout = New DevExpress.XtraBars.Bar
        Me.tbtnUpfolder = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnSortBy = New DevExpress.XtraBars.BarEditItem
        Me.rpicmbSortBy = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.tbtncarouselmode = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnMultiColmode = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnMultiRowmode = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsingleCardmode = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsingleColmode = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsingleRowdmode = New DevExpress.XtraBars.BarButtonItem
        Me.tbZoomtbview = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
        Me.stdocbarmain = New DevExpress.XtraBars.StandaloneBarDockControl
        Me.BarAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.imgMenu = New DevExpress.Utils.ImageCollection(Me.components)
        Me.mnuVersion = New DevExpress.XtraBars.BarButtonItem
        Me.mnuVersion1 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnSaveSearch = New DevExpress.XtraBars.BarLargeButtonItem
        Me.miNewTask = New DevExpress.XtraBars.BarButtonItem
        Me.miEditTask = New DevExpress.XtraBars.BarButtonItem
        Me.miDeleteTask = New DevExpress.XtraBars.BarButtonItem
        Me.miPriority = New DevExpress.XtraBars.BarButtonItem
        Me.miMarkDone = New DevExpress.XtraBars.BarButtonItem
        Me.miFileTask = New DevExpress.XtraBars.BarButtonItem
        Me.popNewcabFolGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.popImportDocsGridBlank = New DevExpress.XtraBars.BarButtonItem
        Me.popArrIconGridBlank = New DevExpress.XtraBars.BarSubItem
        Me.popPasteGridBlank = New DevExpress.XtraBars.BarButtonItem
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
        Me.mnuBackupRestore = New DevExpress.XtraBars.BarButtonItem
        Me.mnuFolder = New DevExpress.XtraBars.BarButtonItem
        Me.mnuEmail = New DevExpress.XtraBars.BarButtonItem
        Me.mnuStatusBar = New DevExpress.XtraBars.BarCheckItem
        Me.mnuToolBar = New DevExpress.XtraBars.BarCheckItem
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
        Me.popSendtoFolder = New DevExpress.XtraBars.BarButtonItem
        Me.popCreateLinkGrid = New DevExpress.XtraBars.BarButtonItem
        Me.mnuChangePassword = New DevExpress.XtraBars.BarButtonItem
        Me.popOpenConnect = New DevExpress.XtraBars.BarButtonItem
        Me.popLogOut = New DevExpress.XtraBars.BarButtonItem
        Me.popHelp = New DevExpress.XtraBars.BarButtonItem
        Me.popAbout = New DevExpress.XtraBars.BarButtonItem
        Me.popOption = New DevExpress.XtraBars.BarButtonItem
        Me.popExit = New DevExpress.XtraBars.BarButtonItem
        Me.popServerName = New DevExpress.XtraBars.BarButtonItem
        Me.popRouteDocument = New DevExpress.XtraBars.BarButtonItem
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
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.poppdf = New DevExpress.XtraBars.BarSubItem
        Me.miPDFAssembly = New DevExpress.XtraBars.BarButtonItem
        Me.popScantofilegrid = New DevExpress.XtraBars.BarButtonItem
        Me.mnuPropertyTemplate = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem
        Me.zoomtbbar = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
        Me.tbtlv = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem
        Me.popRelation = New DevExpress.XtraBars.BarButtonItem
        Me.mnuAddStaticWF = New DevExpress.XtraBars.BarButtonItem
        Me.mnuViewStaticWF = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnTheme = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmview = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmCheckout = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmOpenLoc = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmRmvRel = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmMkCrnt = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmDel = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmCopyVer = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmDelShrt = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmEditVerNt = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmCheckIn = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmUndoCheckout = New DevExpress.XtraBars.BarButtonItem
        Me.popbtmProperties = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsubSpiltExtPages = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsubAppendFile = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnsubReorderPages = New DevExpress.XtraBars.BarButtonItem
        Me.BarLinkContainerItem1 = New DevExpress.XtraBars.BarLinkContainerItem
        Me.mnuCustomizeFlag = New DevExpress.XtraBars.BarButtonItem
        Me.popSetRelationGrid = New DevExpress.XtraBars.BarButtonItem
        Me.popgridOpenFileLoc = New DevExpress.XtraBars.BarButtonItem
        Me.popnew_WFTree = New DevExpress.XtraBars.BarButtonItem
        Me.poprefresh_wftree = New DevExpress.XtraBars.BarButtonItem
        Me.popupSaveSearchrefine = New DevExpress.XtraBars.BarButtonItem
        Me.popViewAlerts = New DevExpress.XtraBars.BarButtonItem
        Me.popupsavesearchEdit = New DevExpress.XtraBars.BarButtonItem
        Me.popRelationGrid = New DevExpress.XtraBars.BarSubItem
        Me.popSetNewRelation = New DevExpress.XtraBars.BarButtonItem
        Me.popRemoveAllRelationGrid = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem
        Me.imglstTaskActions = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RepositoryItemMRUEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit
        Me.RepositoryItemImageComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
        Me.DockPanelTree = New DevExpress.XtraEditors.PanelControl
        Me.pnlTreeMain = New DevExpress.XtraEditors.PanelControl
        Me.pnlTreeSub = New System.Windows.Forms.Panel
        Me.trvExplorer = New DevExpress.XtraTreeList.TreeList
        Me.Folder = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Path = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Notes = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.SEID = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.OWNERID = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.ICONID = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvTask = New DevExpress.XtraTreeList.TreeList
        Me.trvColTask = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvSearch = New DevExpress.XtraTreeList.TreeList
        Me.trvColSearch = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvSOwner = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvSecurity = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.imglstMain = New DevExpress.Utils.ImageCollection(Me.components)
        Me.pnlSpiltSearchBottom = New DevExpress.XtraEditors.PanelControl
        Me.pnlsearchBottom = New DevExpress.XtraEditors.PanelControl
        Me.grpSearch = New DevExpress.XtraEditors.GroupControl
        Me.picSearch = New System.Windows.Forms.PictureBox
        Me.pnlSearchMiddle = New DevExpress.XtraEditors.PanelControl
        Me.lblSerching = New DevExpress.XtraEditors.LabelControl
        Me.pnlButton = New DevExpress.XtraEditors.PanelControl
        Me.cmdStop = New DevExpress.XtraEditors.SimpleButton
        Me.grpAfterSearch = New DevExpress.XtraEditors.GroupControl
        Me.pnlsrchsavesrch = New DevExpress.XtraEditors.PanelControl
        Me.cmdSaveSearch = New DevExpress.XtraEditors.SimpleButton
        Me.pnlsrchRefinsrch = New DevExpress.XtraEditors.PanelControl
        Me.cmdRefineSrch = New DevExpress.XtraEditors.SimpleButton
        Me.AxVSPDFEditmain = New AxVSPDFEditorX.AxVSPDFEdit
        Me.pnSplitSearchFolder = New DevExpress.XtraEditors.PanelControl
        Me.pnlTreeTop = New DevExpress.XtraEditors.PanelControl
        Me.TrvTop = New DevExpress.XtraTreeList.TreeList
        Me.Fname = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Fpath = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.FolID = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.ToolTipTreeTop = New DevExpress.Utils.ToolTipController(Me.components)
        Me.mruSrchFldr = New DevExpress.XtraEditors.MRUEdit
        Me.DockPanelProfile = New DevExpress.XtraEditors.PanelControl
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl
        Me.pnlNotes = New DevExpress.XtraEditors.PanelControl
        Me.DocNoteWindow = New ctlDocumentNotes
        Me.spiltNotesTasks = New DevExpress.XtraEditors.SplitterControl
        Me.SpiltpropertyNotes = New DevExpress.XtraEditors.SplitterControl
        Me.pnlProperty = New DevExpress.XtraEditors.PanelControl
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl
        Me.cmdcancelprof = New DevExpress.XtraEditors.SimpleButton
        Me.cmdsaveprof = New DevExpress.XtraEditors.SimpleButton
        Me.ProfPropRightPanel = New ProfileProperties
        Me.pnlDcomentProfiles = New DevExpress.XtraEditors.PanelControl
        Me.cmdEditProfile = New DevExpress.XtraEditors.SimpleButton
        Me.cmdProfile = New DevExpress.XtraEditors.SimpleButton
        Me.pnlTask = New DevExpress.XtraEditors.PanelControl
        Me.grpTasks = New DevExpress.XtraEditors.GroupControl
        Me.pnlDocumentTasks = New DevExpress.XtraEditors.PanelControl
        Me.lblTaskClose = New DevExpress.XtraEditors.LabelControl
        Me.cmdTask = New DevExpress.XtraEditors.SimpleButton
        Me.gdTasks = New DevExpress.XtraGrid.GridControl
        Me.gvTasks = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.pnlTaskIcon = New DevExpress.XtraEditors.PanelControl
        Me.picMarkDone = New DevExpress.XtraEditors.PictureEdit
        Me.picDeleteTask = New DevExpress.XtraEditors.PictureEdit
        Me.picEditTask = New DevExpress.XtraEditors.PictureEdit
        Me.picNewTask = New DevExpress.XtraEditors.PictureEdit
        Me.picTaskPriority = New DevExpress.XtraEditors.PictureEdit
        Me.pnlWFInfo = New DevExpress.XtraEditors.PanelControl
        Me.grpWF = New DevExpress.XtraEditors.GroupControl
        Me.pnlTreeWF = New DevExpress.XtraEditors.PanelControl
        Me.txtBorderAboveSection = New DevExpress.XtraEditors.TextEdit
        Me.trvFillingLoc = New DevExpress.XtraTreeList.TreeList
        Me.Folder1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Path1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.Notes1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.SEID1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.OWNERID1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.ICONID1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.pnllblfilling_locWF = New DevExpress.XtraEditors.PanelControl
        Me.Label7 = New DevExpress.XtraEditors.LabelControl
        Me.Label5 = New DevExpress.XtraEditors.LabelControl
        Me.lkpBatSection = New DevExpress.XtraEditors.LookUpEdit
        Me.spiltLocationSection = New DevExpress.XtraEditors.SplitterControl
        Me.pnlFilingProfile = New DevExpress.XtraEditors.PanelControl
        Me.ProfPropWF = New ProfileProperties
        Me.pnlSpacerBelowprofile = New DevExpress.XtraEditors.PanelControl
        Me.pnlWFOthers = New DevExpress.XtraEditors.PanelControl
        Me.txtflnmwf = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.txtBatDesc = New DevExpress.XtraEditors.TextEdit
        Me.Label6 = New DevExpress.XtraEditors.LabelControl
        Me.pnlApplyImport = New DevExpress.XtraEditors.PanelControl
        Me.btnFilling = New DevExpress.XtraEditors.SimpleButton
        Me.hypapplytoselectedwf = New DevExpress.XtraEditors.HyperLinkEdit
        Me.TabInfo = New DevExpress.XtraTab.XtraTabControl
        Me.tpGeneral = New DevExpress.XtraTab.XtraTabPage
        Me.grpGenImage = New DevExpress.XtraEditors.GroupControl
        Me.pnlGenRight = New DevExpress.XtraEditors.PanelControl
        Me.lblVernote = New DevExpress.XtraEditors.LabelControl
        Me.vgdFlag = New DevExpress.XtraVerticalGrid.VGridControl
        Me.txtCheckOutBy = New DevExpress.XtraEditors.LabelControl
        Me.txtVerNote = New DevExpress.XtraEditors.LabelControl
        Me.lblCheckout = New DevExpress.XtraEditors.LabelControl
        Me.lblFlags = New DevExpress.XtraEditors.LabelControl
        Me.txtVer = New DevExpress.XtraEditors.LabelControl
        Me.txtDescp = New DevExpress.XtraEditors.LabelControl
        Me.txtOwner = New DevExpress.XtraEditors.LabelControl
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl
        Me.txtTarget = New DevExpress.XtraEditors.LabelControl
        Me.Label3 = New DevExpress.XtraEditors.LabelControl
        Me.lblversion = New DevExpress.XtraEditors.LabelControl
        Me.lbltarget = New DevExpress.XtraEditors.LabelControl
        Me.grpImage = New DevExpress.XtraEditors.GroupControl
        Me.txtsize = New DevExpress.XtraEditors.LabelControl
        Me.lblsize = New DevExpress.XtraEditors.LabelControl
        Me.txtCreated = New DevExpress.XtraEditors.LabelControl
        Me.lblcreated = New DevExpress.XtraEditors.LabelControl
        Me.txtmodifd = New DevExpress.XtraEditors.LabelControl
        Me.lblModifd = New DevExpress.XtraEditors.LabelControl
        Me.pnlPrevNext = New DevExpress.XtraEditors.PanelControl
        Me.cmdPrevPg = New DevExpress.XtraEditors.SimpleButton
        Me.cmdNextPg = New DevExpress.XtraEditors.SimpleButton
        Me.pnlImagePreview = New DevExpress.XtraEditors.PanelControl
        Me.cmdOpenFile = New DevExpress.XtraEditors.SimpleButton
        Me.pictbtmpanel = New DevExpress.XtraEditors.PictureEdit
        Me.tpVersion = New DevExpress.XtraTab.XtraTabPage
        Me.gdVersion = New DevExpress.XtraGrid.GridControl
        Me.gvVersion = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tpRelation = New DevExpress.XtraTab.XtraTabPage
        Me.gdRelation = New DevExpress.XtraGrid.GridControl
        Me.gvRelation = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tpSecurity = New DevExpress.XtraTab.XtraTabPage
        Me.gdRight = New DevExpress.XtraGrid.GridControl
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tpAuditTrail = New DevExpress.XtraTab.XtraTabPage
        Me.gdAudittrail = New DevExpress.XtraGrid.GridControl
        Me.gvAuditTrail = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tpShortcuts = New DevExpress.XtraTab.XtraTabPage
        Me.grpShortcut = New DevExpress.XtraEditors.GroupControl
        Me.gdShortcuts = New DevExpress.XtraGrid.GridControl
        Me.gvShortcuts = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.pnlTab = New DevExpress.XtraEditors.PanelControl
        Me.tcmain = New DevExpress.XtraTab.XtraTabControl
        Me.spiltInfotab = New DevExpress.XtraEditors.SplitterControl
        Me.PnlBottom = New DevExpress.XtraEditors.PanelControl
        Me.grpInfoTab = New DevExpress.XtraEditors.GroupControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.hypbtmpnl = New DevExpress.XtraEditors.HyperLinkEdit
        Me.popDocuments = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl
        Me.popTask = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tmrReminder = New System.Windows.Forms.Timer(Me.components)
        Me.PopupTreeList = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupGridBlankArea = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupGridFileFolder = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.ToolTipCtlProfile = New DevExpress.Utils.ToolTipController(Me.components)
        Me.PopupNotify = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.AxMAPIMessages1 = New AxMSMAPI.AxMAPIMessages
        Me.AxMAPISession1 = New AxMSMAPI.AxMAPISession
        Me.DefaultLookAndFeel_Skins = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.popNewTask = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupSearch = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.imgNotifyIcon = New DevExpress.Utils.ImageCollection(Me.components)
        Me.imglstcardview = New DevExpress.Utils.ImageCollection(Me.components)
        Me.imglstTaskAttributes = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tmrCheckForNewTasks = New System.Windows.Forms.Timer(Me.components)
        Me.BarLargeButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem
        Me.popTabPage = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.lbDocuments = New DevExpress.XtraEditors.ImageListBoxControl
        Me.ImgFlag = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridView6 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.imglstlayout = New System.Windows.Forms.ImageList(Me.components)
        Me.popupWF = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton
        Me.spiltright = New DevExpress.XtraEditors.SplitterControl
        Me.splitleft = New DevExpress.XtraEditors.SplitterControl
        Me.popbtmpnl = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.AlertControl1 = New DevExpress.XtraBars.Alerter.AlertControl(Me.components)
        Me.ToolTipControllerGrid = New DevExpress.Utils.ToolTipController(Me.components)
        Me.imgChkOut = New DevExpress.Utils.ImageCollection(Me.components)
        Me.imgThumbnailCheckout = New DevExpress.Utils.ImageCollection(Me.components)
        Me.popupTreeWF = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.mnuEmailAlerts = New DevExpress.XtraBars.BarButtonItem
        Me.tmrSystemIdle = New System.Windows.Forms.Timer(Me.components)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupNewFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.poppdfoption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpicmbSortBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.zoomtbbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstTaskActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMRUEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockPanelTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanelTree.SuspendLayout()
        CType(Me.pnlTreeMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeMain.SuspendLayout()
        Me.pnlTreeSub.SuspendLayout()
        CType(Me.trvExplorer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvTask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSpiltSearchBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlsearchBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlsearchBottom.SuspendLayout()
        CType(Me.grpSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearch.SuspendLayout()
        CType(Me.picSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSearchMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearchMiddle.SuspendLayout()
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButton.SuspendLayout()
        CType(Me.grpAfterSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAfterSearch.SuspendLayout()
        CType(Me.pnlsrchsavesrch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlsrchsavesrch.SuspendLayout()
        CType(Me.pnlsrchRefinsrch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlsrchRefinsrch.SuspendLayout()
        CType(Me.AxVSPDFEditmain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnSplitSearchFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTreeTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeTop.SuspendLayout()
        CType(Me.TrvTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mruSrchFldr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockPanelProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanelProfile.SuspendLayout()
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfile.SuspendLayout()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNotes.SuspendLayout()
        CType(Me.pnlProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProperty.SuspendLayout()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.pnlDcomentProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDcomentProfiles.SuspendLayout()
        CType(Me.pnlTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTask.SuspendLayout()
        CType(Me.grpTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTasks.SuspendLayout()
        CType(Me.pnlDocumentTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocumentTasks.SuspendLayout()
        CType(Me.gdTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTaskIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTaskIcon.SuspendLayout()
        CType(Me.picMarkDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDeleteTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEditTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNewTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTaskPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlWFInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWFInfo.SuspendLayout()
        CType(Me.grpWF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWF.SuspendLayout()
        CType(Me.pnlTreeWF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeWF.SuspendLayout()
        CType(Me.txtBorderAboveSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvFillingLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnllblfilling_locWF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnllblfilling_locWF.SuspendLayout()
        CType(Me.lkpBatSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFilingProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFilingProfile.SuspendLayout()
        CType(Me.pnlSpacerBelowprofile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlWFOthers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWFOthers.SuspendLayout()
        CType(Me.txtflnmwf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBatDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlApplyImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlApplyImport.SuspendLayout()
        CType(Me.hypapplytoselectedwf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabInfo.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        CType(Me.grpGenImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGenImage.SuspendLayout()
        CType(Me.pnlGenRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGenRight.SuspendLayout()
        CType(Me.vgdFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImage.SuspendLayout()
        CType(Me.pnlPrevNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrevNext.SuspendLayout()
        CType(Me.pnlImagePreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlImagePreview.SuspendLayout()
        CType(Me.pictbtmpanel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpVersion.SuspendLayout()
        CType(Me.gdVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRelation.SuspendLayout()
        CType(Me.gdRelation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRelation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSecurity.SuspendLayout()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAuditTrail.SuspendLayout()
        CType(Me.gdAudittrail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAuditTrail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpShortcuts.SuspendLayout()
        CType(Me.grpShortcut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShortcut.SuspendLayout()
        CType(Me.gdShortcuts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvShortcuts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTab.SuspendLayout()
        CType(Me.tcmain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PnlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlBottom.SuspendLayout()
        CType(Me.grpInfoTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInfoTab.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.hypbtmpnl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.popTask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupTreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupGridBlankArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupGridFileFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupNotify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMAPIMessages1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMAPISession1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popNewTask, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNotifyIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstcardview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstTaskAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popTabPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupWF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popbtmpnl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgChkOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgThumbnailCheckout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupTreeWF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barMain
        '
        Me.barMain.AllowCustomization = False
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.MainMenu, Me.StatusBar, Me.tbMain, Me.barGridLayout})
        Me.barMain.Controller = Me.BarAndDockingController1
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.stdocbarmain)
        Me.barMain.DockManager = Me.DockManager1
        Me.barMain.Form = Me
        Me.barMain.Images = Me.imgMenu
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barFile, Me.barEdit, Me.barView, Me.barTool, Me.barHelp, Me.mnuImportDocs, Me.mnuScanDocs, Me.mnuVersion, Me.mnuVersion1, Me.tbtnNewTask, Me.tbtnDeleteTask, Me.tbtnPriority, Me.tbtnMarkDone, Me.tbtnFileTask, Me.tbtnNew, Me.tbtnImport, Me.tbtnScan, Me.tbtnCut, Me.tbtnCopy, Me.tbtnPaste, Me.tbtnDelete, Me.tbtnRecycleBin, Me.tbtnSaveSearch, Me.tbtnTask, Me.tbtnExplorer, Me.tbtnEditTask, Me.mnuOptions, Me.mnuNewCabFol, Me.miNewTask, Me.miEditTask, Me.miDeleteTask, Me.miPriority, Me.miMarkDone, Me.miFileTask, Me.popNewcabFolGridBlank, Me.popImportDocsGridBlank, Me.popArrIconGridBlank, Me.popPasteGridBlank, Me.popCustomizeGridBlank, Me.popCloseTabGridBlank, Me.popOpenNewtabTree, Me.popNewCabFolTree, Me.popBurnCDTree, Me.popImportDoscTree, Me.popScanDocsTree, Me.popExporttoTree, Me.popSearchTree, Me.popCutTree, Me.popCopyTree, Me.popPasteTree, Me.popDeleteTree, Me.popRenameTree, Me.popRefreshTree, Me.popPropertiesTree, Me.popViewGrid, Me.popOpenWithGrid, Me.popOpenNewTabGrid, Me.popCheckInGrid, Me.popCheckOutGrid, Me.popUndoCheckOutGrid, Me.popImportDocsGrid, Me.popScanDocsGrid, Me.popBurnCDGrid, Me.popExportToGrid, Me.popSearchGrid, Me.popCutGrid, Me.popCopyGrid, Me.popPasteGrid, Me.popDeleteGrid, Me.popRenameGrid, Me.popAudittrailGrid, Me.popVersionGrid, Me.popPropertiesGrid, Me.popFolder, Me.popEmailasAttchment, Me.mnuAuditquery, Me.mnuOpenNewTab, Me.mnuCheckin, Me.mnuCheckout, Me.mnuUndoCheckout, Me.mnuBurnToCDDVD, Me.mnuBackupRestore, Me.mnuSubExport, Me.mnuFolder, Me.mnuEmail, Me.mnuPrint, Me.mnuCloseTab, Me.mnuExit, Me.mnuCut, Me.mnucopy, Me.mnuPaste, Me.mnuDelete, Me.mnuRename, Me.mnuSelectAll, Me.mnuProperties, Me.mnuStatusBar, Me.mnuToolBar, Me.mnuRecyclebin, Me.mnuSubArrangeIcon, Me.mnuSubSkins, Me.mnuVersionHistory, Me.mnuTask, Me.mnuSearch, Me.mnuHelp, Me.mnuDocsvaultonWeb, Me.mnuActivateDocsvault, Me.mnuGiveFeedback, Me.mnuReportBug, Me.mnuAbout, Me.popSendtoFolder, Me.popEmailTo, Me.popCreateLinkGrid, Me.chkCaramel, Me.chkAsphalt, Me.chkLiquidSky, Me.chkCoffee, Me.chkStardust, Me.chkGlassOceans, Me.chkMoneyTwins, Me.chkiMaginary, Me.chkLilian, Me.chkLondonLiqSky, Me.mnuMyProfile, Me.mnuSubRightPanel, Me.mnuChkProfile, Me.mnuChkTask, Me.mnuChkNote, Me.mnuChangePassword, Me.popOpenConnect, Me.popLogOut, Me.popHelp, Me.popAbout, Me.popOption, Me.popExit, Me.mnuLogOutIn, Me.mnuRouteDocs, Me.mnuCreateLink, Me.BarStaticLeftPane, Me.popServerName, Me.BarStaticblnk, Me.BarstaticUser, Me.popRouteDocument, Me.miTaskOut, Me.miPersonal, Me.popupSaveSearchDelete, Me.mnu_btnByName, Me.mnu_btnBySize, Me.mnu_btnByDate, Me.mnu_btnByIcon, Me.miOpen, Me.miCheckIn, Me.miCheckOut, Me.miRequestCheckIn, Me.tbtnSearch, Me.popPrev_File, Me.popScanDocsGridBlank, Me.tbtnDetail, Me.tbtnthumbnails, Me.mnuSupportOnline, Me.barStaticCoName, Me.barStaticTotal, Me.popTabClose, Me.popTabCloseAll, Me.popTabRefresh, Me.popTabNewTab, Me.popEditpdfgrid, Me.BarEditItem1, Me.popFlagSetting, Me.BarButtonItem1, Me.BarButtonItem2, Me.popFlag, Me.BarButtonItem3, Me.popCustomiseFlag, Me.popupClearFlag, Me.poppdf, Me.popmnuSplitPdf, Me.popmnuApndPdf, Me.mnuThumbnails, Me.popCustomizeFlag, Me.popReorderGrid, Me.popScantofilegrid, Me.mnuFolderTemplates, Me.popupNewFolder1, Me.popupNewFolderTemplate, Me.mnuPropertyTemplate, Me.BarEditItem2, Me.tbtlv, Me.BarButtonItem4, Me.tbZoomtbview, Me.tbtnMultiColmode, Me.tbtncarouselmode, Me.tbtnMultiRowmode, Me.tbtnsingleCardmode, Me.tbtnsingleColmode, Me.BarButtonItem10, Me.BarButtonItem11, Me.tbtnsingleRowdmode, Me.popRelation, Me.mnuAddStaticWF, Me.mnuViewStaticWF, Me.BarButtonItem5, Me.BarButtonItem6, Me.miPDFAssembly, Me.tbtnTheme, Me.popbtmview, Me.popbtmCheckout, Me.popbtmOpenLoc, Me.popbtmRmvRel, Me.popbtmMkCrnt, Me.popbtmDel, Me.popbtmCopyVer, Me.popbtmDelShrt, Me.popbtmEditVerNt, Me.popbtmCheckIn, Me.popbtmUndoCheckout, Me.popbtmProperties, Me.tbtnUpfolder, Me.mnuBtmPnl, Me.BarSubItemTheme, Me.tbtnSortBy, Me.tbtnsubPDFView, Me.tbtnsubScanaddpages, Me.tbtnsubSpiltExtPages, Me.tbtnsubAppendFile, Me.tbtnsubReorderPages, Me.tbtnsubAdvanceEdit, Me.BarLinkContainerItem1, Me.mnuCustomizeFlag, Me.tbtnRefresh, Me.popSetRelationGrid, Me.popgridOpenFileLoc, Me.tbtnPDFOptions, Me.popnew_WFTree, Me.poprefresh_wftree, Me.popupSaveSearchrefine, Me.BarStaticItem1, Me.popViewAlerts, Me.popupsavesearchEdit, Me.popRelationGrid, Me.popSetNewRelation, Me.popRemoveAllRelationGrid, Me.mnuAdvSetting, Me.BarButtonItem7, Me.popEmailWith})
        Me.barMain.LargeImages = Me.imglstTaskActions
        Me.barMain.MainMenu = Me.MainMenu
        Me.barMain.MaxItemId = 296
        Me.barMain.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.zoomtbbar, Me.RepositoryItemTrackBar2, Me.RepositoryItemZoomTrackBar1, Me.RepositoryItemMRUEdit1, Me.rpicmbSortBy, Me.RepositoryItemImageComboBox1})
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
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
    End Sub

End Class
End Namespace
