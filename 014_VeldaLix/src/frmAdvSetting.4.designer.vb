Partial Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvSetting))
        Me.bmGuard = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.imgFolder = New DevExpress.Utils.ImageCollection(Me.components)
        Me.popOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.popStartSer = New DevExpress.XtraBars.BarButtonItem()
        Me.popStopSer = New DevExpress.XtraBars.BarButtonItem()
        Me.popRestartSer = New DevExpress.XtraBars.BarButtonItem()
        Me.popExit = New DevExpress.XtraBars.BarButtonItem()
        Me.popLogOutIn = New DevExpress.XtraBars.BarButtonItem()
        Me.popHelp = New DevExpress.XtraBars.BarButtonItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.imgFolder1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.FBDRepLocation = New System.Windows.Forms.FolderBrowserDialog()
        Me.pnlServerManager = New DevExpress.XtraEditors.PanelControl()
        Me.pnlright = New DevExpress.XtraEditors.PanelControl()
        Me.tcServer = New DevExpress.XtraTab.XtraTabControl()
        Me.tpService = New DevExpress.XtraTab.XtraTabPage()
        Me.GrpService = New DevExpress.XtraEditors.GroupControl()
        Me.gcServices = New DevExpress.XtraGrid.GridControl()
        Me.gvServices = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pnlNetworkNote = New DevExpress.XtraEditors.PanelControl()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblDocsNote = New DevExpress.XtraEditors.LabelControl()
        Me.btnRestartAll = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.lblServerName = New DevExpress.XtraEditors.LabelControl()
        Me.peInfo = New DevExpress.XtraEditors.PictureEdit()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.btnStopAll = New DevExpress.XtraEditors.SimpleButton()
        Me.btnStartAll = New DevExpress.XtraEditors.SimpleButton()
        Me.hlnkLogOut = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.pbServerStart = New DevExpress.XtraEditors.PictureEdit()
        Me.lblServerlable = New DevExpress.XtraEditors.LabelControl()
        Me.pbServerStop = New DevExpress.XtraEditors.PictureEdit()
        Me.grpOther = New DevExpress.XtraEditors.GroupControl()
        Me.lblusercount = New System.Windows.Forms.Label()
        Me.hlDetails = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblLoggedin = New System.Windows.Forms.Label()
        Me.tpRepository = New DevExpress.XtraTab.XtraTabPage()
        Me.gcDatabase = New DevExpress.XtraEditors.GroupControl()
        Me.lblDbLoc = New DevExpress.XtraEditors.LabelControl()
        Me.btnDatabse = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDatabase = New DevExpress.XtraEditors.TextEdit()
        Me.PanelControl9 = New DevExpress.XtraEditors.PanelControl()
        Me.lblP114 = New DevExpress.XtraEditors.LabelControl()
        Me.lblP113 = New DevExpress.XtraEditors.LabelControl()
        Me.lblP12 = New DevExpress.XtraEditors.LabelControl()
        Me.lblP11 = New DevExpress.XtraEditors.LabelControl()
        Me.gcRExport = New DevExpress.XtraEditors.GroupControl()
        Me.lblRealtimeNote = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ceRealtime = New DevExpress.XtraEditors.CheckEdit()
        Me.btnRealtimeBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.gcDocLoc = New DevExpress.XtraEditors.GroupControl()
        Me.cmdRepLocation = New DevExpress.XtraEditors.SimpleButton()
        Me.txtRepository = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.lblRP21 = New DevExpress.XtraEditors.LabelControl()
        Me.gbxOptimization = New DevExpress.XtraEditors.GroupControl()
        Me.lblOptimize = New System.Windows.Forms.Label()
        Me.cmdOptimize = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbOptInterval = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cbxOptimize = New DevExpress.XtraEditors.CheckEdit()
        Me.lblOptimization = New System.Windows.Forms.Label()
        Me.gcExport = New DevExpress.XtraEditors.GroupControl()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdArchive = New DevExpress.XtraEditors.SimpleButton()
        Me.rbtnArchive = New DevExpress.XtraEditors.RadioGroup()
        Me.lblArchive = New System.Windows.Forms.Label()
        Me.tpUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.tcUsers = New DevExpress.XtraTab.XtraTabControl()
        Me.tpAllUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.gdUsers = New DevExpress.XtraGrid.GridControl()
        Me.gvUsers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdAddUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteUser = New DevExpress.XtraEditors.SimpleButton()
        Me.tpADUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdAddADUsers = New DevExpress.XtraEditors.SimpleButton()
        Me.gdADUsers = New DevExpress.XtraGrid.GridControl()
        Me.gvADUsers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpProfile = New DevExpress.XtraTab.XtraTabPage()
        Me.tcProfileProperty = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdAddProf = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProf = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteProf = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdAddProp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDelProp = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProperty = New DevExpress.XtraGrid.GridControl()
        Me.gvProperty = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpClient = New DevExpress.XtraTab.XtraTabPage()
        Me.gpUser = New DevExpress.XtraEditors.GroupControl()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.gdUserList = New DevExpress.XtraGrid.GridControl()
        Me.gvUserList = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpLicence = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlKeys = New DevExpress.XtraEditors.GroupControl()
        Me.PanelControl7 = New DevExpress.XtraEditors.PanelControl()
        Me.gcLicense = New DevExpress.XtraGrid.GridControl()
        Me.gvLicense = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.hplnkPurchase = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.cmdActivate = New DevExpress.XtraEditors.SimpleButton()
        Me.grpOCRLiceseInfo = New DevExpress.XtraEditors.GroupControl()
        Me.hplnkOCRPurchase = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblOCRKey_Page = New System.Windows.Forms.Label()
        Me.lblOCRPageRemaning = New System.Windows.Forms.Label()
        Me.lblOCRLicenseKey = New System.Windows.Forms.Label()
        Me.cmdOCRActivate = New DevExpress.XtraEditors.SimpleButton()
        Me.grpLicenceinfo = New DevExpress.XtraEditors.GroupControl()
        Me.lblkey = New System.Windows.Forms.Label()
        Me.lblUserLogin = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.lblInUse = New System.Windows.Forms.Label()
        Me.lblTotalUser = New System.Windows.Forms.Label()
        Me.lbllicenseTo = New System.Windows.Forms.Label()
        Me.lblLicenseKey = New System.Windows.Forms.Label()
        Me.lblDaysRemaing = New System.Windows.Forms.Label()
        Me.lblDays = New System.Windows.Forms.Label()
        Me.tpOthers = New DevExpress.XtraTab.XtraTabPage()
        Me.chkStartupLogin = New DevExpress.XtraEditors.PanelControl()
        Me.grpStartUp = New DevExpress.XtraEditors.GroupControl()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rdoExit = New DevExpress.XtraEditors.RadioGroup()
        Me.chkStartup = New DevExpress.XtraEditors.CheckEdit()
        Me.grpThemes = New DevExpress.XtraEditors.GroupControl()
        Me.PopupContainerControlThemes = New DevExpress.XtraEditors.PopupContainerControl()
        Me.gdThemes = New DevExpress.XtraGrid.GridControl()
        Me.gvThemes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.popUpConThemes = New DevExpress.XtraEditors.PopupContainerEdit()
        Me.lblTheme = New DevExpress.XtraEditors.LabelControl()
        Me.gcFilePurge = New DevExpress.XtraEditors.GroupControl()
        Me.lblFilePurge = New System.Windows.Forms.Label()
        Me.btnFilePurge = New DevExpress.XtraEditors.SimpleButton()
        Me.grpReIdx = New DevExpress.XtraEditors.GroupControl()
        Me.lnkIndex = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.btnIndex = New DevExpress.XtraEditors.SimpleButton()
        Me.lblReIndexing = New System.Windows.Forms.Label()
        Me.chkDocIndex = New DevExpress.XtraEditors.CheckEdit()
        Me.lblIndex = New System.Windows.Forms.Label()
        Me.SimpleButton8 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton7 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnADSetting = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton()
        Me.Services = New DevExpress.XtraEditors.SimpleButton()
        Me.tpWatchFolder = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdDelWatchFolder = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditWatchFolder = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNewWatchFolder = New DevExpress.XtraEditors.SimpleButton()
        Me.gdSWF = New DevExpress.XtraGrid.GridControl()
        Me.gvSWF = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpOCR = New DevExpress.XtraTab.XtraTabPage()
        Me.gcSummary = New DevExpress.XtraEditors.GroupControl()
        Me.hleNotmarkedOCR = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.hleFailedOCR = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.hlePendingOCR = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.hleFileOCRed = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblNotmarkedOCR = New DevExpress.XtraEditors.LabelControl()
        Me.lblFailedOCR = New DevExpress.XtraEditors.LabelControl()
        Me.lblPendingOCR = New DevExpress.XtraEditors.LabelControl()
        Me.lblFileOCRed = New DevExpress.XtraEditors.LabelControl()
        Me.lblP44 = New DevExpress.XtraEditors.LabelControl()
        Me.lblP43 = New DevExpress.XtraEditors.LabelControl()
        Me.lblP42 = New DevExpress.XtraEditors.LabelControl()
        Me.lblP41 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.Note = New DevExpress.XtraEditors.LabelControl()
        Me.ceOCRPDF = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.pnlP21 = New DevExpress.XtraEditors.PanelControl()
        Me.lblP24 = New DevExpress.XtraEditors.LabelControl()
        Me.lblP23 = New DevExpress.XtraEditors.LabelControl()
        Me.teFrom = New DevExpress.XtraEditors.TimeEdit()
        Me.spCPU = New DevExpress.XtraEditors.SpinEdit()
        Me.teTo = New DevExpress.XtraEditors.TimeEdit()
        Me.rgOCRProcess = New DevExpress.XtraEditors.RadioGroup()
        Me.rgOCRService = New DevExpress.XtraEditors.RadioGroup()
        Me.lblP22 = New DevExpress.XtraEditors.LabelControl()
        Me.lblP21 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlOCR1 = New DevExpress.XtraEditors.PanelControl()
        Me.OCRStatus = New DevExpress.XtraEditors.LabelControl()
        Me.lblOCRMode = New DevExpress.XtraEditors.LabelControl()
        Me.tpBackupRestore = New DevExpress.XtraTab.XtraTabPage()
        Me.lblRbstatus = New DevExpress.XtraEditors.LabelControl()
        Me.pnlOwn = New DevExpress.XtraEditors.PanelControl()
        Me.grpManualBackup = New DevExpress.XtraEditors.GroupControl()
        Me.txtBackupLoc = New DevExpress.XtraEditors.TextEdit()
        Me.btnBrowLoc = New DevExpress.XtraEditors.SimpleButton()
        Me.btnBackup = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.grpSechBackup = New DevExpress.XtraEditors.GroupControl()
        Me.btnIncreCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.btnCancelMain = New DevExpress.XtraEditors.SimpleButton()
        Me.brnIncBackup = New DevExpress.XtraEditors.SimpleButton()
        Me.btnFullbackup = New DevExpress.XtraEditors.SimpleButton()
        Me.txtBackupSchLoc = New DevExpress.XtraEditors.TextEdit()
        Me.lblIncbackup = New DevExpress.XtraEditors.LabelControl()
        Me.btnBrowSche = New DevExpress.XtraEditors.SimpleButton()
        Me.lblFullbackup = New DevExpress.XtraEditors.LabelControl()
        Me.lblMainBackup = New DevExpress.XtraEditors.LabelControl()
        Me.lblIncrBackup = New DevExpress.XtraEditors.LabelControl()
        Me.pnlUser = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl11 = New DevExpress.XtraEditors.PanelControl()
        Me.lblMsg = New DevExpress.XtraEditors.LabelControl()
        Me.lblDBName = New DevExpress.XtraEditors.LabelControl()
        Me.lblDocsName = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.tpRestore = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlRestoremain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlRestoreMesssage = New DevExpress.XtraEditors.PanelControl()
        Me.lblSqlinstallbyus = New DevExpress.XtraEditors.LabelControl()
        Me.grpRestore = New DevExpress.XtraEditors.GroupControl()
        Me.lblRestore = New DevExpress.XtraEditors.LabelControl()
        Me.cmbIncRestoreFile = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbFullRestoreFile = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblRestoreLocation = New DevExpress.XtraEditors.LabelControl()
        Me.btnRestore = New DevExpress.XtraEditors.SimpleButton()
        Me.txtRestoreLocation = New DevExpress.XtraEditors.TextEdit()
        Me.lblRestoreIncrBackup = New DevExpress.XtraEditors.LabelControl()
        Me.btnBrowseLocation = New DevExpress.XtraEditors.SimpleButton()
        Me.lblRestoreFullBackup = New DevExpress.XtraEditors.LabelControl()
        Me.tpAbout = New DevExpress.XtraTab.XtraTabPage()
        Me.grpAbout = New DevExpress.XtraEditors.GroupControl()
        Me.lblAbout = New DevExpress.XtraEditors.LabelControl()
        Me.tpEmailAlerts = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.grpbroadcast = New DevExpress.XtraEditors.GroupControl()
        Me.lblBroadcast = New DevExpress.XtraEditors.LabelControl()
        Me.btnBroadcast = New DevExpress.XtraEditors.SimpleButton()
        Me.txtEmailCheckFreq = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.chkEnableEmailAlerts = New DevExpress.XtraEditors.CheckEdit()
        Me.grpServerEmail = New DevExpress.XtraEditors.GroupControl()
        Me.btnApplyEmailAlert = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.txtExpDocCount = New DevExpress.XtraEditors.TextEdit()
        Me.chkAlertExport = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlertServiceDown = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlertSchdBkpFailure = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlertSchdBkp = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.txtTO = New DevExpress.XtraEditors.TextEdit()
        Me.grpClientEmail = New DevExpress.XtraEditors.GroupControl()
        Me.chkClientSideAlert = New DevExpress.XtraEditors.CheckEdit()
        Me.tpEmailSetup = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl10 = New DevExpress.XtraEditors.PanelControl()
        Me.txtSenderName = New DevExpress.XtraEditors.TextEdit()
        Me.lblSenderName = New DevExpress.XtraEditors.LabelControl()
        Me.lblEmailPort = New DevExpress.XtraEditors.LabelControl()
        Me.txtSender = New DevExpress.XtraEditors.TextEdit()
        Me.lblsenderEmail = New DevExpress.XtraEditors.LabelControl()
        Me.btnSaveSMTP = New DevExpress.XtraEditors.SimpleButton()
        Me.chkEnabledSSL = New DevExpress.XtraEditors.CheckEdit()
        Me.btnTest = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSMTPPwd = New DevExpress.XtraEditors.TextEdit()
        Me.txtSMTPUserName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPortNo = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSMTPName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.tpAuditTrail = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAuditmain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlAuditNote = New DevExpress.XtraEditors.PanelControl()
        Me.lblATNote = New DevExpress.XtraEditors.LabelControl()
        Me.pnlAudit = New DevExpress.XtraEditors.GroupControl()
        Me.btnAuditQuery = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl8 = New DevExpress.XtraEditors.PanelControl()
        Me.cmbAuditUser = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lueUserName = New DevExpress.XtraEditors.LookUpEdit()
        Me.btnAuditBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDocsLocation = New DevExpress.XtraEditors.TextEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpTrailFrom = New DevExpress.XtraEditors.DateEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbEvents = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpTrailto = New DevExpress.XtraEditors.DateEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.tpGroups = New DevExpress.XtraTab.XtraTabPage()
        Me.gdGroup = New DevExpress.XtraGrid.GridControl()
        Me.gvGroup = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gvIndex = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdAddGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.tpADSetting = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlADSetting = New DevExpress.XtraEditors.PanelControl()
        Me.grpEnableAD = New DevExpress.XtraEditors.GroupControl()
        Me.chkEnableAD = New DevExpress.XtraEditors.CheckEdit()
        Me.grpADSetting = New DevExpress.XtraEditors.GroupControl()
        Me.lblADpwdtxt = New DevExpress.XtraEditors.LabelControl()
        Me.lblADUsertxt = New DevExpress.XtraEditors.LabelControl()
        Me.lblADPorttxt = New DevExpress.XtraEditors.LabelControl()
        Me.lblADServertxt = New DevExpress.XtraEditors.LabelControl()
        Me.lblADDomaintxt = New DevExpress.XtraEditors.LabelControl()
        Me.cmdEditADSetting = New DevExpress.XtraEditors.SimpleButton()
        Me.lblADDomain = New DevExpress.XtraEditors.LabelControl()
        Me.lblADServerName = New DevExpress.XtraEditors.LabelControl()
        Me.lblADPort = New DevExpress.XtraEditors.LabelControl()
        Me.lblADUser = New DevExpress.XtraEditors.LabelControl()
        Me.lblADPwd = New DevExpress.XtraEditors.LabelControl()
        Me.pnlLeft = New DevExpress.XtraEditors.PanelControl()
        Me.trvleft = New DevExpress.XtraTreeList.TreeList()
        Me.objects = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.btnLogout = New DevExpress.XtraEditors.SimpleButton()
        Me.lblHelp = New DevExpress.XtraEditors.LabelControl()
        Me.ImageService = New DevExpress.Utils.ImageCollection(Me.components)
        Me.lblBrstatus = New DevExpress.XtraEditors.LabelControl()
        Me.popGuardMenu = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PanelControl13 = New DevExpress.XtraEditors.PanelControl()
        Me.TextEdit3 = New DevExpress.XtraEditors.TextEdit()
        Me.SimpleButton11 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton12 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl14 = New DevExpress.XtraEditors.PanelControl()
        Me.SimpleButton13 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton14 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton15 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton16 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton17 = New DevExpress.XtraEditors.SimpleButton()
        Me.TextEdit4 = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl29 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl30 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl31 = New DevExpress.XtraEditors.LabelControl()
        Me.ImageService1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.bmGuard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlServerManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlServerManager.SuspendLayout()
        CType(Me.pnlright, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlright.SuspendLayout()
        CType(Me.tcServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcServer.SuspendLayout()
        Me.tpService.SuspendLayout()
        CType(Me.GrpService, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpService.SuspendLayout()
        CType(Me.gcServices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvServices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlNetworkNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNetworkNote.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.peInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hlnkLogOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbServerStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbServerStop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOther, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOther.SuspendLayout()
        CType(Me.hlDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRepository.SuspendLayout()
        CType(Me.gcDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcDatabase.SuspendLayout()
        CType(Me.txtDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl9.SuspendLayout()
        CType(Me.gcRExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcRExport.SuspendLayout()
        CType(Me.ceRealtime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcDocLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcDocLoc.SuspendLayout()
        CType(Me.txtRepository.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxOptimization, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxOptimization.SuspendLayout()
        CType(Me.cmbOptInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxOptimize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcExport.SuspendLayout()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnArchive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpUsers.SuspendLayout()
        CType(Me.tcUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcUsers.SuspendLayout()
        Me.tpAllUsers.SuspendLayout()
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpADUsers.SuspendLayout()
        CType(Me.gdADUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvADUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpProfile.SuspendLayout()
        CType(Me.tcProfileProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcProfileProperty.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage3.SuspendLayout()
        CType(Me.gdProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpClient.SuspendLayout()
        CType(Me.gpUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpUser.SuspendLayout()
        CType(Me.gdUserList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUserList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpLicence.SuspendLayout()
        CType(Me.pnlKeys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKeys.SuspendLayout()
        CType(Me.PanelControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl7.SuspendLayout()
        CType(Me.gcLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hplnkPurchase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOCRLiceseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOCRLiceseInfo.SuspendLayout()
        CType(Me.hplnkOCRPurchase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLicenceinfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLicenceinfo.SuspendLayout()
        Me.tpOthers.SuspendLayout()
        CType(Me.chkStartupLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.chkStartupLogin.SuspendLayout()
        CType(Me.grpStartUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStartUp.SuspendLayout()
        CType(Me.rdoExit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStartup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpThemes.SuspendLayout()
        CType(Me.PopupContainerControlThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControlThemes.SuspendLayout()
        CType(Me.gdThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popUpConThemes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcFilePurge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcFilePurge.SuspendLayout()
        CType(Me.grpReIdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReIdx.SuspendLayout()
        CType(Me.lnkIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWatchFolder.SuspendLayout()
        CType(Me.gdSWF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSWF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOCR.SuspendLayout()
        CType(Me.gcSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcSummary.SuspendLayout()
        CType(Me.hleNotmarkedOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hleFailedOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hlePendingOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hleFileOCRed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.ceOCRPDF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.pnlP21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlP21.SuspendLayout()
        CType(Me.teFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spCPU.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.teTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgOCRProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgOCRService.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOCR1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOCR1.SuspendLayout()
        Me.tpBackupRestore.SuspendLayout()
        CType(Me.pnlOwn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOwn.SuspendLayout()
        CType(Me.grpManualBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpManualBackup.SuspendLayout()
        CType(Me.txtBackupLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSechBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSechBackup.SuspendLayout()
        CType(Me.txtBackupSchLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUser.SuspendLayout()
        CType(Me.PanelControl11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl11.SuspendLayout()
        Me.tpRestore.SuspendLayout()
        CType(Me.pnlRestoremain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRestoremain.SuspendLayout()
        CType(Me.pnlRestoreMesssage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRestoreMesssage.SuspendLayout()
        CType(Me.grpRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRestore.SuspendLayout()
        CType(Me.cmbIncRestoreFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFullRestoreFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRestoreLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAbout.SuspendLayout()
        CType(Me.grpAbout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAbout.SuspendLayout()
        Me.tpEmailAlerts.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.grpbroadcast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpbroadcast.SuspendLayout()
        CType(Me.txtEmailCheckFreq.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableEmailAlerts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpServerEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpServerEmail.SuspendLayout()
        CType(Me.txtExpDocCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertServiceDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertSchdBkpFailure.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlertSchdBkp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpClientEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpClientEmail.SuspendLayout()
        CType(Me.chkClientSideAlert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEmailSetup.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl10.SuspendLayout()
        CType(Me.txtSenderName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSender.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnabledSSL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSMTPPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSMTPUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPortNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSMTPName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAuditTrail.SuspendLayout()
        CType(Me.pnlAuditmain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAuditmain.SuspendLayout()
        CType(Me.pnlAuditNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAuditNote.SuspendLayout()
        CType(Me.pnlAudit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAudit.SuspendLayout()
        CType(Me.PanelControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl8.SuspendLayout()
        CType(Me.cmbAuditUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocsLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEvents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailto.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTrailto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpGroups.SuspendLayout()
        CType(Me.gdGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpADSetting.SuspendLayout()
        CType(Me.pnlADSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlADSetting.SuspendLayout()
        CType(Me.grpEnableAD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEnableAD.SuspendLayout()
        CType(Me.chkEnableAD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpADSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpADSetting.SuspendLayout()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLeft.SuspendLayout()
        CType(Me.trvleft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popGuardMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl13.SuspendLayout()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl14.SuspendLayout()
        CType(Me.TextEdit4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageService1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bmGuard
        '
        Me.bmGuard.DockControls.Add(Me.barDockControlTop)
        Me.bmGuard.DockControls.Add(Me.barDockControlBottom)
        Me.bmGuard.DockControls.Add(Me.barDockControlLeft)
        Me.bmGuard.DockControls.Add(Me.barDockControlRight)
        Me.bmGuard.Form = Me
        Me.bmGuard.Images = Me.imgFolder
        Me.bmGuard.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.popOpen, Me.popStartSer, Me.popStopSer, Me.popRestartSer, Me.popExit, Me.popLogOutIn, Me.popHelp})
        Me.bmGuard.MaxItemId = 15
        '
        'imgFolder
        '
        Me.imgFolder.ImageStream = CType(resources.GetObject("imgFolder.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgFolder.Images.SetKeyName(0, "dvServer.png")
        Me.imgFolder.Images.SetKeyName(1, "dvStart.png")
        Me.imgFolder.Images.SetKeyName(10, "connected_clients.png")
        Me.imgFolder.Images.SetKeyName(11, "group_1.png")
        Me.imgFolder.Images.SetKeyName(12, "licensing.png")
        Me.imgFolder.Images.SetKeyName(13, "ocr.png")
        Me.imgFolder.Images.SetKeyName(14, "repository.png")
        Me.imgFolder.Images.SetKeyName(15, "service.png")
        Me.imgFolder.Images.SetKeyName(16, "user.png")
        Me.imgFolder.Images.SetKeyName(17, "email_alert.png")
        Me.imgFolder.Images.SetKeyName(18, "about.png")
        Me.imgFolder.Images.SetKeyName(19, "alert.png")
        Me.imgFolder.Images.SetKeyName(20, "server_watch_folder_16x16.png")
        Me.imgFolder.Images.SetKeyName(21, "Audit_Trial1.png")
        Me.imgFolder.Images.SetKeyName(22, "backup.png")
        Me.imgFolder.Images.SetKeyName(23, "log_out.png")
        Me.imgFolder.Images.SetKeyName(24, "repository.png")
        Me.imgFolder.Images.SetKeyName(25, "audit_trail1.png")
        Me.imgFolder.Images.SetKeyName(26, "email_setup.png")
        Me.imgFolder.Images.SetKeyName(27, "profile_property1.png")
        Me.imgFolder.Images.SetKeyName(28, "service.png")
        Me.imgFolder.Images.SetKeyName(29, "other.png")
        Me.imgFolder.Images.SetKeyName(30, "email.png")
        Me.imgFolder.Images.SetKeyName(31, "emailAlert.jpg")
        Me.imgFolder.Images.SetKeyName(32, "emailSettings.png")
        Me.imgFolder.Images.SetKeyName(33, "about.png")
        Me.imgFolder.Images.SetKeyName(34, "restore_1.png")
        Me.imgFolder.Images.SetKeyName(35, "backup_1.png")
        Me.imgFolder.Images.SetKeyName(36, "activeDirectoryUsers2.png")
        Me.imgFolder.Images.SetKeyName(37, "services.png")
        Me.imgFolder.Images.SetKeyName(38, "play_16.png")
        Me.imgFolder.Images.SetKeyName(39, "stop_16.png")
        Me.imgFolder.Images.SetKeyName(40, "playBlack.png")
        Me.imgFolder.Images.SetKeyName(41, "StopBlack.png")
        Me.imgFolder.Images.SetKeyName(42, "REFRESH.png")
        Me.imgFolder.Images.SetKeyName(43, "help2.png")
        Me.imgFolder.Images.SetKeyName(44, "logout1.png")
        Me.imgFolder.Images.SetKeyName(45, "audit_trail.png")
        Me.imgFolder.Images.SetKeyName(46, "DV_16.png")
        Me.imgFolder.Images.SetKeyName(47, "login_redgreen.png")
        Me.imgFolder.Images.SetKeyName(48, "1280987009_advancedsettings.png")
        Me.imgFolder.Images.SetKeyName(49, "licensinggreen1.png")
        Me.imgFolder.Images.SetKeyName(50, "repository_stackofdocs.png")
        Me.imgFolder.Images.SetKeyName(51, "services (2).png")
        Me.imgFolder.Images.SetKeyName(52, "otherServer.png")
        Me.imgFolder.Images.SetKeyName(53, "StopServices.png")
        '
        'popOpen
        '
        Me.popOpen.Caption = "Open Manager"
        Me.popOpen.Id = 7
        Me.popOpen.Name = "popOpen"
        '
        'popStartSer
        '
        Me.popStartSer.Caption = "Start Server"
        Me.popStartSer.Id = 8
        Me.popStartSer.ImageIndex = 0
        Me.popStartSer.Name = "popStartSer"
        '
        'popStopSer
        '
        Me.popStopSer.Caption = "Stop Server"
        Me.popStopSer.Id = 9
        Me.popStopSer.ImageIndex = 1
        Me.popStopSer.Name = "popStopSer"
        '
        'popRestartSer
        '
        Me.popRestartSer.Caption = "Restart Server"
        Me.popRestartSer.Id = 10
        Me.popRestartSer.ImageIndex = 42
        Me.popRestartSer.Name = "popRestartSer"
        '
        'popExit
        '
        Me.popExit.Caption = "Exit"
        Me.popExit.Id = 12
        Me.popExit.Name = "popExit"
        '
        'popLogOutIn
        '
        Me.popLogOutIn.Caption = "Logout"
        Me.popLogOutIn.Id = 13
        Me.popLogOutIn.ImageIndex = 44
        Me.popLogOutIn.Name = "popLogOutIn"
        '
        'popHelp
        '
        Me.popHelp.Caption = "Help"
        Me.popHelp.Id = 14
        Me.popHelp.ImageIndex = 43
        Me.popHelp.Name = "popHelp"
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "iMaginary"
        '
        'imgFolder1
        '
        Me.imgFolder1.ImageStream = CType(resources.GetObject("imgFolder1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFolder1.TransparentColor = System.Drawing.Color.Transparent
        Me.imgFolder1.Images.SetKeyName(0, "client.ico")
        Me.imgFolder1.Images.SetKeyName(1, "")
        Me.imgFolder1.Images.SetKeyName(2, "")
        Me.imgFolder1.Images.SetKeyName(3, "")
        Me.imgFolder1.Images.SetKeyName(4, "")
        Me.imgFolder1.Images.SetKeyName(5, "")
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Open"
        Me.BarButtonItem1.Id = 6
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'pnlServerManager
        '
        Me.pnlServerManager.Controls.Add(Me.pnlright)
        Me.pnlServerManager.Controls.Add(Me.pnlLeft)
        Me.pnlServerManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlServerManager.Location = New System.Drawing.Point(0, 0)
        Me.pnlServerManager.Name = "pnlServerManager"
        Me.pnlServerManager.Size = New System.Drawing.Size(706, 503)
        Me.pnlServerManager.TabIndex = 5
        '
        'pnlright
        '
        Me.pnlright.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlright.Controls.Add(Me.tcServer)
        Me.pnlright.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlright.Location = New System.Drawing.Point(164, 2)
        Me.pnlright.Name = "pnlright"
        Me.pnlright.Padding = New System.Windows.Forms.Padding(2, 2, 0, 0)
        Me.pnlright.Size = New System.Drawing.Size(540, 499)
        Me.pnlright.TabIndex = 5
        '
        'tcServer
        '
        Me.tcServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcServer.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[True]
        Me.tcServer.Location = New System.Drawing.Point(2, 2)
        Me.tcServer.MultiLine = DevExpress.Utils.DefaultBoolean.[True]
        Me.tcServer.Name = "tcServer"
        Me.tcServer.SelectedTabPage = Me.tpService
        Me.tcServer.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.tcServer.Size = New System.Drawing.Size(538, 497)
        Me.tcServer.TabIndex = 0
        Me.tcServer.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpService, Me.tpRepository, Me.tpUsers, Me.tpProfile, Me.tpClient, Me.tpLicence, Me.tpOthers, Me.tpWatchFolder, Me.tpOCR, Me.tpBackupRestore, Me.tpRestore, Me.tpAbout, Me.tpEmailAlerts, Me.tpEmailSetup, Me.tpAuditTrail, Me.tpGroups, Me.tpADSetting})
        '
        'tpService
        '
        Me.tpService.Controls.Add(Me.GrpService)
        Me.tpService.Controls.Add(Me.pnlNetworkNote)
        Me.tpService.Controls.Add(Me.btnRestartAll)
        Me.tpService.Controls.Add(Me.GroupControl1)
        Me.tpService.Controls.Add(Me.btnStopAll)
        Me.tpService.Controls.Add(Me.btnStartAll)
        Me.tpService.Controls.Add(Me.hlnkLogOut)
        Me.tpService.Controls.Add(Me.pbServerStart)
        Me.tpService.Controls.Add(Me.lblServerlable)
        Me.tpService.Controls.Add(Me.pbServerStop)
        Me.tpService.Controls.Add(Me.grpOther)
        Me.tpService.Name = "tpService"
        Me.tpService.Size = New System.Drawing.Size(530, 489)
        Me.tpService.Tag = "SERVICE"
        Me.tpService.Text = "&Services"
        '
        'GrpService
        '
        Me.GrpService.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GrpService.AppearanceCaption.Options.UseFont = True
        Me.GrpService.Controls.Add(Me.gcServices)
        Me.GrpService.Location = New System.Drawing.Point(15, 65)
        Me.GrpService.Name = "GrpService"
        Me.GrpService.Size = New System.Drawing.Size(500, 208)
        Me.GrpService.TabIndex = 0
        Me.GrpService.TabStop = True
        Me.GrpService.Text = "Services"
        '
        'gcServices
        '
        Me.gcServices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcServices.Location = New System.Drawing.Point(2, 22)
        Me.gcServices.MainView = Me.gvServices
        Me.gcServices.MenuManager = Me.bmGuard
        Me.gcServices.Name = "gcServices"
        Me.gcServices.Size = New System.Drawing.Size(496, 184)
        Me.gcServices.TabIndex = 0
        Me.gcServices.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvServices})
        '
        'gvServices
        '
        Me.gvServices.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvServices.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvServices.GridControl = Me.gcServices
        Me.gvServices.Name = "gvServices"
        Me.gvServices.OptionsCustomization.AllowColumnMoving = False
        Me.gvServices.OptionsCustomization.AllowColumnResizing = False
        Me.gvServices.OptionsCustomization.AllowFilter = False
        Me.gvServices.OptionsCustomization.AllowGroup = False
        Me.gvServices.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvServices.OptionsCustomization.AllowSort = False
        Me.gvServices.OptionsMenu.EnableColumnMenu = False
        Me.gvServices.OptionsMenu.EnableFooterMenu = False
        Me.gvServices.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvServices.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvServices.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvServices.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gvServices.OptionsView.ColumnAutoWidth = False
        Me.gvServices.OptionsView.EnableAppearanceOddRow = True
        Me.gvServices.OptionsView.ShowGroupPanel = False
        Me.gvServices.OptionsView.ShowIndicator = False
        Me.gvServices.OptionsView.ShowVertLines = False
        Me.gvServices.RowHeight = 40
        Me.gvServices.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        '
        'pnlNetworkNote
        '
        Me.pnlNetworkNote.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlNetworkNote.Appearance.Options.UseBackColor = True
        Me.pnlNetworkNote.Controls.Add(Me.PictureEdit1)
        Me.pnlNetworkNote.Controls.Add(Me.LabelControl1)
        Me.pnlNetworkNote.Controls.Add(Me.lblDocsNote)
        Me.pnlNetworkNote.Location = New System.Drawing.Point(15, 292)
        Me.pnlNetworkNote.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlNetworkNote.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlNetworkNote.Name = "pnlNetworkNote"
        Me.pnlNetworkNote.Size = New System.Drawing.Size(500, 25)
        Me.pnlNetworkNote.TabIndex = 47
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = resources.GetObject("PictureEdit1.EditValue")
        Me.PictureEdit1.Location = New System.Drawing.Point(259, 3)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowMenu = False
        Me.PictureEdit1.Size = New System.Drawing.Size(26, 21)
        Me.PictureEdit1.TabIndex = 23
        Me.PictureEdit1.TabStop = True
        Me.PictureEdit1.ToolTipController = Me.ToolTipController1
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 25000
        Me.ToolTipController1.InitialDelay = 100
        Me.ToolTipController1.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Image = CType(resources.GetObject("LabelControl1.Appearance.Image"), System.Drawing.Image)
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseImage = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftTop
        Me.LabelControl1.Location = New System.Drawing.Point(6, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "*Notes:"
        '
        'lblDocsNote
        '
        Me.lblDocsNote.AllowHtmlString = True
        Me.lblDocsNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDocsNote.Appearance.Options.UseBackColor = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()

End Sub


End Class
