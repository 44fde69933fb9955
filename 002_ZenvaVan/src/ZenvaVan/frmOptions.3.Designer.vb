Namespace ZenvaVan
Partial Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.trvOptions = New DevExpress.XtraTreeList.TreeList()
        Me.trvColOptions = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.imglstOption = New DevExpress.Utils.ImageCollection(Me.components)
        Me.pnlTitle = New DevExpress.XtraEditors.PanelControl()
        Me.lblSelectedBar = New DevExpress.XtraEditors.LabelControl()
        Me.lblIcon = New DevExpress.XtraEditors.LabelControl()
        Me.tcOptions = New DevExpress.XtraTab.XtraTabControl()
        Me.tpGeneral = New DevExpress.XtraTab.XtraTabPage()
        Me.btnResetSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.grpDisplay = New DevExpress.XtraEditors.GroupControl()
        Me.PopupContainerControlThemes = New DevExpress.XtraEditors.PopupContainerControl()
        Me.gdThemes = New DevExpress.XtraGrid.GridControl()
        Me.gvThemes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.chkRowColor = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEvenRows = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOddRows = New DevExpress.XtraEditors.CheckEdit()
        Me.lblColor = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.popUpConThemes = New DevExpress.XtraEditors.PopupContainerEdit()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.rdoView = New DevExpress.XtraEditors.RadioGroup()
        Me.lblDefaultView = New DevExpress.XtraEditors.LabelControl()
        Me.grpMSOfficePlugins = New DevExpress.XtraEditors.GroupControl()
        Me.chkWord = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOutlook = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPowerpoint = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExcel = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIntegrateMSOffice = New DevExpress.XtraEditors.CheckEdit()
        Me.grpStartup = New DevExpress.XtraEditors.GroupControl()
        Me.cbxStartDocsvault = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPdfOpen = New DevExpress.XtraEditors.CheckEdit()
        Me.tpGroupUser = New DevExpress.XtraTab.XtraTabPage()
        Me.tcGroupUser = New DevExpress.XtraTab.XtraTabControl()
        Me.tpGroup = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdViewGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.gdGroup = New DevExpress.XtraGrid.GridControl()
        Me.gvGroup = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpUser = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdViewUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddUser = New DevExpress.XtraEditors.SimpleButton()
        Me.gdUser = New DevExpress.XtraGrid.GridControl()
        Me.gvUser = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpTask = New DevExpress.XtraTab.XtraTabPage()
        Me.grpFavouriteTaskUsers = New DevExpress.XtraEditors.GroupControl()
        Me.cbxSysTrayNotification = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.lbMembers = New DevExpress.XtraEditors.ListBoxControl()
        Me.lbUsers = New DevExpress.XtraEditors.ListBoxControl()
        Me.lblFavoriteUsers = New DevExpress.XtraEditors.LabelControl()
        Me.lblSelection = New DevExpress.XtraEditors.LabelControl()
        Me.lblAvailableUsers = New DevExpress.XtraEditors.LabelControl()
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.grpDisplayTask = New DevExpress.XtraEditors.GroupControl()
        Me.cbxPopUpReminders = New DevExpress.XtraEditors.CheckEdit()
        Me.grpFileTasks = New DevExpress.XtraEditors.GroupControl()
        Me.lblAutoTask2 = New DevExpress.XtraEditors.LabelControl()
        Me.spinMarkDone = New DevExpress.XtraEditors.SpinEdit()
        Me.lblAutoTask = New DevExpress.XtraEditors.LabelControl()
        Me.tpProfileProp = New DevExpress.XtraTab.XtraTabPage()
        Me.tcProfileProp = New DevExpress.XtraTab.XtraTabControl()
        Me.tpProfile = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdDeleteProf = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProf = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddProf = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpProperty = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdDelProp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddProp = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProperty = New DevExpress.XtraGrid.GridControl()
        Me.gvProperty = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpCheckInOut = New DevExpress.XtraTab.XtraTabPage()
        Me.grpCheckIn = New DevExpress.XtraEditors.GroupControl()
        Me.chkCheckinSub = New DevExpress.XtraEditors.CheckEdit()
        Me.chkKeepFilesChkOut = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDelFilesChkFold = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNewVer = New DevExpress.XtraEditors.CheckEdit()
        Me.grpCheckOut = New DevExpress.XtraEditors.GroupControl()
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup()
        Me.chkDblClickCheckout = New DevExpress.XtraEditors.CheckEdit()
        Me.chkpdfeditor = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowDlg = New DevExpress.XtraEditors.CheckEdit()
        Me.chkInclFlder = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOpenFile = New DevExpress.XtraEditors.CheckEdit()
        Me.rbtnOpen = New DevExpress.XtraEditors.RadioGroup()
        Me.grpCheckoutLocation = New DevExpress.XtraEditors.GroupControl()
        Me.btnBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.txtChkFld = New DevExpress.XtraEditors.TextEdit()
        Me.tpOthers = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.spnIdleTime = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.chkSysIdle = New DevExpress.XtraEditors.CheckEdit()
        Me.peInfo = New DevExpress.XtraEditors.PictureEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.txtRePwd = New DevExpress.XtraEditors.TextEdit()
        Me.txtpwd = New DevExpress.XtraEditors.TextEdit()
        Me.lblReEnter = New DevExpress.XtraEditors.LabelControl()
        Me.lblenter = New DevExpress.XtraEditors.LabelControl()
        Me.chkUsePwd = New DevExpress.XtraEditors.CheckEdit()
        Me.btnChangePwd = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.btnCustomizeFlag = New DevExpress.XtraEditors.SimpleButton()
        Me.lblFlag = New DevExpress.XtraEditors.LabelControl()
        Me.grpAuditTrail = New DevExpress.XtraEditors.GroupControl()
        Me.btnQuery = New DevExpress.XtraEditors.SimpleButton()
        Me.lblAuditTrail = New DevExpress.XtraEditors.LabelControl()
        Me.grpCDBurning = New DevExpress.XtraEditors.GroupControl()
        Me.cmbCD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cbxVerifyData = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbDVD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblDVD = New DevExpress.XtraEditors.LabelControl()
        Me.lblCD = New DevExpress.XtraEditors.LabelControl()
        Me.cbxDirectBurn = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbDevice = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.tpImport = New DevExpress.XtraTab.XtraTabPage()
        Me.gcCollectFolder = New DevExpress.XtraEditors.GroupControl()
        Me.btncltfldrDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCltFldrAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.btncltfldredit = New DevExpress.XtraEditors.SimpleButton()
        Me.gdCollectFolder = New DevExpress.XtraGrid.GridControl()
        Me.gvCollectFolder = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcDropFolder = New DevExpress.XtraEditors.GroupControl()
        Me.cmbDropLoc = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkDropfolder = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.gcImport = New DevExpress.XtraEditors.GroupControl()
        Me.chkImportKeepSysDate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkImportDeleteSource = New DevExpress.XtraEditors.CheckEdit()
        Me.tpEmailAlerts = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.cmdDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.gdAlert = New DevExpress.XtraGrid.GridControl()
        Me.gvAlert = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblAlert = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.chkTaskEmailAlertOwn = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTaskEmailAlert = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.MCDBurner = New AxMCDBXLib.AxMCDBControl()
        Me.pnlGeneralRight = New DevExpress.XtraEditors.PanelControl()
        CType(Me.trvOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitle.SuspendLayout()
        CType(Me.tcOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcOptions.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        CType(Me.grpDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDisplay.SuspendLayout()
        CType(Me.PopupContainerControlThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControlThemes.SuspendLayout()
        CType(Me.gdThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.chkRowColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEvenRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOddRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.popUpConThemes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.rdoView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMSOfficePlugins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMSOfficePlugins.SuspendLayout()
        CType(Me.chkWord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOutlook.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPowerpoint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExcel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIntegrateMSOffice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStartup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStartup.SuspendLayout()
        CType(Me.cbxStartDocsvault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPdfOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpGroupUser.SuspendLayout()
        CType(Me.tcGroupUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcGroupUser.SuspendLayout()
        Me.tpGroup.SuspendLayout()
        CType(Me.gdGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpUser.SuspendLayout()
        CType(Me.gdUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpTask.SuspendLayout()
        CType(Me.grpFavouriteTaskUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFavouriteTaskUsers.SuspendLayout()
        CType(Me.cbxSysTrayNotification.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDisplayTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDisplayTask.SuspendLayout()
        CType(Me.cbxPopUpReminders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFileTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFileTasks.SuspendLayout()
        CType(Me.spinMarkDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpProfileProp.SuspendLayout()
        CType(Me.tcProfileProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcProfileProp.SuspendLayout()
        Me.tpProfile.SuspendLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpProperty.SuspendLayout()
        CType(Me.gdProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCheckInOut.SuspendLayout()
        CType(Me.grpCheckIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckIn.SuspendLayout()
        CType(Me.chkCheckinSub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKeepFilesChkOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDelFilesChkFold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewVer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCheckOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckOut.SuspendLayout()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDblClickCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkpdfeditor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDlg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInclFlder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpenFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCheckoutLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckoutLocation.SuspendLayout()
        CType(Me.txtChkFld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOthers.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.spnIdleTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSysIdle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.peInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRePwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtpwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUsePwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.grpAuditTrail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuditTrail.SuspendLayout()
        CType(Me.grpCDBurning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCDBurning.SuspendLayout()
        CType(Me.cmbCD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVerifyData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDVD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDirectBurn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDevice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpImport.SuspendLayout()
        CType(Me.gcCollectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcCollectFolder.SuspendLayout()
        CType(Me.gdCollectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCollectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcDropFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcDropFolder.SuspendLayout()
        CType(Me.cmbDropLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDropfolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcImport.SuspendLayout()
        CType(Me.chkImportKeepSysDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportDeleteSource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEmailAlerts.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.gdAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.chkTaskEmailAlertOwn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTaskEmailAlert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlGeneralRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGeneralRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'trvOptions
        '
        Me.trvOptions.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trvOptions.BestFitVisibleOnly = True
        Me.trvOptions.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.trvOptions.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvColOptions})
        Me.trvOptions.ImageIndexFieldName = "TreeListColumn1"
        Me.trvOptions.Location = New System.Drawing.Point(-14, 0)
        Me.trvOptions.Name = "trvOptions"
        Me.trvOptions.BeginUnboundLoad()
        Me.trvOptions.AppendNode(New Object() {"General"}, -1)
        Me.trvOptions.AppendNode(New Object() {"Tasks"}, -1, 1, 1, -1)
        Me.trvOptions.AppendNode(New Object() {"Profiles"}, -1, 2, 2, -1)
        Me.trvOptions.AppendNode(New Object() {"CheckIn/Out"}, -1, 3, 3, -1)
        Me.trvOptions.AppendNode(New Object() {"Others"}, -1, 4, 4, -1)
        Me.trvOptions.AppendNode(New Object() {"Import"}, -1, 5, 5, -1)
        Me.trvOptions.AppendNode(New Object() {"Alerts"}, -1, 6, 6, -1)
        Me.trvOptions.EndUnboundLoad()
        Me.trvOptions.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.trvOptions.OptionsView.ShowButtons = False
        Me.trvOptions.OptionsView.ShowColumns = False
        Me.trvOptions.OptionsView.ShowHorzLines = False
        Me.trvOptions.OptionsView.ShowIndentAsRowStyle = True
        Me.trvOptions.OptionsView.ShowIndicator = False
        Me.trvOptions.OptionsView.ShowVertLines = False
        Me.trvOptions.RowHeight = 55
        Me.trvOptions.SelectImageList = Me.imglstOption
        Me.trvOptions.Size = New System.Drawing.Size(147, 403)
        Me.trvOptions.TabIndex = 0
        Me.trvOptions.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.None
        Me.trvOptions.VertScrollVisibility = DevExpress.XtraTreeList.ScrollVisibility.Never
        '
        'trvColOptions
        '
        Me.trvColOptions.Caption = "TreeListColumn1"
        Me.trvColOptions.FieldName = "TreeListColumn1"
        Me.trvColOptions.MinWidth = 63
        Me.trvColOptions.Name = "trvColOptions"
        Me.trvColOptions.OptionsColumn.AllowEdit = False
        Me.trvColOptions.OptionsColumn.AllowMove = False
        Me.trvColOptions.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.trvColOptions.OptionsColumn.AllowSize = False
        Me.trvColOptions.OptionsColumn.AllowSort = False
        Me.trvColOptions.OptionsColumn.FixedWidth = True
        Me.trvColOptions.OptionsColumn.ReadOnly = True
        Me.trvColOptions.Visible = True
        Me.trvColOptions.VisibleIndex = 0
        Me.trvColOptions.Width = 104
        '
        'imglstOption
        '
        Me.imglstOption.ImageSize = New System.Drawing.Size(42, 42)
        Me.imglstOption.ImageStream = CType(resources.GetObject("imglstOption.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstOption.Images.SetKeyName(0, "General.png")
        Me.imglstOption.Images.SetKeyName(1, "task2.png")
        Me.imglstOption.Images.SetKeyName(2, "profile_big_blue_1.png")
        Me.imglstOption.Images.SetKeyName(3, "Check_In_Out.png")
        Me.imglstOption.Images.SetKeyName(4, "other.png")
        Me.imglstOption.Images.SetKeyName(5, "import-setting.png")
        Me.imglstOption.Images.SetKeyName(6, "emailTaskAlert.png")
        '
        'pnlTitle
        '
        Me.pnlTitle.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.pnlTitle.Appearance.BackColor2 = System.Drawing.Color.WhiteSmoke
        Me.pnlTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlTitle.Appearance.ForeColor = System.Drawing.Color.Black
        Me.pnlTitle.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.pnlTitle.Appearance.Options.UseBackColor = True
        Me.pnlTitle.Appearance.Options.UseFont = True
        Me.pnlTitle.Appearance.Options.UseForeColor = True
        Me.pnlTitle.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTitle.Controls.Add(Me.lblSelectedBar)
        Me.pnlTitle.Controls.Add(Me.lblIcon)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(414, 50)
        Me.pnlTitle.TabIndex = 0
        '
        'lblSelectedBar
        '
        Me.lblSelectedBar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectedBar.Appearance.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedBar.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSelectedBar.Appearance.Options.UseBackColor = True
        Me.lblSelectedBar.Appearance.Options.UseFont = True
        Me.lblSelectedBar.Location = New System.Drawing.Point(52, 16)
        Me.lblSelectedBar.Name = "lblSelectedBar"
        Me.lblSelectedBar.Size = New System.Drawing.Size(59, 18)
        Me.lblSelectedBar.TabIndex = 1
        Me.lblSelectedBar.Text = "General"
        '
        'lblIcon
        '
        Me.lblIcon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Appearance.Options.UseBackColor = True
        Me.lblIcon.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblIcon.Location = New System.Drawing.Point(4, 4)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(42, 42)
        Me.lblIcon.TabIndex = 0
        '
        'tcOptions
        '
        Me.tcOptions.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tcOptions.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tcOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcOptions.Location = New System.Drawing.Point(0, 50)
        Me.tcOptions.Name = "tcOptions"
        Me.tcOptions.SelectedTabPage = Me.tpGeneral
        Me.tcOptions.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.tcOptions.Size = New System.Drawing.Size(414, 356)
        Me.tcOptions.TabIndex = 1
        Me.tcOptions.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGeneral, Me.tpGroupUser, Me.tpTask, Me.tpProfileProp, Me.tpCheckInOut, Me.tpOthers, Me.tpImport, Me.tpEmailAlerts})
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.btnResetSettings)
        Me.tpGeneral.Controls.Add(Me.grpDisplay)
        Me.tpGeneral.Controls.Add(Me.grpMSOfficePlugins)
        Me.tpGeneral.Controls.Add(Me.grpStartup)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(406, 348)
        Me.tpGeneral.Text = "General"
        '
        'btnResetSettings
        '
        Me.btnResetSettings.Location = New System.Drawing.Point(3, 321)
        Me.btnResetSettings.Name = "btnResetSettings"
        Me.btnResetSettings.Size = New System.Drawing.Size(129, 21)
        Me.btnResetSettings.TabIndex = 26
        Me.btnResetSettings.Text = "&Reset Default Settings"
        '
        'grpDisplay
        '
        Me.grpDisplay.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpDisplay.AppearanceCaption.Options.UseFont = True
        Me.grpDisplay.Controls.Add(Me.PopupContainerControlThemes)
        Me.grpDisplay.Controls.Add(Me.PanelControl3)
        Me.grpDisplay.Controls.Add(Me.PanelControl2)
        Me.grpDisplay.Controls.Add(Me.PanelControl1)
        Me.grpDisplay.Location = New System.Drawing.Point(3, 150)
        Me.grpDisplay.Name = "grpDisplay"
        Me.grpDisplay.Size = New System.Drawing.Size(400, 165)
        Me.grpDisplay.TabIndex = 2
        Me.grpDisplay.Text = "Display"
        '
        'PopupContainerControlThemes
        '
        Me.PopupContainerControlThemes.Controls.Add(Me.gdThemes)
        Me.PopupContainerControlThemes.Location = New System.Drawing.Point(257, 160)
        Me.PopupContainerControlThemes.Name = "PopupContainerControlThemes"
        Me.PopupContainerControlThemes.Size = New System.Drawing.Size(200, 250)
        Me.PopupContainerControlThemes.TabIndex = 23
        '
        'gdThemes
        '
        Me.gdThemes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdThemes.Location = New System.Drawing.Point(0, 0)
        Me.gdThemes.MainView = Me.gvThemes
        Me.gdThemes.Name = "gdThemes"
        Me.gdThemes.Size = New System.Drawing.Size(200, 250)
        Me.gdThemes.TabIndex = 0
        Me.gdThemes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvThemes})
        '
        'gvThemes
        '
        Me.gvThemes.GridControl = Me.gdThemes
        Me.gvThemes.Name = "gvThemes"
        Me.gvThemes.OptionsBehavior.Editable = False
        Me.gvThemes.OptionsMenu.EnableColumnMenu = False
        Me.gvThemes.OptionsMenu.EnableFooterMenu = False
        Me.gvThemes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvThemes.OptionsView.ShowColumnHeaders = False
        Me.gvThemes.OptionsView.ShowGroupPanel = False
        Me.gvThemes.OptionsView.ShowHorzLines = False
        Me.gvThemes.OptionsView.ShowIndicator = False
        Me.gvThemes.OptionsView.ShowPreviewLines = False
        Me.gvThemes.OptionsView.ShowVertLines = False
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.chkRowColor)
        Me.PanelControl3.Controls.Add(Me.chkEvenRows)
        Me.PanelControl3.Controls.Add(Me.chkOddRows)
        Me.PanelControl3.Controls.Add(Me.lblColor)
        Me.PanelControl3.Location = New System.Drawing.Point(5, 25)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(390, 63)
        Me.PanelControl3.TabIndex = 0
        '
        'chkRowColor
        '
        Me.chkRowColor.Location = New System.Drawing.Point(8, -2)
        Me.chkRowColor.Name = "chkRowColor"
        Me.chkRowColor.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRowColor.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkRowColor.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRowColor.Properties.AutoHeight = False
        Me.chkRowColor.Properties.Caption = "Use alternate color coding in the file list for easier distinction between conse" & _
            "cutive rows"
        Me.chkRowColor.Size = New System.Drawing.Size(376, 40)
        Me.chkRowColor.TabIndex = 0
        '
        'chkEvenRows
        '
        Me.chkEvenRows.Enabled = False
        Me.chkEvenRows.Location = New System.Drawing.Point(61, 40)
        Me.chkEvenRows.Name = "chkEvenRows"
        Me.chkEvenRows.Properties.Caption = "Even Rows"
        Me.chkEvenRows.Size = New System.Drawing.Size(88, 18)
        Me.chkEvenRows.TabIndex = 1
        '
        'chkOddRows
        '
        Me.chkOddRows.Enabled = False
        Me.chkOddRows.Location = New System.Drawing.Point(154, 40)
        Me.chkOddRows.Name = "chkOddRows"
        Me.chkOddRows.Properties.Caption = "Odd Rows"
        Me.chkOddRows.Size = New System.Drawing.Size(80, 18)
        Me.chkOddRows.TabIndex = 2
        '
        'lblColor
        '
        Me.lblColor.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblColor.Appearance.Options.UseBackColor = True
        Me.lblColor.Location = New System.Drawing.Point(26, 42)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(29, 13)
        Me.lblColor.TabIndex = 2
        Me.lblColor.Text = "Color:"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.popUpConThemes)
        Me.PanelControl2.Controls.Add(Me.Label3)
        Me.PanelControl2.Location = New System.Drawing.Point(5, 93)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(390, 32)
        Me.PanelControl2.TabIndex = 1
        '
        'popUpConThemes
        '
        Me.popUpConThemes.Location = New System.Drawing.Point(55, 6)
        Me.popUpConThemes.Name = "popUpConThemes"
        Me.popUpConThemes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.popUpConThemes.Properties.PopupControl = Me.PopupContainerControlThemes
        Me.popUpConThemes.Size = New System.Drawing.Size(200, 20)
        Me.popUpConThemes.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Appearance.Options.UseTextOptions = True
        Me.Label3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Label3.Location = New System.Drawing.Point(8, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Theme:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.rdoView)
        Me.PanelControl1.Controls.Add(Me.lblDefaultView)
        Me.PanelControl1.Location = New System.Drawing.Point(5, 130)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(390, 30)
        Me.PanelControl1.TabIndex = 2
        '
        'rdoView
        '
        Me.rdoView.Location = New System.Drawing.Point(80, 3)
        Me.rdoView.Name = "rdoView"
        Me.rdoView.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoView.Properties.Appearance.Options.UseBackColor = True
        Me.rdoView.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoView.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Thumbnails"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Details")})
        Me.rdoView.Size = New System.Drawing.Size(190, 25)
        Me.rdoView.TabIndex = 1
        '
        'lblDefaultView
        '
        Me.lblDefaultView.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDefaultView.Appearance.Options.UseBackColor = True
        Me.lblDefaultView.Location = New System.Drawing.Point(8, 9)
        Me.lblDefaultView.Name = "lblDefaultView"
        Me.lblDefaultView.Size = New System.Drawing.Size(64, 13)
        Me.lblDefaultView.TabIndex = 24
        Me.lblDefaultView.Text = "Default View:"
        '
        'grpMSOfficePlugins
        '
        Me.grpMSOfficePlugins.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpMSOfficePlugins.AppearanceCaption.Options.UseFont = True
        Me.grpMSOfficePlugins.Controls.Add(Me.chkWord)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkOutlook)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkPowerpoint)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkExcel)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkIntegrateMSOffice)
        Me.grpMSOfficePlugins.Location = New System.Drawing.Point(3, 56)
        Me.grpMSOfficePlugins.Name = "grpMSOfficePlugins"
        Me.grpMSOfficePlugins.Size = New System.Drawing.Size(400, 90)
        Me.grpMSOfficePlugins.TabIndex = 1
        Me.grpMSOfficePlugins.Text = "MS Office Plugins"
        '
        'chkWord
        '
        Me.chkWord.Enabled = False
        Me.chkWord.Location = New System.Drawing.Point(39, 43)
        Me.chkWord.Name = "chkWord"
        Me.chkWord.Properties.Caption = "MS Word"
        Me.chkWord.Size = New System.Drawing.Size(98, 18)
        Me.chkWord.TabIndex = 1
        '
        'chkOutlook
        '
        Me.chkOutlook.Enabled = False
        Me.chkOutlook.Location = New System.Drawing.Point(39, 68)
        Me.chkOutlook.Name = "chkOutlook"
        Me.chkOutlook.Properties.Caption = "MS Outlook"
        Me.chkOutlook.Size = New System.Drawing.Size(98, 18)
        Me.chkOutlook.TabIndex = 3
        '
        'chkPowerpoint
        '
        Me.chkPowerpoint.Enabled = False
        Me.chkPowerpoint.Location = New System.Drawing.Point(165, 68)
        Me.chkPowerpoint.Name = "chkPowerpoint"
        Me.chkPowerpoint.Properties.Caption = "MS PowerPoint"
        Me.chkPowerpoint.Size = New System.Drawing.Size(98, 18)
        Me.chkPowerpoint.TabIndex = 4
        '
        'chkExcel
        '
        Me.chkExcel.Enabled = False
        Me.chkExcel.Location = New System.Drawing.Point(165, 46)
        Me.chkExcel.Name = "chkExcel"
        Me.chkExcel.Properties.Caption = "MS Excel"
        Me.chkExcel.Size = New System.Drawing.Size(98, 18)
        Me.chkExcel.TabIndex = 2
        '
        'chkIntegrateMSOffice
        '
        Me.chkIntegrateMSOffice.Location = New System.Drawing.Point(8, 23)
        Me.chkIntegrateMSOffice.Name = "chkIntegrateMSOffice"
        Me.chkIntegrateMSOffice.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkIntegrateMSOffice.Properties.Appearance.Options.UseForeColor = True
        Me.chkIntegrateMSOffice.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIntegrateMSOffice.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIntegrateMSOffice.Properties.AutoHeight = False
        Me.chkIntegrateMSOffice.Properties.Caption = "Enable Docsvault plugins for following applications"
        Me.chkIntegrateMSOffice.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.chkIntegrateMSOffice.Size = New System.Drawing.Size(282, 19)
        Me.chkIntegrateMSOffice.TabIndex = 0
        '
        'grpStartup
        '
        Me.grpStartup.Controls.Add(Me.cbxStartDocsvault)
        Me.grpStartup.Controls.Add(Me.chkPdfOpen)
        Me.grpStartup.Location = New System.Drawing.Point(3, 3)
        Me.grpStartup.Name = "grpStartup"
        Me.grpStartup.ShowCaption = False
        Me.grpStartup.Size = New System.Drawing.Size(400, 49)
        Me.grpStartup.TabIndex = 0
        Me.grpStartup.Text = "Startup"
        '
        'cbxStartDocsvault
        '
        Me.cbxStartDocsvault.Location = New System.Drawing.Point(7, 3)
        Me.cbxStartDocsvault.Name = "cbxStartDocsvault"
        Me.cbxStartDocsvault.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cbxStartDocsvault.Properties.Appearance.Options.UseForeColor = True
        Me.cbxStartDocsvault.Properties.Caption = "Start this application on windows startup"
        Me.cbxStartDocsvault.Size = New System.Drawing.Size(244, 18)
        Me.cbxStartDocsvault.TabIndex = 0
        '
        'chkPdfOpen
        '
        Me.chkPdfOpen.Location = New System.Drawing.Point(7, 24)
        Me.chkPdfOpen.Name = "chkPdfOpen"
        Me.chkPdfOpen.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPdfOpen.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPdfOpen.Properties.AutoHeight = False
        Me.chkPdfOpen.Properties.Caption = "Open image and PDF files in Docsvault Preview window"
        Me.chkPdfOpen.Size = New System.Drawing.Size(372, 21)
        Me.chkPdfOpen.TabIndex = 1
        '
        'tpGroupUser
        '
        Me.tpGroupUser.Controls.Add(Me.tcGroupUser)
        Me.tpGroupUser.Name = "tpGroupUser"
        Me.tpGroupUser.PageVisible = False
        Me.tpGroupUser.Size = New System.Drawing.Size(406, 348)
        Me.tpGroupUser.Text = "Group/User"
        '
        'tcGroupUser
        '
        Me.tcGroupUser.Location = New System.Drawing.Point(3, 4)
        Me.tcGroupUser.Name = "tcGroupUser"
        Me.tcGroupUser.SelectedTabPage = Me.tpGroup
        Me.tcGroupUser.Size = New System.Drawing.Size(400, 305)
        Me.tcGroupUser.TabIndex = 0
        Me.tcGroupUser.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGroup, Me.tpUser})
        '
        'tpGroup
        '
        Me.tpGroup.Controls.Add(Me.cmdViewGroup)
        Me.tpGroup.Controls.Add(Me.cmdDeleteGroup)
        Me.tpGroup.Controls.Add(Me.cmdEditGroup)
        Me.tpGroup.Controls.Add(Me.cmdAddGroup)
        Me.tpGroup.Controls.Add(Me.gdGroup)
        Me.tpGroup.Name = "tpGroup"
        Me.tpGroup.Size = New System.Drawing.Size(392, 276)
        Me.tpGroup.Text = "Group"
        '
        'cmdViewGroup
        '
        Me.cmdViewGroup.Location = New System.Drawing.Point(73, 250)
        Me.cmdViewGroup.Name = "cmdViewGroup"
        Me.cmdViewGroup.Size = New System.Drawing.Size(75, 25)
        Me.cmdViewGroup.TabIndex = 16
        Me.cmdViewGroup.Text = "&View"
        '
        'cmdDeleteGroup
        '
        Me.cmdDeleteGroup.Location = New System.Drawing.Point(312, 250)
        Me.cmdDeleteGroup.Name = "cmdDeleteGroup"
        Me.cmdDeleteGroup.Size = New System.Drawing.Size(75, 25)
        Me.cmdDeleteGroup.TabIndex = 15
        Me.cmdDeleteGroup.Text = "&Delete"
        '
        'cmdEditGroup
        '
        Me.cmdEditGroup.Location = New System.Drawing.Point(233, 250)
        Me.cmdEditGroup.Name = "cmdEditGroup"
        Me.cmdEditGroup.Size = New System.Drawing.Size(75, 25)
        Me.cmdEditGroup.TabIndex = 14
        Me.cmdEditGroup.Text = "&Edit"
        '
        'cmdAddGroup
        '
        Me.cmdAddGroup.Location = New System.Drawing.Point(153, 250)
        Me.cmdAddGroup.Name = "cmdAddGroup"
        Me.cmdAddGroup.Size = New System.Drawing.Size(75, 25)
        Me.cmdAddGroup.TabIndex = 13
        Me.cmdAddGroup.Text = "&New"
        '
        'gdGroup
        '
        Me.gdGroup.Location = New System.Drawing.Point(6, 8)
        Me.gdGroup.MainView = Me.gvGroup
        Me.gdGroup.Name = "gdGroup"
        Me.gdGroup.Size = New System.Drawing.Size(379, 238)
        Me.gdGroup.TabIndex = 2
        Me.gdGroup.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroup, Me.GridView1})
        '
        'gvGroup
        '
        Me.gvGroup.GridControl = Me.gdGroup
        Me.gvGroup.Name = "gvGroup"
        Me.gvGroup.OptionsBehavior.Editable = False
        Me.gvGroup.OptionsCustomization.AllowFilter = False
        Me.gvGroup.OptionsMenu.EnableColumnMenu = False
        Me.gvGroup.OptionsMenu.EnableFooterMenu = False
        Me.gvGroup.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvGroup.OptionsNavigation.UseTabKey = False
        Me.gvGroup.OptionsView.ShowGroupPanel = False
        Me.gvGroup.OptionsView.ShowIndicator = False
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.gdGroup
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsNavigation.UseTabKey = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'tpUser
        '
        Me.tpUser.Controls.Add(Me.cmdViewUser)
        Me.tpUser.Controls.Add(Me.cmdDeleteUser)
        Me.tpUser.Controls.Add(Me.cmdEditUser)
        Me.tpUser.Controls.Add(Me.cmdAddUser)
        Me.tpUser.Controls.Add(Me.gdUser)
        Me.tpUser.Name = "tpUser"
        Me.tpUser.Size = New System.Drawing.Size(392, 276)
        Me.tpUser.Text = "User"
        '
        'cmdViewUser
        '
        Me.cmdViewUser.Location = New System.Drawing.Point(73, 250)
        Me.cmdViewUser.Name = "cmdViewUser"
        Me.cmdViewUser.Size = New System.Drawing.Size(75, 25)
        Me.cmdViewUser.TabIndex = 21
        Me.cmdViewUser.Text = "&View"
        '
        'cmdDeleteUser
        '
        Me.cmdDeleteUser.Location = New System.Drawing.Point(312, 250)
        Me.cmdDeleteUser.Name = "cmdDeleteUser"
        Me.cmdDeleteUser.Size = New System.Drawing.Size(75, 25)
        Me.cmdDeleteUser.TabIndex = 19
        Me.cmdDeleteUser.Text = "&Delete"
        '
        'cmdEditUser
        '
        Me.cmdEditUser.Location = New System.Drawing.Point(233, 250)
        Me.cmdEditUser.Name = "cmdEditUser"
        Me.cmdEditUser.Size = New System.Drawing.Size(75, 25)
        Me.cmdEditUser.TabIndex = 18
        Me.cmdEditUser.Text = "&Edit"
        '
        'cmdAddUser
        '
        Me.cmdAddUser.Location = New System.Drawing.Point(153, 250)
        Me.cmdAddUser.Name = "cmdAddUser"
        Me.cmdAddUser.Size = New System.Drawing.Size(75, 25)
        Me.cmdAddUser.TabIndex = 17
        Me.cmdAddUser.Text = "&New"
        '
        'gdUser
        '
        Me.gdUser.Location = New System.Drawing.Point(6, 8)
        Me.gdUser.MainView = Me.gvUser
        Me.gdUser.Name = "gdUser"
        Me.gdUser.Size = New System.Drawing.Size(379, 238)
        Me.gdUser.TabIndex = 16
        Me.gdUser.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUser})
        '
        'gvUser
        '
        Me.gvUser.GridControl = Me.gdUser
        Me.gvUser.Name = "gvUser"
        Me.gvUser.OptionsBehavior.Editable = False
        Me.gvUser.OptionsCustomization.AllowFilter = False
        Me.gvUser.OptionsMenu.EnableColumnMenu = False
        Me.gvUser.OptionsMenu.EnableFooterMenu = False
        Me.gvUser.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvUser.OptionsNavigation.UseTabKey = False
        Me.gvUser.OptionsView.ShowGroupPanel = False
        Me.gvUser.OptionsView.ShowIndicator = False
        '
        'tpTask
        '
        Me.tpTask.Controls.Add(Me.grpFavouriteTaskUsers)
        Me.tpTask.Controls.Add(Me.grpDisplayTask)
        Me.tpTask.Controls.Add(Me.grpFileTasks)
        Me.tpTask.Name = "tpTask"
        Me.tpTask.Size = New System.Drawing.Size(406, 348)
        Me.tpTask.Text = "Tasks"
        '
        'grpFavouriteTaskUsers
        '
        Me.grpFavouriteTaskUsers.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpFavouriteTaskUsers.AppearanceCaption.Options.UseFont = True
        Me.grpFavouriteTaskUsers.Controls.Add(Me.cbxSysTrayNotification)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.LabelControl3)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lbMembers)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lbUsers)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lblFavoriteUsers)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lblSelection)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lblAvailableUsers)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.cmdRemove)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.cmdAdd)
        Me.grpFavouriteTaskUsers.Location = New System.Drawing.Point(3, 309)
        Me.grpFavouriteTaskUsers.Name = "grpFavouriteTaskUsers"
        Me.grpFavouriteTaskUsers.Size = New System.Drawing.Size(400, 36)
        Me.grpFavouriteTaskUsers.TabIndex = 13
        Me.grpFavouriteTaskUsers.Text = "Favorite Task Users"
        Me.grpFavouriteTaskUsers.Visible = False
        '
        'cbxSysTrayNotification
        '
        Me.cbxSysTrayNotification.Location = New System.Drawing.Point(7, 225)
        Me.cbxSysTrayNotification.Name = "cbxSysTrayNotification"
        Me.cbxSysTrayNotification.Properties.Caption = "Do not display system tray notifications for new tasks, notes and events"
        Me.cbxSysTrayNotification.Size = New System.Drawing.Size(368, 18)
        Me.cbxSysTrayNotification.TabIndex = 1
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl3.Location = New System.Drawing.Point(5, 193)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(386, 26)
        Me.LabelControl3.TabIndex = 14
        Me.LabelControl3.Text = "Note: You can send email alerts for task activities from the 'Alerts' tab of this " & _
            "options form."
        '
        'lbMembers
        '
        Me.lbMembers.ItemHeight = 16
        Me.lbMembers.Location = New System.Drawing.Point(220, 68)
        Me.lbMembers.Name = "lbMembers"
        Me.lbMembers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbMembers.Size = New System.Drawing.Size(175, 120)
        Me.lbMembers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbMembers.TabIndex = 6
        '
        'lbUsers
        '
        Me.lbUsers.ItemHeight = 16
        Me.lbUsers.Location = New System.Drawing.Point(5, 68)
        Me.lbUsers.Name = "lbUsers"
        Me.lbUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbUsers.Size = New System.Drawing.Size(168, 120)
        Me.lbUsers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbUsers.TabIndex = 3
        '
        'lblFavoriteUsers
        '
        Me.lblFavoriteUsers.Location = New System.Drawing.Point(220, 52)
        Me.lblFavoriteUsers.Name = "lblFavoriteUsers"
        Me.lblFavoriteUsers.Size = New System.Drawing.Size(74, 13)
        Me.lblFavoriteUsers.TabIndex = 16
        Me.lblFavoriteUsers.Text = "Favorite Users:"
        '
        'lblSelection
        '
        Me.lblSelection.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblSelection.Location = New System.Drawing.Point(9, 24)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(375, 26)
        Me.lblSelection.TabIndex = 17
        Me.lblSelection.Text = "Select the users to whom you assign tasks frequently and add them to the  favorit" & _
            "es list:"
        '
        'lblAvailableUsers
        '
        Me.lblAvailableUsers.Location = New System.Drawing.Point(7, 52)
        Me.lblAvailableUsers.Name = "lblAvailableUsers"
        Me.lblAvailableUsers.Size = New System.Drawing.Size(77, 13)
        Me.lblAvailableUsers.TabIndex = 15
        Me.lblAvailableUsers.Text = "Available Users:"
        '
        'cmdRemove
        '
        Me.cmdRemove.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.Appearance.Options.UseFont = True
        Me.cmdRemove.Location = New System.Drawing.Point(179, 132)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(35, 19)
        Me.cmdRemove.TabIndex = 5
        Me.cmdRemove.Text = "<"
        '
        'cmdAdd
        '
        Me.cmdAdd.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.Appearance.Options.UseFont = True
        Me.cmdAdd.Location = New System.Drawing.Point(179, 100)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(35, 19)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = ">"
        '
        'grpDisplayTask
        '
        Me.grpDisplayTask.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpDisplayTask.AppearanceCaption.Options.UseFont = True
        Me.grpDisplayTask.Controls.Add(Me.cbxPopUpReminders)
        Me.grpDisplayTask.Location = New System.Drawing.Point(3, 3)
        Me.grpDisplayTask.Name = "grpDisplayTask"
        Me.grpDisplayTask.Size = New System.Drawing.Size(400, 63)
        Me.grpDisplayTask.TabIndex = 11
        Me.grpDisplayTask.Text = "Display"
        '
        'cbxPopUpReminders
        '
        Me.cbxPopUpReminders.Location = New System.Drawing.Point(7, 34)
        Me.cbxPopUpReminders.Name = "cbxPopUpReminders"
        Me.cbxPopUpReminders.Properties.Caption = "Do not display pop-up reminders"
        Me.cbxPopUpReminders.Size = New System.Drawing.Size(272, 18)
        Me.cbxPopUpReminders.TabIndex = 0
        '
        'grpFileTasks
        '
        Me.grpFileTasks.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpFileTasks.AppearanceCaption.Options.UseFont = True
        Me.grpFileTasks.Controls.Add(Me.lblAutoTask2)
        Me.grpFileTasks.Controls.Add(Me.spinMarkDone)
        Me.grpFileTasks.Controls.Add(Me.lblAutoTask)
        Me.grpFileTasks.Location = New System.Drawing.Point(3, 70)
        Me.grpFileTasks.Name = "grpFileTasks"
        Me.grpFileTasks.Size = New System.Drawing.Size(400, 48)
        Me.grpFileTasks.TabIndex = 12
        Me.grpFileTasks.Text = "File Tasks"
        '
        'lblAutoTask2
        '
        Me.lblAutoTask2.Appearance.Options.UseTextOptions = True
        Me.lblAutoTask2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblAutoTask2.Location = New System.Drawing.Point(210, 28)
        Me.lblAutoTask2.Name = "lblAutoTask2"
        Me.lblAutoTask2.Size = New System.Drawing.Size(144, 13)
        Me.lblAutoTask2.TabIndex = 13
        Me.lblAutoTask2.Text = "days of being marked as done"
        '
        'spinMarkDone
        '
        Me.spinMarkDone.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spinMarkDone.Location = New System.Drawing.Point(164, 24)
        Me.spinMarkDone.Name = "spinMarkDone"
        Me.spinMarkDone.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spinMarkDone.Properties.IsFloatValue = False
        Me.spinMarkDone.Properties.Mask.EditMask = "N00"
        Me.spinMarkDone.Properties.MaxValue = New Decimal(New Integer() {31, 0, 0, 0})
        Me.spinMarkDone.Properties.ValidateOnEnterKey = True
        Me.spinMarkDone.Size = New System.Drawing.Size(41, 20)
        Me.spinMarkDone.TabIndex = 2
        '
        'lblAutoTask
        '
        Me.lblAutoTask.Location = New System.Drawing.Point(9, 28)
        Me.lblAutoTask.Name = "lblAutoTask"
        Me.lblAutoTask.Size = New System.Drawing.Size(156, 13)
        Me.lblAutoTask.TabIndex = 11
        Me.lblAutoTask.Text = "Automatically file old tasks after "
        '
        'tpProfileProp
        '
        Me.tpProfileProp.Controls.Add(Me.tcProfileProp)
        Me.tpProfileProp.Name = "tpProfileProp"
        Me.tpProfileProp.Size = New System.Drawing.Size(406, 348)
        Me.tpProfileProp.Text = "Profile/Indexes"
        '
        'tcProfileProp
        '
        Me.tcProfileProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tcProfileProp.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tcProfileProp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcProfileProp.Location = New System.Drawing.Point(0, 0)
        Me.tcProfileProp.Name = "tcProfileProp"
        Me.tcProfileProp.SelectedTabPage = Me.tpProfile
        Me.tcProfileProp.Size = New System.Drawing.Size(406, 348)
        Me.tcProfileProp.TabIndex = 6
        Me.tcProfileProp.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpProfile, Me.tpProperty})
        '
        'tpProfile
        '
        Me.tpProfile.Controls.Add(Me.cmdDeleteProf)
        Me.tpProfile.Controls.Add(Me.cmdEditProf)
        Me.tpProfile.Controls.Add(Me.cmdAddProf)
        Me.tpProfile.Controls.Add(Me.gdProfile)
        Me.tpProfile.Name = "tpProfile"
        Me.tpProfile.Size = New System.Drawing.Size(398, 319)
        Me.tpProfile.Text = "Profiles"
        '
        'cmdDeleteProf
        '
        Me.cmdDeleteProf.Location = New System.Drawing.Point(322, 295)
        Me.cmdDeleteProf.Name = "cmdDeleteProf"
        Me.cmdDeleteProf.Size = New System.Drawing.Size(75, 21)
        Me.cmdDeleteProf.TabIndex = 3
        Me.cmdDeleteProf.Text = "&Delete"
        '
        'cmdEditProf
        '
        Me.cmdEditProf.Location = New System.Drawing.Point(244, 295)
        Me.cmdEditProf.Name = "cmdEditProf"
        Me.cmdEditProf.Size = New System.Drawing.Size(75, 21)
        Me.cmdEditProf.TabIndex = 2
        Me.cmdEditProf.Text = "&Edit"
        '
        'cmdAddProf
        '
        Me.cmdAddProf.Location = New System.Drawing.Point(165, 295)
        Me.cmdAddProf.Name = "cmdAddProf"
        Me.cmdAddProf.Size = New System.Drawing.Size(75, 21)
        Me.cmdAddProf.TabIndex = 1
        Me.cmdAddProf.Text = "&New"
        '
        'gdProfile
        '
        Me.gdProfile.Location = New System.Drawing.Point(3, 8)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(394, 282)
        Me.gdProfile.TabIndex = 0
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsBehavior.Editable = False
        Me.gvProfile.OptionsCustomization.AllowFilter = False
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfile.OptionsNavigation.UseTabKey = False
        Me.gvProfile.OptionsSelection.MultiSelect = True
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'tpProperty
        '
        Me.tpProperty.Controls.Add(Me.cmdDelProp)
        Me.tpProperty.Controls.Add(Me.cmdEditProp)
        Me.tpProperty.Controls.Add(Me.cmdAddProp)
        Me.tpProperty.Controls.Add(Me.gdProperty)
        Me.tpProperty.Name = "tpProperty"
        Me.tpProperty.Size = New System.Drawing.Size(398, 319)
        Me.tpProperty.Text = "Indexes"
        '
        'cmdDelProp
        '
        Me.cmdDelProp.Location = New System.Drawing.Point(322, 295)
        Me.cmdDelProp.Name = "cmdDelProp"
        Me.cmdDelProp.Size = New System.Drawing.Size(75, 21)
        Me.cmdDelProp.TabIndex = 7
        Me.cmdDelProp.Text = "&Delete"
        '
        'cmdEditProp
        '
        Me.cmdEditProp.Location = New System.Drawing.Point(244, 295)
        Me.cmdEditProp.Name = "cmdEditProp"
        Me.cmdEditProp.Size = New System.Drawing.Size(75, 21)
        Me.cmdEditProp.TabIndex = 6
        Me.cmdEditProp.Text = "&Edit"
        '
        'cmdAddProp
        '
        Me.cmdAddProp.Location = New System.Drawing.Point(165, 295)
        Me.cmdAddProp.Name = "cmdAddProp"
        Me.cmdAddProp.Size = New System.Drawing.Size(75, 21)
        Me.cmdAddProp.TabIndex = 5
        Me.cmdAddProp.Text = "&New"
        '
        'gdProperty
        '
        Me.gdProperty.Location = New System.Drawing.Point(3, 8)
        Me.gdProperty.MainView = Me.gvProperty
        Me.gdProperty.Name = "gdProperty"
        Me.gdProperty.Size = New System.Drawing.Size(394, 282)
        Me.gdProperty.TabIndex = 4
        Me.gdProperty.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProperty})
        '
        'gvProperty
        '
        Me.gvProperty.GridControl = Me.gdProperty
        Me.gvProperty.Name = "gvProperty"
        Me.gvProperty.OptionsBehavior.Editable = False
        Me.gvProperty.OptionsCustomization.AllowFilter = False
        Me.gvProperty.OptionsMenu.EnableColumnMenu = False
        Me.gvProperty.OptionsMenu.EnableFooterMenu = False
        Me.gvProperty.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProperty.OptionsNavigation.UseTabKey = False
        Me.gvProperty.OptionsSelection.MultiSelect = True
        Me.gvProperty.OptionsView.ShowGroupPanel = False
        Me.gvProperty.OptionsView.ShowIndicator = False
        '
        'tpCheckInOut
        '
        Me.tpCheckInOut.Controls.Add(Me.grpCheckIn)
        Me.tpCheckInOut.Controls.Add(Me.grpCheckOut)
        Me.tpCheckInOut.Controls.Add(Me.grpCheckoutLocation)
        Me.tpCheckInOut.Name = "tpCheckInOut"
        Me.tpCheckInOut.Size = New System.Drawing.Size(406, 348)
        Me.tpCheckInOut.Text = "CheckIn/Out"
        '
        'grpCheckIn
        '
        Me.grpCheckIn.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpCheckIn.AppearanceCaption.Options.UseFont = True
        Me.grpCheckIn.Controls.Add(Me.chkCheckinSub)
        Me.grpCheckIn.Controls.Add(Me.chkKeepFilesChkOut)
        Me.grpCheckIn.Controls.Add(Me.chkDelFilesChkFold)
        Me.grpCheckIn.Controls.Add(Me.chkNewVer)
        Me.grpCheckIn.Location = New System.Drawing.Point(3, 233)
        Me.grpCheckIn.Name = "grpCheckIn"
        Me.grpCheckIn.Size = New System.Drawing.Size(400, 112)
        Me.grpCheckIn.TabIndex = 2
        Me.grpCheckIn.Text = "Check In: Use following settings as check in defaults"
        '
        'chkCheckinSub
        '
        Me.chkCheckinSub.Location = New System.Drawing.Point(8, 21)
        Me.chkCheckinSub.Name = "chkCheckinSub"
        Me.chkCheckinSub.Properties.Caption = "Include subfolders and files when checking in folders"
        Me.chkCheckinSub.Size = New System.Drawing.Size(360, 18)
        Me.chkCheckinSub.TabIndex = 2
        '
        'chkKeepFilesChkOut
        '
        Me.chkKeepFilesChkOut.Location = New System.Drawing.Point(8, 87)
        Me.chkKeepFilesChkOut.Name = "chkKeepFilesChkOut"
        Me.chkKeepFilesChkOut.Properties.Appearance.Options.UseTextOptions = True
        Me.chkKeepFilesChkOut.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkKeepFilesChkOut.Properties.AutoHeight = False
        Me.chkKeepFilesChkOut.Properties.Caption = "Keep files checked out (updates file to repository without checking them in)"
        Me.chkKeepFilesChkOut.Size = New System.Drawing.Size(388, 24)
        Me.chkKeepFilesChkOut.TabIndex = 5
        '
        'chkDelFilesChkFold
        '
        Me.chkDelFilesChkFold.Location = New System.Drawing.Point(8, 66)
        Me.chkDelFilesChkFold.Name = "chkDelFilesChkFold"
        Me.chkDelFilesChkFold.Properties.Caption = "Delete files from check out folder after checking them in"
        Me.chkDelFilesChkFold.Size = New System.Drawing.Size(360, 18)
        Me.chkDelFilesChkFold.TabIndex = 4
        '
        'chkNewVer
        '
        Me.chkNewVer.Location = New System.Drawing.Point(8, 44)
        Me.chkNewVer.Name = "chkNewVer"
        Me.chkNewVer.Properties.Caption = "Create new version upon check in"
        Me.chkNewVer.Size = New System.Drawing.Size(360, 18)
        Me.chkNewVer.TabIndex = 3
        '
        'grpCheckOut
        '
        Me.grpCheckOut.Appearance.ForeColor = System.Drawing.Color.Black
        Me.grpCheckOut.Appearance.Options.UseForeColor = True
        Me.grpCheckOut.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpCheckOut.AppearanceCaption.Options.UseFont = True
        Me.grpCheckOut.Controls.Add(Me.rdoOption)
        Me.grpCheckOut.Controls.Add(Me.chkDblClickCheckout)
        Me.grpCheckOut.Controls.Add(Me.chkpdfeditor)
        Me.grpCheckOut.Controls.Add(Me.chkShowDlg)
        Me.grpCheckOut.Controls.Add(Me.chkInclFlder)
        Me.grpCheckOut.Controls.Add(Me.chkOpenFile)
        Me.grpCheckOut.Controls.Add(Me.rbtnOpen)
        Me.grpCheckOut.Location = New System.Drawing.Point(3, 58)
        Me.grpCheckOut.Name = "grpCheckOut"
        Me.grpCheckOut.Size = New System.Drawing.Size(400, 171)
        Me.grpCheckOut.TabIndex = 1
        Me.grpCheckOut.Text = "Check Out: Use following settings as check out defaults"
        '
        'rdoOption
        '
        Me.rdoOption.Enabled = False
        Me.rdoOption.Location = New System.Drawing.Point(33, 146)
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Open file for view only"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Checkout file for editing")})
        Me.rdoOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoOption.Size = New System.Drawing.Size(327, 21)
        Me.rdoOption.TabIndex = 50
        '
        'chkDblClickCheckout
        '
        Me.chkDblClickCheckout.Location = New System.Drawing.Point(8, 127)
        Me.chkDblClickCheckout.Name = "chkDblClickCheckout"
        Me.chkDblClickCheckout.Properties.Caption = "Perform the following action on double clicking a file without prompting"
        Me.chkDblClickCheckout.Size = New System.Drawing.Size(368, 18)
        Me.chkDblClickCheckout.TabIndex = 6
        '
        'chkpdfeditor
        '
        Me.chkpdfeditor.Enabled = False
        Me.chkpdfeditor.Location = New System.Drawing.Point(32, 72)
        Me.chkpdfeditor.Name = "chkpdfeditor"
        Me.chkpdfeditor.Properties.Caption = "Open pdf files in Docsvault PDF Editor"
        Me.chkpdfeditor.Size = New System.Drawing.Size(208, 18)
        Me.chkpdfeditor.TabIndex = 3
        '
        'chkShowDlg
        '
        Me.chkShowDlg.Location = New System.Drawing.Point(8, 90)
        Me.chkShowDlg.Name = "chkShowDlg"
        Me.chkShowDlg.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowDlg.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkShowDlg.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowDlg.Properties.AutoHeight = False
        Me.chkShowDlg.Properties.Caption = "Do not show the check out dialog box upon check out operation. Instead use the a" & _
            "bove default settings to execute check outs."
        Me.chkShowDlg.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkShowDlg.Size = New System.Drawing.Size(368, 35)
        Me.chkShowDlg.TabIndex = 4
        '
        'chkInclFlder
        '
        Me.chkInclFlder.Location = New System.Drawing.Point(8, 27)
        Me.chkInclFlder.Name = "chkInclFlder"
        Me.chkInclFlder.Properties.Caption = "Include subfolders and files when checking out folders"
        Me.chkInclFlder.Size = New System.Drawing.Size(360, 18)
        Me.chkInclFlder.TabIndex = 1
        '
        'chkOpenFile
        '
        Me.chkOpenFile.Location = New System.Drawing.Point(8, 52)
        Me.chkOpenFile.Name = "chkOpenFile"
        Me.chkOpenFile.Properties.Caption = "Open file in:"
        Me.chkOpenFile.Size = New System.Drawing.Size(80, 18)
        Me.chkOpenFile.TabIndex = 2
        '
        'rbtnOpen
        '
        Me.rbtnOpen.Enabled = False
        Me.rbtnOpen.Location = New System.Drawing.Point(104, 51)
        Me.rbtnOpen.Name = "rbtnOpen"
        Me.rbtnOpen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnOpen.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnOpen.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnOpen.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Associated application"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Choose from list")})
        Me.rbtnOpen.Size = New System.Drawing.Size(272, 24)
        Me.rbtnOpen.TabIndex = 3
        '
        'grpCheckoutLocation
        '
        Me.grpCheckoutLocation.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpCheckoutLocation.AppearanceCaption.Options.UseFont = True
        Me.grpCheckoutLocation.Controls.Add(Me.btnBrowse)
        Me.grpCheckoutLocation.Controls.Add(Me.txtChkFld)
        Me.grpCheckoutLocation.Location = New System.Drawing.Point(3, 3)
        Me.grpCheckoutLocation.Name = "grpCheckoutLocation"
        Me.grpCheckoutLocation.Size = New System.Drawing.Size(400, 51)
        Me.grpCheckoutLocation.TabIndex = 0
        Me.grpCheckoutLocation.Text = "Check Out Location"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(364, 26)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 21)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "..."
        '
        'txtChkFld
        '
        Me.txtChkFld.EditValue = ""
        Me.txtChkFld.Location = New System.Drawing.Point(8, 26)
        Me.txtChkFld.Name = "txtChkFld"
        Me.txtChkFld.Properties.ReadOnly = True
        Me.txtChkFld.Size = New System.Drawing.Size(352, 20)
        Me.txtChkFld.TabIndex = 1
        '
        'tpOthers
        '
        Me.tpOthers.Controls.Add(Me.GroupControl4)
        Me.tpOthers.Controls.Add(Me.GroupControl1)
        Me.tpOthers.Controls.Add(Me.grpAuditTrail)
        Me.tpOthers.Controls.Add(Me.grpCDBurning)
        Me.tpOthers.Name = "tpOthers"
        Me.tpOthers.Size = New System.Drawing.Size(406, 348)
        Me.tpOthers.Text = "Others"
        '
        'GroupControl4
        '
        Me.GroupControl4.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl4.AppearanceCaption.Options.UseFont = True
        Me.GroupControl4.Controls.Add(Me.spnIdleTime)
        Me.GroupControl4.Controls.Add(Me.LabelControl7)
        Me.GroupControl4.Controls.Add(Me.LabelControl6)
        Me.GroupControl4.Controls.Add(Me.chkSysIdle)
        Me.GroupControl4.Controls.Add(Me.peInfo)
        Me.GroupControl4.Controls.Add(Me.txtRePwd)
        Me.GroupControl4.Controls.Add(Me.txtpwd)
        Me.GroupControl4.Controls.Add(Me.lblReEnter)
        Me.GroupControl4.Controls.Add(Me.lblenter)
        Me.GroupControl4.Controls.Add(Me.chkUsePwd)
        Me.GroupControl4.Controls.Add(Me.btnChangePwd)
        Me.GroupControl4.Location = New System.Drawing.Point(2, 229)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Size = New System.Drawing.Size(400, 117)
        Me.GroupControl4.TabIndex = 3
        Me.GroupControl4.Text = "Password Protection Options"
        '
        'spnIdleTime
        '
        Me.spnIdleTime.EditValue = New Decimal(New Integer() {15, 0, 0, 0})
        Me.spnIdleTime.Location = New System.Drawing.Point(286, 73)
        Me.spnIdleTime.Name = "spnIdleTime"
        Me.spnIdleTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnIdleTime.Properties.IsFloatValue = False
        Me.spnIdleTime.Properties.Mask.EditMask = "N00"
        Me.spnIdleTime.Properties.MaxValue = New Decimal(New Integer() {120, 0, 0, 0})
        Me.spnIdleTime.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnIdleTime.Properties.ValidateOnEnterKey = True
        Me.spnIdleTime.Size = New System.Drawing.Size(38, 20)
        Me.spnIdleTime.TabIndex = 5
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(329, 76)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(25, 13)
        Me.LabelControl7.TabIndex = 6
        Me.LabelControl7.Text = "mins."
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(24, 97)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(146, 13)
        Me.LabelControl6.TabIndex = 11
        Me.LabelControl6.Text = "Read this security information "
        '
        'chkSysIdle
        '
        Me.chkSysIdle.Location = New System.Drawing.Point(29, 74)
        Me.chkSysIdle.Name = "chkSysIdle"
        Me.chkSysIdle.Properties.Caption = "Log out automatically after the system is idle for "
        Me.chkSysIdle.Size = New System.Drawing.Size(263, 18)
        Me.chkSysIdle.TabIndex = 4
        '
        'peInfo
        '
        Me.peInfo.EditValue = resources.GetObject("peInfo.EditValue")
        Me.peInfo.Location = New System.Drawing.Point(174, 93)
        Me.peInfo.Name = "peInfo"
        Me.peInfo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peInfo.Properties.Appearance.Options.UseBackColor = True
        Me.peInfo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peInfo.Properties.ShowMenu = False
        Me.peInfo.Size = New System.Drawing.Size(20, 20)
        Me.peInfo.TabIndex = 6
        Me.peInfo.ToolTip = resources.GetString("peInfo.ToolTip")
        Me.peInfo.ToolTipController = Me.ToolTipController1
        Me.peInfo.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.peInfo.ToolTipTitle = "Security Information"
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 30000
        Me.ToolTipController1.InitialDelay = 100
        Me.ToolTipController1.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
        '
        'txtRePwd
        '
        Me.txtRePwd.EditValue = ""
        Me.txtRePwd.Location = New System.Drawing.Point(223, 46)
        Me.txtRePwd.Name = "txtRePwd"
        Me.txtRePwd.Properties.MaxLength = 30
        Me.txtRePwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtRePwd.Size = New System.Drawing.Size(91, 20)
        Me.txtRePwd.TabIndex = 2
        '
        'txtpwd
        '
        Me.txtpwd.EditValue = ""
        Me.txtpwd.Location = New System.Drawing.Point(75, 46)
        Me.txtpwd.Name = "txtpwd"
        Me.txtpwd.Properties.MaxLength = 30
        Me.txtpwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpwd.Size = New System.Drawing.Size(91, 20)
        Me.txtpwd.TabIndex = 1
        '
        'lblReEnter
        '
        Me.lblReEnter.Location = New System.Drawing.Point(173, 50)
        Me.lblReEnter.Name = "lblReEnter"
        Me.lblReEnter.Size = New System.Drawing.Size(50, 13)
        Me.lblReEnter.TabIndex = 7
        Me.lblReEnter.Text = "Re-enter: "
        '
        'lblenter
        '
        Me.lblenter.Location = New System.Drawing.Point(22, 50)
        Me.lblenter.Name = "lblenter"
        Me.lblenter.Size = New System.Drawing.Size(50, 13)
        Me.lblenter.TabIndex = 6
        Me.lblenter.Text = "Password:"
        '
        'chkUsePwd
        '
        Me.chkUsePwd.Location = New System.Drawing.Point(8, 25)
        Me.chkUsePwd.Name = "chkUsePwd"
        Me.chkUsePwd.Properties.Caption = "Use password to open Docsvault "
        Me.chkUsePwd.Size = New System.Drawing.Size(257, 18)
        Me.chkUsePwd.TabIndex = 0
        '
        'btnChangePwd
        '
        Me.btnChangePwd.Location = New System.Drawing.Point(321, 47)
        Me.btnChangePwd.Name = "btnChangePwd"
        Me.btnChangePwd.Size = New System.Drawing.Size(67, 21)
        Me.btnChangePwd.TabIndex = 3
        Me.btnChangePwd.Text = "Change"
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.btnCustomizeFlag)
        Me.GroupControl1.Controls.Add(Me.lblFlag)
        Me.GroupControl1.Location = New System.Drawing.Point(3, 170)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(400, 54)
        Me.GroupControl1.TabIndex = 2
        Me.GroupControl1.Text = "Flags"
        '
        'btnCustomizeFlag
        '
        Me.btnCustomizeFlag.Location = New System.Drawing.Point(288, 25)
        Me.btnCustomizeFlag.Name = "btnCustomizeFlag"
        Me.btnCustomizeFlag.Size = New System.Drawing.Size(99, 21)
        Me.btnCustomizeFlag.TabIndex = 0
        Me.btnCustomizeFlag.Text = "Customize &Flags..."
        '
        'lblFlag
        '
        Me.lblFlag.Location = New System.Drawing.Point(9, 32)
        Me.lblFlag.Name = "lblFlag"
        Me.lblFlag.Size = New System.Drawing.Size(160, 13)
        Me.lblFlag.TabIndex = 1
        Me.lblFlag.Text = "Use this option to customize flags"
        '
        'grpAuditTrail
        '
        Me.grpAuditTrail.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpAuditTrail.AppearanceCaption.Options.UseFont = True
        Me.grpAuditTrail.Controls.Add(Me.btnQuery)
        Me.grpAuditTrail.Controls.Add(Me.lblAuditTrail)
        Me.grpAuditTrail.Location = New System.Drawing.Point(3, 110)
        Me.grpAuditTrail.Name = "grpAuditTrail"
        Me.grpAuditTrail.Size = New System.Drawing.Size(400, 56)
        Me.grpAuditTrail.TabIndex = 1
        Me.grpAuditTrail.Text = "Audit Trail"
        '
        'btnQuery
        '
        Me.btnQuery.Location = New System.Drawing.Point(312, 27)
        Me.btnQuery.Name = "btnQuery"
        Me.btnQuery.Size = New System.Drawing.Size(75, 21)
        Me.btnQuery.TabIndex = 0
        Me.btnQuery.Text = "Query"
        '
        'lblAuditTrail
        '
        Me.lblAuditTrail.Location = New System.Drawing.Point(9, 24)
        Me.lblAuditTrail.Name = "lblAuditTrail"
        Me.lblAuditTrail.Size = New System.Drawing.Size(274, 26)
        Me.lblAuditTrail.TabIndex = 1
        Me.lblAuditTrail.Text = "Use this option to query events performed on documents " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from the audit trail d" & _
            "ata."
        '
        'grpCDBurning
        '
        Me.grpCDBurning.Appearance.ForeColor = System.Drawing.Color.Black
        Me.grpCDBurning.Appearance.Options.UseForeColor = True
        Me.grpCDBurning.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpCDBurning.AppearanceCaption.Options.UseFont = True
        Me.grpCDBurning.Controls.Add(Me.cmbCD)
        Me.grpCDBurning.Controls.Add(Me.cbxVerifyData)
        Me.grpCDBurning.Controls.Add(Me.cmbDVD)
        Me.grpCDBurning.Controls.Add(Me.lblDVD)
        Me.grpCDBurning.Controls.Add(Me.lblCD)
        Me.grpCDBurning.Controls.Add(Me.cbxDirectBurn)
        Me.grpCDBurning.Controls.Add(Me.cmbDevice)
        Me.grpCDBurning.Controls.Add(Me.Label2)
        Me.grpCDBurning.Location = New System.Drawing.Point(3, 3)
        Me.grpCDBurning.Name = "grpCDBurning"
        Me.grpCDBurning.Size = New System.Drawing.Size(400, 102)
        Me.grpCDBurning.TabIndex = 0
        Me.grpCDBurning.Text = "CD/DVD Burning Defaults"
        '
        'cmbCD
        '
        Me.cmbCD.EditValue = ""
        Me.cmbCD.Location = New System.Drawing.Point(105, 51)
        Me.cmbCD.Name = "cmbCD"
        Me.cmbCD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCD.Properties.Items.AddRange(New Object() {"2x", "4x", "8x", "12x", "16x", "24x", "32x", "40x", "52x"})
        Me.cmbCD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCD.Size = New System.Drawing.Size(88, 20)
        Me.cmbCD.TabIndex = 1
        '
        'cbxVerifyData
        '
        Me.cbxVerifyData.Location = New System.Drawing.Point(15, 79)
        Me.cbxVerifyData.Name = "cbxVerifyData"
        Me.cbxVerifyData.Properties.Caption = "Verify data after burning   "
        Me.cbxVerifyData.Size = New System.Drawing.Size(145, 18)
        Me.cbxVerifyData.TabIndex = 3
        '
        'cmbDVD
        '
        Me.cmbDVD.EditValue = ""
        Me.cmbDVD.Location = New System.Drawing.Point(290, 51)
        Me.cmbDVD.Name = "cmbDVD"
        Me.cmbDVD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDVD.Properties.Items.AddRange(New Object() {"2x", "4x", "8x"})
        Me.cmbDVD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDVD.Size = New System.Drawing.Size(86, 20)
        Me.cmbDVD.TabIndex = 2
        '
        'lblDVD
        '
        Me.lblDVD.Location = New System.Drawing.Point(202, 55)
        Me.lblDVD.Name = "lblDVD"
        Me.lblDVD.Size = New System.Drawing.Size(86, 13)
        Me.lblDVD.TabIndex = 8
        Me.lblDVD.Text = "DVD Write Speed:"
        '
        'lblCD
        '
        Me.lblCD.Location = New System.Drawing.Point(15, 55)
        Me.lblCD.Name = "lblCD"
        Me.lblCD.Size = New System.Drawing.Size(80, 13)
        Me.lblCD.TabIndex = 6
        Me.lblCD.Text = "CD Write Speed:"
        '
        'cbxDirectBurn
        '
        Me.cbxDirectBurn.Location = New System.Drawing.Point(166, 79)
        Me.cbxDirectBurn.Name = "cbxDirectBurn"
        Me.cbxDirectBurn.Properties.Appearance.Options.UseTextOptions = True
        Me.cbxDirectBurn.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cbxDirectBurn.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cbxDirectBurn.Properties.AutoHeight = False
        Me.cbxDirectBurn.Properties.Caption = "Start burning files without prompting."
        Me.cbxDirectBurn.Size = New System.Drawing.Size(229, 18)
        Me.cbxDirectBurn.TabIndex = 4
        '
        'cmbDevice
        '
        Me.cmbDevice.EditValue = ""
        Me.cmbDevice.Location = New System.Drawing.Point(105, 27)
        Me.cmbDevice.Name = "cmbDevice"
        Me.cmbDevice.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDevice.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDevice.Size = New System.Drawing.Size(271, 20)
        Me.cmbDevice.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Default Device:"
        '
        'tpImport
        '
        Me.tpImport.Controls.Add(Me.gcCollectFolder)
        Me.tpImport.Controls.Add(Me.gcDropFolder)
        Me.tpImport.Controls.Add(Me.gcImport)
        Me.tpImport.Name = "tpImport"
        Me.tpImport.Size = New System.Drawing.Size(406, 348)
        Me.tpImport.Text = "Import"
        '
        'gcCollectFolder
        '
        Me.gcCollectFolder.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcCollectFolder.AppearanceCaption.Options.UseFont = True
        Me.gcCollectFolder.Controls.Add(Me.btncltfldrDelete)
        Me.gcCollectFolder.Controls.Add(Me.btnCltFldrAdd)
        Me.gcCollectFolder.Controls.Add(Me.btncltfldredit)
        Me.gcCollectFolder.Controls.Add(Me.gdCollectFolder)
        Me.gcCollectFolder.Location = New System.Drawing.Point(3, 176)
        Me.gcCollectFolder.Name = "gcCollectFolder"
        Me.gcCollectFolder.Size = New System.Drawing.Size(400, 169)
        Me.gcCollectFolder.TabIndex = 2
        Me.gcCollectFolder.Text = "Collect Folders"
        '
        'btncltfldrDelete
        '
        Me.btncltfldrDelete.Location = New System.Drawing.Point(347, 141)
        Me.btncltfldrDelete.Name = "btncltfldrDelete"
        Me.btncltfldrDelete.Size = New System.Drawing.Size(50, 20)
        Me.btncltfldrDelete.TabIndex = 9
        Me.btncltfldrDelete.Text = "&Delete"
        '
        'btnCltFldrAdd
        '
        Me.btnCltFldrAdd.Location = New System.Drawing.Point(231, 141)
        Me.btnCltFldrAdd.Name = "btnCltFldrAdd"
        Me.btnCltFldrAdd.Size = New System.Drawing.Size(50, 20)
        Me.btnCltFldrAdd.TabIndex = 8
        Me.btnCltFldrAdd.Text = "&Add"
        '
        'btncltfldredit
        '
        Me.btncltfldredit.Location = New System.Drawing.Point(289, 141)
        Me.btncltfldredit.Name = "btncltfldredit"
        Me.btncltfldredit.Size = New System.Drawing.Size(50, 20)
        Me.btncltfldredit.TabIndex = 7
        Me.btncltfldredit.Text = "&Edit"
        '
        'gdCollectFolder
        '
        Me.gdCollectFolder.Location = New System.Drawing.Point(5, 25)
        Me.gdCollectFolder.MainView = Me.gvCollectFolder
        Me.gdCollectFolder.Name = "gdCollectFolder"
        Me.gdCollectFolder.Size = New System.Drawing.Size(390, 111)
        Me.gdCollectFolder.TabIndex = 0
        Me.gdCollectFolder.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCollectFolder})
        '
        'gvCollectFolder
        '
        Me.gvCollectFolder.GridControl = Me.gdCollectFolder
        Me.gvCollectFolder.Name = "gvCollectFolder"
        Me.gvCollectFolder.OptionsBehavior.Editable = False
        Me.gvCollectFolder.OptionsCustomization.AllowColumnMoving = False
        Me.gvCollectFolder.OptionsCustomization.AllowFilter = False
        Me.gvCollectFolder.OptionsCustomization.AllowGroup = False
        Me.gvCollectFolder.OptionsCustomization.AllowSort = False
        Me.gvCollectFolder.OptionsMenu.EnableColumnMenu = False
        Me.gvCollectFolder.OptionsMenu.EnableFooterMenu = False
        Me.gvCollectFolder.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvCollectFolder.OptionsView.ShowDetailButtons = False
        Me.gvCollectFolder.OptionsView.ShowGroupPanel = False
        Me.gvCollectFolder.OptionsView.ShowIndicator = False
        '
        'gcDropFolder
        '
        Me.gcDropFolder.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcDropFolder.AppearanceCaption.Options.UseFont = True
        Me.gcDropFolder.Controls.Add(Me.cmbDropLoc)
        Me.gcDropFolder.Controls.Add(Me.chkDropfolder)
        Me.gcDropFolder.Controls.Add(Me.LabelControl1)
        Me.gcDropFolder.Location = New System.Drawing.Point(3, 72)
        Me.gcDropFolder.Name = "gcDropFolder"
        Me.gcDropFolder.Size = New System.Drawing.Size(400, 100)
        Me.gcDropFolder.TabIndex = 1
        Me.gcDropFolder.Text = "Drop Folder"
        '
        'cmbDropLoc
        '
        Me.cmbDropLoc.EditValue = ""
        Me.cmbDropLoc.Location = New System.Drawing.Point(181, 24)
        Me.cmbDropLoc.Name = "cmbDropLoc"
        Me.cmbDropLoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDropLoc.Properties.Items.AddRange(New Object() {"Desktop", "My Computer"})
        Me.cmbDropLoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDropLoc.Size = New System.Drawing.Size(130, 20)
        Me.cmbDropLoc.TabIndex = 13
        '
        'chkDropfolder
        '
        Me.chkDropfolder.Location = New System.Drawing.Point(6, 25)
        Me.chkDropfolder.Name = "chkDropfolder"
        Me.chkDropfolder.Properties.AllowFocused = False
        Me.chkDropfolder.Properties.Caption = "Enable Drop Folder at Location:"
        Me.chkDropfolder.Size = New System.Drawing.Size(176, 18)
        Me.chkDropfolder.TabIndex = 3
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(8, 50)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(387, 39)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Drop folder allows you to save files from many applications directly to Docsvault" & _
            " by saving them in this folder or by simply dropping files in it. Note that dropp" & _
            "ing folders is not supported."
        '
        'gcImport
        '
        Me.gcImport.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcImport.AppearanceCaption.Options.UseFont = True
        Me.gcImport.Controls.Add(Me.chkImportKeepSysDate)
        Me.gcImport.Controls.Add(Me.chkImportDeleteSource)
        Me.gcImport.Location = New System.Drawing.Point(3, 3)
        Me.gcImport.Name = "gcImport"
        Me.gcImport.Size = New System.Drawing.Size(400, 65)
        Me.gcImport.TabIndex = 0
        Me.gcImport.Text = "Import Options"
        '
        'chkImportKeepSysDate
        '
        Me.chkImportKeepSysDate.Location = New System.Drawing.Point(5, 43)
        Me.chkImportKeepSysDate.Name = "chkImportKeepSysDate"
        Me.chkImportKeepSysDate.Properties.AllowFocused = False
        Me.chkImportKeepSysDate.Properties.Caption = "Keep original system created date for imported items"
        Me.chkImportKeepSysDate.Size = New System.Drawing.Size(279, 18)
        Me.chkImportKeepSysDate.TabIndex = 1
        '
        'chkImportDeleteSource
        '
        Me.chkImportDeleteSource.Location = New System.Drawing.Point(5, 21)
        Me.chkImportDeleteSource.Name = "chkImportDeleteSource"
        Me.chkImportDeleteSource.Properties.AllowFocused = False
        Me.chkImportDeleteSource.Properties.Caption = "Delete source files and folders after sucessful import"
        Me.chkImportDeleteSource.Size = New System.Drawing.Size(306, 18)
        Me.chkImportDeleteSource.TabIndex = 0
        '
        'tpEmailAlerts
        '
        Me.tpEmailAlerts.Controls.Add(Me.GroupControl3)
        Me.tpEmailAlerts.Controls.Add(Me.GroupControl2)
        Me.tpEmailAlerts.Name = "tpEmailAlerts"
        Me.tpEmailAlerts.Size = New System.Drawing.Size(406, 348)
        Me.tpEmailAlerts.Text = "Alerts"
        '
        'GroupControl3
        '
        Me.GroupControl3.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl3.AppearanceCaption.Options.UseFont = True
        Me.GroupControl3.Controls.Add(Me.cmdDelete)
        Me.GroupControl3.Controls.Add(Me.cmbEdit)
        Me.GroupControl3.Controls.Add(Me.gdAlert)
        Me.GroupControl3.Controls.Add(Me.lblAlert)
        Me.GroupControl3.Controls.Add(Me.LabelControl4)
        Me.GroupControl3.Location = New System.Drawing.Point(3, 72)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(400, 273)
        Me.GroupControl3.TabIndex = 16
        Me.GroupControl3.Text = "File && Folder Activity Email Alerts"
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(326, 243)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(65, 21)
        Me.cmdDelete.TabIndex = 16
        Me.cmdDelete.Text = "&Delete"
        '
        'cmbEdit
        '
        Me.cmbEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEdit.Location = New System.Drawing.Point(256, 243)
        Me.cmbEdit.Name = "cmbEdit"
        Me.cmbEdit.Size = New System.Drawing.Size(65, 21)
        Me.cmbEdit.TabIndex = 17
        Me.cmbEdit.Text = "&Edit"
        '
        'gdAlert
        '
        Me.gdAlert.Location = New System.Drawing.Point(5, 46)
        Me.gdAlert.MainView = Me.gvAlert
        Me.gdAlert.Name = "gdAlert"
        Me.gdAlert.Size = New System.Drawing.Size(390, 186)
        Me.gdAlert.TabIndex = 15
        Me.gdAlert.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAlert})
        '
        'gvAlert
        '
        Me.gvAlert.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAlert.GridControl = Me.gdAlert
        Me.gvAlert.Name = "gvAlert"
        Me.gvAlert.OptionsCustomization.AllowColumnMoving = False
        Me.gvAlert.OptionsCustomization.AllowFilter = False
        Me.gvAlert.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvAlert.OptionsCustomization.AllowSort = False
        Me.gvAlert.OptionsMenu.EnableColumnMenu = False
        Me.gvAlert.OptionsMenu.EnableFooterMenu = False
        Me.gvAlert.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvAlert.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvAlert.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAlert.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAlert.OptionsView.ShowGroupPanel = False
        Me.gvAlert.OptionsView.ShowIndicator = False
        '
        'lblAlert
        '
        Me.lblAlert.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblAlert.Appearance.Options.UseFont = True
        Me.lblAlert.Appearance.Options.UseTextOptions = True
        Me.lblAlert.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblAlert.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblAlert.Location = New System.Drawing.Point(9, 238)
        Me.lblAlert.Name = "lblAlert"
        Me.lblAlert.Size = New System.Drawing.Size(241, 26)
        Me.lblAlert.TabIndex = 14
        Me.lblAlert.Text = "Note: Email alerts can be set from the properties dialog of any file or folder."
        '
        'LabelControl4
        '
        Me.LabelControl4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl4.Location = New System.Drawing.Point(5, 27)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(386, 13)
        Me.LabelControl4.TabIndex = 13
        Me.LabelControl4.Text = "Following is the list of email alerts set by you on files and/or folders in Docsva" & _
            "ult."
        '
        'GroupControl2
        '
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.chkTaskEmailAlertOwn)
        Me.GroupControl2.Controls.Add(Me.chkTaskEmailAlert)
        Me.GroupControl2.Location = New System.Drawing.Point(3, 3)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(400, 65)
        Me.GroupControl2.TabIndex = 15
        Me.GroupControl2.Text = "Task Email Alerts"
        '
        'chkTaskEmailAlertOwn
        '
        Me.chkTaskEmailAlertOwn.Enabled = False
        Me.chkTaskEmailAlertOwn.Location = New System.Drawing.Point(32, 42)
        Me.chkTaskEmailAlertOwn.Name = "chkTaskEmailAlertOwn"
        Me.chkTaskEmailAlertOwn.Properties.Caption = "Do not alert me of changes that I make myself"
        Me.chkTaskEmailAlertOwn.Size = New System.Drawing.Size(253, 18)
        Me.chkTaskEmailAlertOwn.TabIndex = 1
        '
        'chkTaskEmailAlert
        '
        Me.chkTaskEmailAlert.Location = New System.Drawing.Point(16, 24)
        Me.chkTaskEmailAlert.Name = "chkTaskEmailAlert"
        Me.chkTaskEmailAlert.Properties.Caption = "Send me email alerts on task creation and changes"
        Me.chkTaskEmailAlert.Size = New System.Drawing.Size(368, 18)
        Me.chkTaskEmailAlert.TabIndex = 0
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(391, 409)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 21)
        Me.cmdOk.TabIndex = 6
        Me.cmdOk.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(472, 409)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        '
        'MCDBurner
        '
        Me.MCDBurner.Enabled = True
        Me.MCDBurner.Location = New System.Drawing.Point(331, 409)
        Me.MCDBurner.Name = "MCDBurner"
        Me.MCDBurner.OcxState = CType(resources.GetObject("MCDBurner.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MCDBurner.Size = New System.Drawing.Size(32, 32)
        Me.MCDBurner.TabIndex = 8
        Me.MCDBurner.Visible = False
        '
        'pnlGeneralRight
        '
        Me.pnlGeneralRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlGeneralRight.Controls.Add(Me.tcOptions)
        Me.pnlGeneralRight.Controls.Add(Me.pnlTitle)
        Me.pnlGeneralRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlGeneralRight.Location = New System.Drawing.Point(134, 0)
        Me.pnlGeneralRight.Name = "pnlGeneralRight"
        Me.pnlGeneralRight.Size = New System.Drawing.Size(414, 406)
        Me.pnlGeneralRight.TabIndex = 11
        '
        'frmOptions
        '
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(548, 436)
        Me.Controls.Add(Me.pnlGeneralRight)
        Me.Controls.Add(Me.MCDBurner)
        Me.Controls.Add(Me.trvOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 30)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        CType(Me.trvOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        CType(Me.tcOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcOptions.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        CType(Me.grpDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDisplay.ResumeLayout(False)
        CType(Me.PopupContainerControlThemes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControlThemes.ResumeLayout(False)
        CType(Me.gdThemes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvThemes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.chkRowColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEvenRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOddRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.popUpConThemes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.rdoView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMSOfficePlugins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMSOfficePlugins.ResumeLayout(False)
        CType(Me.chkWord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOutlook.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPowerpoint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExcel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIntegrateMSOffice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStartup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStartup.ResumeLayout(False)
        CType(Me.cbxStartDocsvault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPdfOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpGroupUser.ResumeLayout(False)
        CType(Me.tcGroupUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcGroupUser.ResumeLayout(False)
        Me.tpGroup.ResumeLayout(False)
        CType(Me.gdGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpUser.ResumeLayout(False)
        CType(Me.gdUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpTask.ResumeLayout(False)
        CType(Me.grpFavouriteTaskUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFavouriteTaskUsers.ResumeLayout(False)
        Me.grpFavouriteTaskUsers.PerformLayout()
        CType(Me.cbxSysTrayNotification.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDisplayTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDisplayTask.ResumeLayout(False)
        CType(Me.cbxPopUpReminders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFileTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFileTasks.ResumeLayout(False)
        Me.grpFileTasks.PerformLayout()
        CType(Me.spinMarkDone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpProfileProp.ResumeLayout(False)
        CType(Me.tcProfileProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcProfileProp.ResumeLayout(False)
        Me.tpProfile.ResumeLayout(False)
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpProperty.ResumeLayout(False)
        CType(Me.gdProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCheckInOut.ResumeLayout(False)
        CType(Me.grpCheckIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckIn.ResumeLayout(False)
        CType(Me.chkCheckinSub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKeepFilesChkOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDelFilesChkFold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewVer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCheckOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckOut.ResumeLayout(False)
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDblClickCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkpdfeditor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDlg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInclFlder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpenFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCheckoutLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckoutLocation.ResumeLayout(False)
        CType(Me.txtChkFld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOthers.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        Me.GroupControl4.PerformLayout()
        CType(Me.spnIdleTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSysIdle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.peInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRePwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtpwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUsePwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.grpAuditTrail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuditTrail.ResumeLayout(False)
        Me.grpAuditTrail.PerformLayout()
        CType(Me.grpCDBurning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCDBurning.ResumeLayout(False)
        Me.grpCDBurning.PerformLayout()
        CType(Me.cmbCD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVerifyData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDVD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDirectBurn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDevice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpImport.ResumeLayout(False)
        CType(Me.gcCollectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcCollectFolder.ResumeLayout(False)
        CType(Me.gdCollectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCollectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcDropFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcDropFolder.ResumeLayout(False)
        CType(Me.cmbDropLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDropfolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcImport.ResumeLayout(False)
        CType(Me.chkImportKeepSysDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportDeleteSource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEmailAlerts.ResumeLayout(False)
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.gdAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.chkTaskEmailAlertOwn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTaskEmailAlert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlGeneralRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGeneralRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
