Namespace DranoLia
Partial Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.trvOptions = New DevExpress.XtraTreeList.TreeList
        Me.trvColOptions = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.imglstOption = New DevExpress.Utils.ImageCollection(Me.components)
        Me.pnlTitle = New DevExpress.XtraEditors.PanelControl
        Me.lblSelectedBar = New System.Windows.Forms.Label
        Me.lblIcon = New System.Windows.Forms.Label
        Me.tcOptions = New DevExpress.XtraTab.XtraTabControl
        Me.tpGeneral = New DevExpress.XtraTab.XtraTabPage
        Me.grpRebuiltIndex = New DevExpress.XtraEditors.GroupControl
        Me.cbxIndexPrompt = New DevExpress.XtraEditors.CheckEdit
        Me.btnIndex = New DevExpress.XtraEditors.SimpleButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpDisplay = New DevExpress.XtraEditors.GroupControl
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblColor = New System.Windows.Forms.Label
        Me.chkEvenRows = New DevExpress.XtraEditors.CheckEdit
        Me.cmbSkins = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkRowColor = New DevExpress.XtraEditors.CheckEdit
        Me.chkPdfOpen = New DevExpress.XtraEditors.CheckEdit
        Me.chkOddRows = New DevExpress.XtraEditors.CheckEdit
        Me.grpMSOfficePlugins = New DevExpress.XtraEditors.GroupControl
        Me.chkStartDV = New DevExpress.XtraEditors.CheckEdit
        Me.chkOutlookIntegrate = New DevExpress.XtraEditors.CheckEdit
        Me.chkIntegrateMSOffice = New DevExpress.XtraEditors.CheckEdit
        Me.grpStartup = New DevExpress.XtraEditors.GroupControl
        Me.cbxStartDocsvault = New DevExpress.XtraEditors.CheckEdit
        Me.tpGroupUser = New DevExpress.XtraTab.XtraTabPage
        Me.tcGroupUser = New DevExpress.XtraTab.XtraTabControl
        Me.tpGroup = New DevExpress.XtraTab.XtraTabPage
        Me.cmdViewGroup = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDeleteGroup = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditGroup = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddGroup = New DevExpress.XtraEditors.SimpleButton
        Me.gdGroup = New DevExpress.XtraGrid.GridControl
        Me.gvGroup = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tpUser = New DevExpress.XtraTab.XtraTabPage
        Me.cmdViewUser = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDeleteUser = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditUser = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddUser = New DevExpress.XtraEditors.SimpleButton
        Me.gdUser = New DevExpress.XtraGrid.GridControl
        Me.gvUser = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tpTask = New DevExpress.XtraTab.XtraTabPage
        Me.grpDisplayTask = New DevExpress.XtraEditors.GroupControl
        Me.cbxSysTrayNotification = New DevExpress.XtraEditors.CheckEdit
        Me.cbxPopUpReminders = New DevExpress.XtraEditors.CheckEdit
        Me.grpFileTasks = New DevExpress.XtraEditors.GroupControl
        Me.lblAutoTask2 = New System.Windows.Forms.Label
        Me.spinMarkDone = New DevExpress.XtraEditors.SpinEdit
        Me.lblAutoTask = New System.Windows.Forms.Label
        Me.tpProfileProp = New DevExpress.XtraTab.XtraTabPage
        Me.tcProfileProp = New DevExpress.XtraTab.XtraTabControl
        Me.tpProfile = New DevExpress.XtraTab.XtraTabPage
        Me.cmdDeleteProf = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditProf = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddProf = New DevExpress.XtraEditors.SimpleButton
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tpProperty = New DevExpress.XtraTab.XtraTabPage
        Me.cmdDelProp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditProp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddProp = New DevExpress.XtraEditors.SimpleButton
        Me.gdProperty = New DevExpress.XtraGrid.GridControl
        Me.gvProperty = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tpCheckInOut = New DevExpress.XtraTab.XtraTabPage
        Me.grpCheckIn = New DevExpress.XtraEditors.GroupControl
        Me.chkCheckinSub = New DevExpress.XtraEditors.CheckEdit
        Me.chkKeepFilesChkOut = New DevExpress.XtraEditors.CheckEdit
        Me.chkDelFilesChkFold = New DevExpress.XtraEditors.CheckEdit
        Me.chkNewVer = New DevExpress.XtraEditors.CheckEdit
        Me.grpCheckOut = New DevExpress.XtraEditors.GroupControl
        Me.chkDblClickCheckout = New DevExpress.XtraEditors.CheckEdit
        Me.chkpdfeditor = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowDlg = New DevExpress.XtraEditors.CheckEdit
        Me.chkInclFlder = New DevExpress.XtraEditors.CheckEdit
        Me.chkOpenFile = New DevExpress.XtraEditors.CheckEdit
        Me.rbtnOpen = New DevExpress.XtraEditors.RadioGroup
        Me.grpCheckoutLocation = New DevExpress.XtraEditors.GroupControl
        Me.btnBrowse = New DevExpress.XtraEditors.SimpleButton
        Me.txtChkFld = New DevExpress.XtraEditors.TextEdit
        Me.tpRepository = New DevExpress.XtraTab.XtraTabPage
        Me.gbxArchive = New DevExpress.XtraEditors.GroupControl
        Me.cmdArchive = New DevExpress.XtraEditors.SimpleButton
        Me.rbtnArchive = New DevExpress.XtraEditors.RadioGroup
        Me.lblArchive = New System.Windows.Forms.Label
        Me.gbxRepositoryLocation = New DevExpress.XtraEditors.GroupControl
        Me.lbl6 = New System.Windows.Forms.Label
        Me.cmdBrowseRepLocation = New DevExpress.XtraEditors.SimpleButton
        Me.txtRepository = New DevExpress.XtraEditors.TextEdit
        Me.lblServerStatus = New System.Windows.Forms.Label
        Me.gbxOptimization = New DevExpress.XtraEditors.GroupControl
        Me.lblOptimize = New System.Windows.Forms.Label
        Me.cmdOptimize = New DevExpress.XtraEditors.SimpleButton
        Me.cmbOptInterval = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbxOptimize = New DevExpress.XtraEditors.CheckEdit
        Me.lblOptimization = New System.Windows.Forms.Label
        Me.gbxBackupRestore = New DevExpress.XtraEditors.GroupControl
        Me.cmdRestore = New DevExpress.XtraEditors.SimpleButton
        Me.cmdBackup = New DevExpress.XtraEditors.SimpleButton
        Me.lblBackupRestore = New System.Windows.Forms.Label
        Me.tpOthers = New DevExpress.XtraTab.XtraTabPage
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.btnCustomizeFlag = New DevExpress.XtraEditors.SimpleButton
        Me.lblFlag = New System.Windows.Forms.Label
        Me.grpAuditTrail = New DevExpress.XtraEditors.GroupControl
        Me.btnQuery = New DevExpress.XtraEditors.SimpleButton
        Me.lblAuditTrail = New System.Windows.Forms.Label
        Me.grpPurge = New DevExpress.XtraEditors.GroupControl
        Me.lblPurge = New System.Windows.Forms.Label
        Me.cmdPurge = New DevExpress.XtraEditors.SimpleButton
        Me.grpCDBurning = New DevExpress.XtraEditors.GroupControl
        Me.cmbCD = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbxVerifyData = New DevExpress.XtraEditors.CheckEdit
        Me.cmbDVD = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblDVD = New System.Windows.Forms.Label
        Me.lblCD = New System.Windows.Forms.Label
        Me.cbxDirectBurn = New DevExpress.XtraEditors.CheckEdit
        Me.cmbDevice = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.tpIndexing = New DevExpress.XtraTab.XtraTabPage
        Me.GrpOCR = New DevExpress.XtraEditors.GroupControl
        Me.chkOCR = New System.Windows.Forms.CheckBox
        Me.lblOCRCount = New System.Windows.Forms.Label
        Me.lblOCRStatus = New System.Windows.Forms.Label
        Me.GrpIndex = New DevExpress.XtraEditors.GroupControl
        Me.chkIndex_Disable = New DevExpress.XtraEditors.CheckEdit
        Me.btnReindex = New DevExpress.XtraEditors.SimpleButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.MCDBurner = New AxMCDBXLib.AxMCDBControl
        CType(Me.trvOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitle.SuspendLayout()
        CType(Me.tcOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcOptions.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        CType(Me.grpRebuiltIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRebuiltIndex.SuspendLayout()
        CType(Me.cbxIndexPrompt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDisplay.SuspendLayout()
        CType(Me.chkEvenRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSkins.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRowColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPdfOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOddRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMSOfficePlugins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMSOfficePlugins.SuspendLayout()
        CType(Me.chkStartDV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOutlookIntegrate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIntegrateMSOffice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStartup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStartup.SuspendLayout()
        CType(Me.cbxStartDocsvault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.grpDisplayTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDisplayTask.SuspendLayout()
        CType(Me.cbxSysTrayNotification.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkDblClickCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkpdfeditor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDlg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInclFlder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpenFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCheckoutLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckoutLocation.SuspendLayout()
        CType(Me.txtChkFld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRepository.SuspendLayout()
        CType(Me.gbxArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxArchive.SuspendLayout()
        CType(Me.rbtnArchive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxRepositoryLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxRepositoryLocation.SuspendLayout()
        CType(Me.txtRepository.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxOptimization, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxOptimization.SuspendLayout()
        CType(Me.cmbOptInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxOptimize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxBackupRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxBackupRestore.SuspendLayout()
        Me.tpOthers.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.grpAuditTrail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuditTrail.SuspendLayout()
        CType(Me.grpPurge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPurge.SuspendLayout()
        CType(Me.grpCDBurning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCDBurning.SuspendLayout()
        CType(Me.cmbCD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVerifyData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDVD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDirectBurn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDevice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpIndexing.SuspendLayout()
        CType(Me.GrpOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOCR.SuspendLayout()
        CType(Me.GrpIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpIndex.SuspendLayout()
        CType(Me.chkIndex_Disable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trvOptions
        '
        Me.trvOptions.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trvOptions.BestFitVisibleOnly = True
        Me.trvOptions.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.trvOptions.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvColOptions})
        Me.trvOptions.ImageIndexFieldName = "TreeListColumn1"
        Me.trvOptions.Location = New System.Drawing.Point(-16, 0)
        Me.trvOptions.Name = "trvOptions"
        Me.trvOptions.BeginUnboundLoad()
        Me.trvOptions.AppendNode(New Object() {"General"}, -1)
        Me.trvOptions.AppendNode(New Object() {"Tasks"}, -1, 2, 2, -1)
        Me.trvOptions.AppendNode(New Object() {"Profiles"}, -1, 3, 3, -1)
        Me.trvOptions.AppendNode(New Object() {"CheckIn/Out"}, -1, 4, 4, -1)
        Me.trvOptions.AppendNode(New Object() {"Repository"}, -1, 5, 5, -1)
        Me.trvOptions.AppendNode(New Object() {"Index/OCR"}, -1, 7, 7, -1)
        Me.trvOptions.AppendNode(New Object() {"Others"}, -1, 6, 6, -1)
        Me.trvOptions.EndUnboundLoad()
        Me.trvOptions.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.trvOptions.OptionsView.ShowButtons = False
        Me.trvOptions.OptionsView.ShowColumns = False
        Me.trvOptions.OptionsView.ShowHorzLines = False
        Me.trvOptions.OptionsView.ShowIndentAsRowStyle = True
        Me.trvOptions.OptionsView.ShowIndicator = False
        Me.trvOptions.OptionsView.ShowVertLines = False
        Me.trvOptions.RowHeight = 50
        Me.trvOptions.SelectImageList = Me.imglstOption
        Me.trvOptions.Size = New System.Drawing.Size(130, 359)
        Me.trvOptions.TabIndex = 10
        Me.trvOptions.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.None
        Me.trvOptions.VertScrollVisibility = DevExpress.XtraTreeList.ScrollVisibility.Never
        '
        'trvColOptions
        '
        Me.trvColOptions.Caption = "TreeListColumn1"
        Me.trvColOptions.FieldName = "TreeListColumn1"
        Me.trvColOptions.MinWidth = 57
        Me.trvColOptions.Name = "trvColOptions"
        Me.trvColOptions.OptionsColumn.AllowEdit = False
        Me.trvColOptions.OptionsColumn.AllowMove = False
        Me.trvColOptions.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.trvColOptions.OptionsColumn.AllowSize = False
        Me.trvColOptions.OptionsColumn.AllowSort = False
        Me.trvColOptions.OptionsColumn.FixedWidth = True
        Me.trvColOptions.OptionsColumn.ReadOnly = True
        Me.trvColOptions.VisibleIndex = 0
        Me.trvColOptions.Width = 104
        '
        'imglstOption
        '
        Me.imglstOption.ImageSize = New System.Drawing.Size(28, 28)
        Me.imglstOption.ImageStream = CType(resources.GetObject("imglstOption.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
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
        Me.pnlTitle.Location = New System.Drawing.Point(121, 0)
        Me.pnlTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(420, 40)
        Me.pnlTitle.TabIndex = 1
        '
        'lblSelectedBar
        '
        Me.lblSelectedBar.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectedBar.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectedBar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSelectedBar.Location = New System.Drawing.Point(46, 6)
        Me.lblSelectedBar.Name = "lblSelectedBar"
        Me.lblSelectedBar.Size = New System.Drawing.Size(367, 32)
        Me.lblSelectedBar.TabIndex = 1
        Me.lblSelectedBar.Text = "General"
        Me.lblSelectedBar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIcon
        '
        Me.lblIcon.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Location = New System.Drawing.Point(4, 4)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(40, 32)
        Me.lblIcon.TabIndex = 0
        '
        'tcOptions
        '
        Me.tcOptions.Location = New System.Drawing.Point(119, 41)
        Me.tcOptions.Name = "tcOptions"
        Me.tcOptions.SelectedTabPage = Me.tpGeneral
        Me.tcOptions.Size = New System.Drawing.Size(422, 321)
        Me.tcOptions.TabIndex = 2
        Me.tcOptions.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGeneral, Me.tpGroupUser, Me.tpTask, Me.tpProfileProp, Me.tpCheckInOut, Me.tpRepository, Me.tpOthers, Me.tpIndexing})
        Me.tcOptions.Text = "XtraTabControl1"
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.grpRebuiltIndex)
        Me.tpGeneral.Controls.Add(Me.grpDisplay)
        Me.tpGeneral.Controls.Add(Me.grpMSOfficePlugins)
        Me.tpGeneral.Controls.Add(Me.grpStartup)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(413, 291)
        Me.tpGeneral.Text = "General"
        '
        'grpRebuiltIndex
        '
        Me.grpRebuiltIndex.Controls.Add(Me.cbxIndexPrompt)
        Me.grpRebuiltIndex.Controls.Add(Me.btnIndex)
        Me.grpRebuiltIndex.Controls.Add(Me.Label1)
        Me.grpRebuiltIndex.Location = New System.Drawing.Point(5, 241)
        Me.grpRebuiltIndex.Name = "grpRebuiltIndex"
        Me.grpRebuiltIndex.Size = New System.Drawing.Size(400, 70)
        Me.grpRebuiltIndex.TabIndex = 20
        Me.grpRebuiltIndex.Text = "Indexing Options"
        Me.grpRebuiltIndex.Visible = False
        '
        'cbxIndexPrompt
        '
        Me.cbxIndexPrompt.Location = New System.Drawing.Point(4, 51)
        Me.cbxIndexPrompt.Name = "cbxIndexPrompt"
        Me.cbxIndexPrompt.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cbxIndexPrompt.Properties.Appearance.Options.UseForeColor = True
        Me.cbxIndexPrompt.Properties.AutoHeight = False
        Me.cbxIndexPrompt.Properties.Caption = "Disable indexing process"
        Me.cbxIndexPrompt.Size = New System.Drawing.Size(162, 17)
        Me.cbxIndexPrompt.TabIndex = 22
        '
        'btnIndex
        '
        Me.btnIndex.Location = New System.Drawing.Point(320, 27)
        Me.btnIndex.Name = "btnIndex"
        Me.btnIndex.Size = New System.Drawing.Size(75, 25)
        Me.btnIndex.TabIndex = 21
        Me.btnIndex.Text = "&Rebuild Index"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(308, 30)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "This option can be used to re-index all the documents in the repository if you ex" & _
            "perience unexpected search results"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDisplay
        '
        Me.grpDisplay.Controls.Add(Me.Label4)
        Me.grpDisplay.Controls.Add(Me.lblColor)
        Me.grpDisplay.Controls.Add(Me.chkEvenRows)
        Me.grpDisplay.Controls.Add(Me.cmbSkins)
        Me.grpDisplay.Controls.Add(Me.Label3)
        Me.grpDisplay.Controls.Add(Me.chkRowColor)
        Me.grpDisplay.Controls.Add(Me.chkPdfOpen)
        Me.grpDisplay.Controls.Add(Me.chkOddRows)
        Me.grpDisplay.Location = New System.Drawing.Point(6, 114)
        Me.grpDisplay.Name = "grpDisplay"
        Me.grpDisplay.Size = New System.Drawing.Size(399, 124)
        Me.grpDisplay.TabIndex = 19
        Me.grpDisplay.Text = "Display"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(368, 28)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Use alternate color coding in the file list for easier distinction between consec" & _
            "utive rows"
        '
        'lblColor
        '
        Me.lblColor.Location = New System.Drawing.Point(64, 48)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(40, 16)
        Me.lblColor.TabIndex = 21
        Me.lblColor.Text = "Color:"
        '
        'chkEvenRows
        '
        Me.chkEvenRows.Location = New System.Drawing.Point(104, 47)
        Me.chkEvenRows.Name = "chkEvenRows"
        Me.chkEvenRows.Properties.Caption = "Even Rows"
        Me.chkEvenRows.Size = New System.Drawing.Size(88, 19)
        Me.chkEvenRows.TabIndex = 5
        '
        'cmbSkins
        '
        Me.cmbSkins.Location = New System.Drawing.Point(64, 98)
        Me.cmbSkins.Name = "cmbSkins"
        Me.cmbSkins.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSkins.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSkins.Size = New System.Drawing.Size(150, 20)
        Me.cmbSkins.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Theme:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkRowColor
        '
        Me.chkRowColor.Location = New System.Drawing.Point(9, 24)
        Me.chkRowColor.Name = "chkRowColor"
        Me.chkRowColor.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRowColor.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRowColor.Properties.AutoHeight = False
        Me.chkRowColor.Properties.Caption = "Use alternate color coding in the file list for easier distinction between consec" & _
            "utive rows"
        Me.chkRowColor.Size = New System.Drawing.Size(376, 16)
        Me.chkRowColor.TabIndex = 16
        Me.chkRowColor.Visible = False
        '
        'chkPdfOpen
        '
        Me.chkPdfOpen.Location = New System.Drawing.Point(8, 65)
        Me.chkPdfOpen.Name = "chkPdfOpen"
        Me.chkPdfOpen.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPdfOpen.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPdfOpen.Properties.AutoHeight = False
        Me.chkPdfOpen.Properties.Caption = "On double click, open image and scanned PDF files in Docsvault Preview window"
        Me.chkPdfOpen.Size = New System.Drawing.Size(372, 30)
        Me.chkPdfOpen.TabIndex = 7
        '
        'chkOddRows
        '
        Me.chkOddRows.Location = New System.Drawing.Point(208, 47)
        Me.chkOddRows.Name = "chkOddRows"
        Me.chkOddRows.Properties.Caption = "Odd Rows"
        Me.chkOddRows.Size = New System.Drawing.Size(80, 19)
        Me.chkOddRows.TabIndex = 6
        '
        'grpMSOfficePlugins
        '
        Me.grpMSOfficePlugins.Controls.Add(Me.chkStartDV)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkOutlookIntegrate)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkIntegrateMSOffice)
        Me.grpMSOfficePlugins.Location = New System.Drawing.Point(6, 44)
        Me.grpMSOfficePlugins.Name = "grpMSOfficePlugins"
        Me.grpMSOfficePlugins.Size = New System.Drawing.Size(401, 66)
        Me.grpMSOfficePlugins.TabIndex = 18
        Me.grpMSOfficePlugins.Text = "MS Office Plugins"
        '
        'chkStartDV
        '
        Me.chkStartDV.Location = New System.Drawing.Point(32, 59)
        Me.chkStartDV.Name = "chkStartDV"
        Me.chkStartDV.Properties.Appearance.Options.UseTextOptions = True
        Me.chkStartDV.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkStartDV.Properties.AutoHeight = False
        Me.chkStartDV.Properties.Caption = "Prompt for starting Docsvault if required to process active Docsvault filter rul" & _
            "es in Outlook "
        Me.chkStartDV.Size = New System.Drawing.Size(352, 32)
        Me.chkStartDV.TabIndex = 20
        Me.chkStartDV.Visible = False
        '
        'chkOutlookIntegrate
        '
        Me.chkOutlookIntegrate.Location = New System.Drawing.Point(8, 45)
        Me.chkOutlookIntegrate.Name = "chkOutlookIntegrate"
        Me.chkOutlookIntegrate.Properties.Caption = "Integrate Docsvault with MS Outlook      "
        Me.chkOutlookIntegrate.Size = New System.Drawing.Size(352, 19)
        Me.chkOutlookIntegrate.TabIndex = 4
        '
        'chkIntegrateMSOffice
        '
        Me.chkIntegrateMSOffice.Location = New System.Drawing.Point(8, 22)
        Me.chkIntegrateMSOffice.Name = "chkIntegrateMSOffice"
        Me.chkIntegrateMSOffice.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkIntegrateMSOffice.Properties.Appearance.Options.UseForeColor = True
        Me.chkIntegrateMSOffice.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIntegrateMSOffice.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIntegrateMSOffice.Properties.AutoHeight = False
        Me.chkIntegrateMSOffice.Properties.Caption = "Integrate Docsvault with MS Word, Excel and PowerPoint"
        Me.chkIntegrateMSOffice.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.chkIntegrateMSOffice.Size = New System.Drawing.Size(352, 19)
        Me.chkIntegrateMSOffice.TabIndex = 3
        '
        'grpStartup
        '
        Me.grpStartup.Controls.Add(Me.cbxStartDocsvault)
        Me.grpStartup.Location = New System.Drawing.Point(7, 2)
        Me.grpStartup.Name = "grpStartup"
        Me.grpStartup.Size = New System.Drawing.Size(400, 40)
        Me.grpStartup.TabIndex = 16
        Me.grpStartup.Text = "Startup"
        '
        'cbxStartDocsvault
        '
        Me.cbxStartDocsvault.Location = New System.Drawing.Point(8, 18)
        Me.cbxStartDocsvault.Name = "cbxStartDocsvault"
        Me.cbxStartDocsvault.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cbxStartDocsvault.Properties.Appearance.Options.UseForeColor = True
        Me.cbxStartDocsvault.Properties.Caption = "Start this application on windows startup"
        Me.cbxStartDocsvault.Size = New System.Drawing.Size(244, 19)
        Me.cbxStartDocsvault.TabIndex = 2
        '
        'tpGroupUser
        '
        Me.tpGroupUser.Controls.Add(Me.tcGroupUser)
        Me.tpGroupUser.Name = "tpGroupUser"
        Me.tpGroupUser.PageVisible = False
        Me.tpGroupUser.Size = New System.Drawing.Size(413, 312)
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
        Me.tcGroupUser.Text = "XtraTabControl1"
        '
        'tpGroup
        '
        Me.tpGroup.Controls.Add(Me.cmdViewGroup)
        Me.tpGroup.Controls.Add(Me.cmdDeleteGroup)
        Me.tpGroup.Controls.Add(Me.cmdEditGroup)
        Me.tpGroup.Controls.Add(Me.cmdAddGroup)
        Me.tpGroup.Controls.Add(Me.gdGroup)
        Me.tpGroup.Name = "tpGroup"
        Me.tpGroup.Size = New System.Drawing.Size(391, 275)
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
        Me.gdGroup.EmbeddedNavigator.Name = ""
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
        Me.tpUser.Size = New System.Drawing.Size(391, 275)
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
        Me.gdUser.EmbeddedNavigator.Name = ""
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
        Me.tpTask.Controls.Add(Me.grpDisplayTask)
        Me.tpTask.Controls.Add(Me.grpFileTasks)
        Me.tpTask.Name = "tpTask"
        Me.tpTask.Size = New System.Drawing.Size(413, 312)
        Me.tpTask.Text = "Tasks"
        '
        'grpDisplayTask
        '
        Me.grpDisplayTask.Controls.Add(Me.cbxSysTrayNotification)
        Me.grpDisplayTask.Controls.Add(Me.cbxPopUpReminders)
        Me.grpDisplayTask.Location = New System.Drawing.Point(6, 4)
        Me.grpDisplayTask.Name = "grpDisplayTask"
        Me.grpDisplayTask.Size = New System.Drawing.Size(400, 55)
        Me.grpDisplayTask.TabIndex = 11
        Me.grpDisplayTask.Text = "Display"
        '
        'cbxSysTrayNotification
        '
        Me.cbxSysTrayNotification.Location = New System.Drawing.Point(9, 44)
        Me.cbxSysTrayNotification.Name = "cbxSysTrayNotification"
        Me.cbxSysTrayNotification.Properties.Caption = "Do not display the system tray notification icon for new tasks and notes"
        Me.cbxSysTrayNotification.Size = New System.Drawing.Size(368, 19)
        Me.cbxSysTrayNotification.TabIndex = 1
        Me.cbxSysTrayNotification.Visible = False
        '
        'cbxPopUpReminders
        '
        Me.cbxPopUpReminders.Location = New System.Drawing.Point(9, 26)
        Me.cbxPopUpReminders.Name = "cbxPopUpReminders"
        Me.cbxPopUpReminders.Properties.Caption = "Do not display pop-up reminders"
        Me.cbxPopUpReminders.Size = New System.Drawing.Size(272, 19)
        Me.cbxPopUpReminders.TabIndex = 0
        '
        'grpFileTasks
        '
        Me.grpFileTasks.Controls.Add(Me.lblAutoTask2)
        Me.grpFileTasks.Controls.Add(Me.spinMarkDone)
        Me.grpFileTasks.Controls.Add(Me.lblAutoTask)
        Me.grpFileTasks.Location = New System.Drawing.Point(6, 70)
        Me.grpFileTasks.Name = "grpFileTasks"
        Me.grpFileTasks.Size = New System.Drawing.Size(400, 54)
        Me.grpFileTasks.TabIndex = 12
        Me.grpFileTasks.Text = "File Tasks"
        '
        'lblAutoTask2
        '
        Me.lblAutoTask2.Location = New System.Drawing.Point(232, 22)
        Me.lblAutoTask2.Name = "lblAutoTask2"
        Me.lblAutoTask2.Size = New System.Drawing.Size(160, 23)
        Me.lblAutoTask2.TabIndex = 13
        Me.lblAutoTask2.Text = "days of being marked as done"
        Me.lblAutoTask2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'spinMarkDone
        '
        Me.spinMarkDone.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spinMarkDone.Location = New System.Drawing.Point(176, 24)
        Me.spinMarkDone.Name = "spinMarkDone"
        Me.spinMarkDone.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spinMarkDone.Properties.IsFloatValue = False
        Me.spinMarkDone.Properties.Mask.EditMask = "N00"
        Me.spinMarkDone.Properties.MaxValue = New Decimal(New Integer() {31, 0, 0, 0})
        Me.spinMarkDone.Properties.ValidateOnEnterKey = True
        Me.spinMarkDone.Size = New System.Drawing.Size(56, 20)
        Me.spinMarkDone.TabIndex = 2
        '
        'lblAutoTask
        '
        Me.lblAutoTask.Location = New System.Drawing.Point(9, 22)
        Me.lblAutoTask.Name = "lblAutoTask"
        Me.lblAutoTask.Size = New System.Drawing.Size(164, 23)
        Me.lblAutoTask.TabIndex = 11
        Me.lblAutoTask.Text = "Automatically file old tasks after "
        Me.lblAutoTask.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpProfileProp
        '
        Me.tpProfileProp.Controls.Add(Me.tcProfileProp)
        Me.tpProfileProp.Name = "tpProfileProp"
        Me.tpProfileProp.Size = New System.Drawing.Size(413, 312)
        Me.tpProfileProp.Text = "Profile/Property"
        '
        'tcProfileProp
        '
        Me.tcProfileProp.Location = New System.Drawing.Point(3, 4)
        Me.tcProfileProp.Name = "tcProfileProp"
        Me.tcProfileProp.SelectedTabPage = Me.tpProfile
        Me.tcProfileProp.Size = New System.Drawing.Size(400, 308)
        Me.tcProfileProp.TabIndex = 6
        Me.tcProfileProp.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpProfile, Me.tpProperty})
        Me.tcProfileProp.Text = "XtraTabControl2"
        '
        'tpProfile
        '
        Me.tpProfile.Controls.Add(Me.cmdDeleteProf)
        Me.tpProfile.Controls.Add(Me.cmdEditProf)
        Me.tpProfile.Controls.Add(Me.cmdAddProf)
        Me.tpProfile.Controls.Add(Me.gdProfile)
        Me.tpProfile.Name = "tpProfile"
        Me.tpProfile.Size = New System.Drawing.Size(391, 278)
        Me.tpProfile.Text = "Profiles"
        '
        'cmdDeleteProf
        '
        Me.cmdDeleteProf.Location = New System.Drawing.Point(310, 252)
        Me.cmdDeleteProf.Name = "cmdDeleteProf"
        Me.cmdDeleteProf.Size = New System.Drawing.Size(75, 25)
        Me.cmdDeleteProf.TabIndex = 3
        Me.cmdDeleteProf.Text = "&Delete"
        '
        'cmdEditProf
        '
        Me.cmdEditProf.Location = New System.Drawing.Point(232, 252)
        Me.cmdEditProf.Name = "cmdEditProf"
        Me.cmdEditProf.Size = New System.Drawing.Size(75, 25)
        Me.cmdEditProf.TabIndex = 2
        Me.cmdEditProf.Text = "&Edit"
        '
        'cmdAddProf
        '
        Me.cmdAddProf.Location = New System.Drawing.Point(153, 252)
        Me.cmdAddProf.Name = "cmdAddProf"
        Me.cmdAddProf.Size = New System.Drawing.Size(75, 25)
        Me.cmdAddProf.TabIndex = 1
        Me.cmdAddProf.Text = "&New"
        '
        'gdProfile
        '
        Me.gdProfile.EmbeddedNavigator.Name = ""
        Me.gdProfile.Location = New System.Drawing.Point(5, 8)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(380, 240)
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
        Me.tpProperty.Size = New System.Drawing.Size(391, 278)
        Me.tpProperty.Text = "Properties"
        '
        'cmdDelProp
        '
        Me.cmdDelProp.Location = New System.Drawing.Point(310, 252)
        Me.cmdDelProp.Name = "cmdDelProp"
        Me.cmdDelProp.Size = New System.Drawing.Size(75, 25)
        Me.cmdDelProp.TabIndex = 7
        Me.cmdDelProp.Text = "&Delete"
        '
        'cmdEditProp
        '
        Me.cmdEditProp.Location = New System.Drawing.Point(232, 252)
        Me.cmdEditProp.Name = "cmdEditProp"
        Me.cmdEditProp.Size = New System.Drawing.Size(75, 25)
        Me.cmdEditProp.TabIndex = 6
        Me.cmdEditProp.Text = "&Edit"
        '
        'cmdAddProp
        '
        Me.cmdAddProp.Location = New System.Drawing.Point(153, 252)
        Me.cmdAddProp.Name = "cmdAddProp"
        Me.cmdAddProp.Size = New System.Drawing.Size(75, 25)
        Me.cmdAddProp.TabIndex = 5
        Me.cmdAddProp.Text = "&New"
        '
        'gdProperty
        '
        Me.gdProperty.EmbeddedNavigator.Name = ""
        Me.gdProperty.Location = New System.Drawing.Point(5, 8)
        Me.gdProperty.MainView = Me.gvProperty
        Me.gdProperty.Name = "gdProperty"
        Me.gdProperty.Size = New System.Drawing.Size(380, 240)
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
        Me.tpCheckInOut.Size = New System.Drawing.Size(413, 291)
        Me.tpCheckInOut.Text = "CheckIn/Out"
        '
        'grpCheckIn
        '
        Me.grpCheckIn.Controls.Add(Me.chkCheckinSub)
        Me.grpCheckIn.Controls.Add(Me.chkKeepFilesChkOut)
        Me.grpCheckIn.Controls.Add(Me.chkDelFilesChkFold)
        Me.grpCheckIn.Controls.Add(Me.chkNewVer)
        Me.grpCheckIn.Location = New System.Drawing.Point(6, 199)
        Me.grpCheckIn.Name = "grpCheckIn"
        Me.grpCheckIn.Size = New System.Drawing.Size(400, 110)
        Me.grpCheckIn.TabIndex = 2
        Me.grpCheckIn.Text = "Check in: Use following settings as check in defaults"
        '
        'chkCheckinSub
        '
        Me.chkCheckinSub.Location = New System.Drawing.Point(8, 22)
        Me.chkCheckinSub.Name = "chkCheckinSub"
        Me.chkCheckinSub.Properties.Caption = "Include subfolders and files when checking in folders"
        Me.chkCheckinSub.Size = New System.Drawing.Size(360, 19)
        Me.chkCheckinSub.TabIndex = 2
        '
        'chkKeepFilesChkOut
        '
        Me.chkKeepFilesChkOut.Location = New System.Drawing.Point(8, 88)
        Me.chkKeepFilesChkOut.Name = "chkKeepFilesChkOut"
        Me.chkKeepFilesChkOut.Properties.Appearance.Options.UseTextOptions = True
        Me.chkKeepFilesChkOut.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkKeepFilesChkOut.Properties.AutoHeight = False
        Me.chkKeepFilesChkOut.Properties.Caption = "Keep files checked out (Updates file to repository without checking them in)"
        Me.chkKeepFilesChkOut.Size = New System.Drawing.Size(388, 24)
        Me.chkKeepFilesChkOut.TabIndex = 5
        '
        'chkDelFilesChkFold
        '
        Me.chkDelFilesChkFold.Location = New System.Drawing.Point(8, 67)
        Me.chkDelFilesChkFold.Name = "chkDelFilesChkFold"
        Me.chkDelFilesChkFold.Properties.Caption = "Delete files from check out folder after checking them in"
        Me.chkDelFilesChkFold.Size = New System.Drawing.Size(360, 19)
        Me.chkDelFilesChkFold.TabIndex = 4
        '
        'chkNewVer
        '
        Me.chkNewVer.Location = New System.Drawing.Point(8, 45)
        Me.chkNewVer.Name = "chkNewVer"
        Me.chkNewVer.Properties.Caption = "Create new version upon check in"
        Me.chkNewVer.Size = New System.Drawing.Size(360, 19)
        Me.chkNewVer.TabIndex = 3
        '
        'grpCheckOut
        '
        Me.grpCheckOut.Appearance.ForeColor = System.Drawing.Color.Black
        Me.grpCheckOut.Appearance.Options.UseForeColor = True
        Me.grpCheckOut.Controls.Add(Me.chkDblClickCheckout)
        Me.grpCheckOut.Controls.Add(Me.chkpdfeditor)
        Me.grpCheckOut.Controls.Add(Me.chkShowDlg)
        Me.grpCheckOut.Controls.Add(Me.chkInclFlder)
        Me.grpCheckOut.Controls.Add(Me.chkOpenFile)
        Me.grpCheckOut.Controls.Add(Me.rbtnOpen)
        Me.grpCheckOut.Location = New System.Drawing.Point(6, 57)
        Me.grpCheckOut.Name = "grpCheckOut"
        Me.grpCheckOut.Size = New System.Drawing.Size(400, 137)
        Me.grpCheckOut.TabIndex = 1
        Me.grpCheckOut.Text = "Check out: Use following settings as check out defaults"
        '
        'chkDblClickCheckout
        '
        Me.chkDblClickCheckout.Location = New System.Drawing.Point(8, 115)
        Me.chkDblClickCheckout.Name = "chkDblClickCheckout"
        Me.chkDblClickCheckout.Properties.Caption = "Checkout files for editing on double click."
        Me.chkDblClickCheckout.Size = New System.Drawing.Size(238, 19)
        Me.chkDblClickCheckout.TabIndex = 5
        '
        'chkpdfeditor
        '
        Me.chkpdfeditor.Location = New System.Drawing.Point(32, 64)
        Me.chkpdfeditor.Name = "chkpdfeditor"
        Me.chkpdfeditor.Properties.Caption = "Open pdf files in Docsvault PDF Editor"
        Me.chkpdfeditor.Size = New System.Drawing.Size(208, 19)
        Me.chkpdfeditor.TabIndex = 3
        '
        'chkShowDlg
        '
        Me.chkShowDlg.Location = New System.Drawing.Point(8, 83)
        Me.chkShowDlg.Name = "chkShowDlg"
        Me.chkShowDlg.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowDlg.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowDlg.Properties.AutoHeight = False
        Me.chkShowDlg.Properties.Caption = "Do not show the check out dialog box when upon Check Out operation. Instead use" & _
            " the above default settings to execute checkouts."
        Me.chkShowDlg.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkShowDlg.Size = New System.Drawing.Size(368, 32)
        Me.chkShowDlg.TabIndex = 4
        '
        'chkInclFlder
        '
        Me.chkInclFlder.Location = New System.Drawing.Point(8, 20)
        Me.chkInclFlder.Name = "chkInclFlder"
        Me.chkInclFlder.Properties.Caption = "Include subfolders and files when checking out folders"
        Me.chkInclFlder.Size = New System.Drawing.Size(360, 19)
        Me.chkInclFlder.TabIndex = 1
        '
        'chkOpenFile
        '
        Me.chkOpenFile.Location = New System.Drawing.Point(8, 42)
        Me.chkOpenFile.Name = "chkOpenFile"
        Me.chkOpenFile.Properties.Caption = "Open file in:"
        Me.chkOpenFile.Size = New System.Drawing.Size(80, 19)
        Me.chkOpenFile.TabIndex = 2
        '
        'rbtnOpen
        '
        Me.rbtnOpen.Location = New System.Drawing.Point(104, 41)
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
        Me.grpCheckoutLocation.Controls.Add(Me.btnBrowse)
        Me.grpCheckoutLocation.Controls.Add(Me.txtChkFld)
        Me.grpCheckoutLocation.Location = New System.Drawing.Point(6, 1)
        Me.grpCheckoutLocation.Name = "grpCheckoutLocation"
        Me.grpCheckoutLocation.Size = New System.Drawing.Size(400, 51)
        Me.grpCheckoutLocation.TabIndex = 0
        Me.grpCheckoutLocation.Text = "Check Out Location"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(364, 24)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 25)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "..."
        '
        'txtChkFld
        '
        Me.txtChkFld.EditValue = ""
        Me.txtChkFld.Location = New System.Drawing.Point(8, 24)
        Me.txtChkFld.Name = "txtChkFld"
        Me.txtChkFld.Properties.ReadOnly = True
        Me.txtChkFld.Size = New System.Drawing.Size(352, 20)
        Me.txtChkFld.TabIndex = 1
        '
        'tpRepository
        '
        Me.tpRepository.Controls.Add(Me.gbxArchive)
        Me.tpRepository.Controls.Add(Me.gbxRepositoryLocation)
        Me.tpRepository.Controls.Add(Me.gbxOptimization)
        Me.tpRepository.Controls.Add(Me.gbxBackupRestore)
        Me.tpRepository.Name = "tpRepository"
        Me.tpRepository.Size = New System.Drawing.Size(413, 312)
        Me.tpRepository.Text = "Repository"
        '
        'gbxArchive
        '
        Me.gbxArchive.Controls.Add(Me.cmdArchive)
        Me.gbxArchive.Controls.Add(Me.rbtnArchive)
        Me.gbxArchive.Controls.Add(Me.lblArchive)
        Me.gbxArchive.Location = New System.Drawing.Point(2, 238)
        Me.gbxArchive.Name = "gbxArchive"
        Me.gbxArchive.Size = New System.Drawing.Size(411, 71)
        Me.gbxArchive.TabIndex = 13
        Me.gbxArchive.Text = "Export Repository"
        '
        'cmdArchive
        '
        Me.cmdArchive.Location = New System.Drawing.Point(333, 41)
        Me.cmdArchive.Name = "cmdArchive"
        Me.cmdArchive.Size = New System.Drawing.Size(75, 25)
        Me.cmdArchive.TabIndex = 15
        Me.cmdArchive.Text = "&Export"
        '
        'rbtnArchive
        '
        Me.rbtnArchive.Location = New System.Drawing.Point(20, 41)
        Me.rbtnArchive.Name = "rbtnArchive"
        Me.rbtnArchive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnArchive.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnArchive.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnArchive.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CD/DVD"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Hard Drive")})
        Me.rbtnArchive.Size = New System.Drawing.Size(152, 23)
        Me.rbtnArchive.TabIndex = 14
        '
        'lblArchive
        '
        Me.lblArchive.Location = New System.Drawing.Point(8, 24)
        Me.lblArchive.Name = "lblArchive"
        Me.lblArchive.Size = New System.Drawing.Size(377, 16)
        Me.lblArchive.TabIndex = 13
        Me.lblArchive.Text = "Export the entire documents repository in a hierarchical folder structure "
        '
        'gbxRepositoryLocation
        '
        Me.gbxRepositoryLocation.Controls.Add(Me.lbl6)
        Me.gbxRepositoryLocation.Controls.Add(Me.cmdBrowseRepLocation)
        Me.gbxRepositoryLocation.Controls.Add(Me.txtRepository)
        Me.gbxRepositoryLocation.Controls.Add(Me.lblServerStatus)
        Me.gbxRepositoryLocation.Location = New System.Drawing.Point(2, 162)
        Me.gbxRepositoryLocation.Name = "gbxRepositoryLocation"
        Me.gbxRepositoryLocation.Size = New System.Drawing.Size(410, 72)
        Me.gbxRepositoryLocation.TabIndex = 10
        Me.gbxRepositoryLocation.Text = "Change Repository Location"
        '
        'lbl6
        '
        Me.lbl6.Location = New System.Drawing.Point(108, 22)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(228, 16)
        Me.lbl6.TabIndex = 12
        '
        'cmdBrowseRepLocation
        '
        Me.cmdBrowseRepLocation.Location = New System.Drawing.Point(332, 37)
        Me.cmdBrowseRepLocation.Name = "cmdBrowseRepLocation"
        Me.cmdBrowseRepLocation.Size = New System.Drawing.Size(75, 25)
        Me.cmdBrowseRepLocation.TabIndex = 11
        Me.cmdBrowseRepLocation.Text = "&Change"
        '
        'txtRepository
        '
        Me.txtRepository.Location = New System.Drawing.Point(8, 42)
        Me.txtRepository.Name = "txtRepository"
        Me.txtRepository.Size = New System.Drawing.Size(299, 20)
        Me.txtRepository.TabIndex = 10
        '
        'lblServerStatus
        '
        Me.lblServerStatus.Location = New System.Drawing.Point(8, 22)
        Me.lblServerStatus.Name = "lblServerStatus"
        Me.lblServerStatus.Size = New System.Drawing.Size(144, 16)
        Me.lblServerStatus.TabIndex = 0
        Me.lblServerStatus.Text = "Current Location:"
        '
        'gbxOptimization
        '
        Me.gbxOptimization.Controls.Add(Me.lblOptimize)
        Me.gbxOptimization.Controls.Add(Me.cmdOptimize)
        Me.gbxOptimization.Controls.Add(Me.cmbOptInterval)
        Me.gbxOptimization.Controls.Add(Me.cbxOptimize)
        Me.gbxOptimization.Controls.Add(Me.lblOptimization)
        Me.gbxOptimization.Location = New System.Drawing.Point(2, 78)
        Me.gbxOptimization.Name = "gbxOptimization"
        Me.gbxOptimization.Size = New System.Drawing.Size(410, 80)
        Me.gbxOptimization.TabIndex = 5
        Me.gbxOptimization.Text = "Optimization"
        '
        'lblOptimize
        '
        Me.lblOptimize.Location = New System.Drawing.Point(8, 60)
        Me.lblOptimize.Name = "lblOptimize"
        Me.lblOptimize.Size = New System.Drawing.Size(289, 15)
        Me.lblOptimize.TabIndex = 9
        Me.lblOptimize.Text = "Remind me to optimize the documents repository every:"
        '
        'cmdOptimize
        '
        Me.cmdOptimize.Location = New System.Drawing.Point(332, 23)
        Me.cmdOptimize.Name = "cmdOptimize"
        Me.cmdOptimize.Size = New System.Drawing.Size(75, 25)
        Me.cmdOptimize.TabIndex = 6
        Me.cmdOptimize.Text = "&Start Now"
        '
        'cmbOptInterval
        '
        Me.cmbOptInterval.EditValue = "15 Days"
        Me.cmbOptInterval.Location = New System.Drawing.Point(332, 54)
        Me.cmbOptInterval.Name = "cmbOptInterval"
        Me.cmbOptInterval.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOptInterval.Properties.Items.AddRange(New Object() {"15 Days", "30 Days", "45 Days"})
        Me.cmbOptInterval.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbOptInterval.Size = New System.Drawing.Size(75, 20)
        Me.cmbOptInterval.TabIndex = 8
        '
        'cbxOptimize
        '
        Me.cbxOptimize.Location = New System.Drawing.Point(8, 56)
        Me.cbxOptimize.Name = "cbxOptimize"
        Me.cbxOptimize.Properties.Caption = "Automatically optimize the documents repository every:"
        Me.cbxOptimize.Size = New System.Drawing.Size(320, 19)
        Me.cbxOptimize.TabIndex = 7
        Me.cbxOptimize.Visible = False
        '
        'lblOptimization
        '
        Me.lblOptimization.Location = New System.Drawing.Point(8, 25)
        Me.lblOptimization.Name = "lblOptimization"
        Me.lblOptimization.Size = New System.Drawing.Size(318, 32)
        Me.lblOptimization.TabIndex = 5
        Me.lblOptimization.Text = "Optimizing the documents repository helps keep the application running smoothly a" & _
            "nd frees up unused space."
        '
        'gbxBackupRestore
        '
        Me.gbxBackupRestore.Controls.Add(Me.cmdRestore)
        Me.gbxBackupRestore.Controls.Add(Me.cmdBackup)
        Me.gbxBackupRestore.Controls.Add(Me.lblBackupRestore)
        Me.gbxBackupRestore.Location = New System.Drawing.Point(2, 1)
        Me.gbxBackupRestore.Name = "gbxBackupRestore"
        Me.gbxBackupRestore.Size = New System.Drawing.Size(410, 73)
        Me.gbxBackupRestore.TabIndex = 1
        Me.gbxBackupRestore.Text = "Backup/Restore"
        '
        'cmdRestore
        '
        Me.cmdRestore.Location = New System.Drawing.Point(332, 46)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Size = New System.Drawing.Size(75, 25)
        Me.cmdRestore.TabIndex = 3
        Me.cmdRestore.Text = "&Restore"
        '
        'cmdBackup
        '
        Me.cmdBackup.Location = New System.Drawing.Point(332, 19)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Size = New System.Drawing.Size(75, 25)
        Me.cmdBackup.TabIndex = 2
        Me.cmdBackup.Text = "&Backup"
        '
        'lblBackupRestore
        '
        Me.lblBackupRestore.Location = New System.Drawing.Point(8, 27)
        Me.lblBackupRestore.Name = "lblBackupRestore"
        Me.lblBackupRestore.Size = New System.Drawing.Size(299, 44)
        Me.lblBackupRestore.TabIndex = 1
        Me.lblBackupRestore.Tag = ""
        Me.lblBackupRestore.Text = "Use this option to backup or restore entire repository to a Local/Network locatio" & _
            "n or directly to a CD/DVD media."
        '
        'tpOthers
        '
        Me.tpOthers.Controls.Add(Me.GroupControl1)
        Me.tpOthers.Controls.Add(Me.grpAuditTrail)
        Me.tpOthers.Controls.Add(Me.grpPurge)
        Me.tpOthers.Controls.Add(Me.grpCDBurning)
        Me.tpOthers.Name = "tpOthers"
        Me.tpOthers.Size = New System.Drawing.Size(413, 312)
        Me.tpOthers.Text = "Others"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.btnCustomizeFlag)
        Me.GroupControl1.Controls.Add(Me.lblFlag)
        Me.GroupControl1.Location = New System.Drawing.Point(6, 204)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(400, 50)
        Me.GroupControl1.TabIndex = 9
        Me.GroupControl1.Text = "Flag"
        '
        'btnCustomizeFlag
        '
        Me.btnCustomizeFlag.Location = New System.Drawing.Point(313, 22)
        Me.btnCustomizeFlag.Name = "btnCustomizeFlag"
        Me.btnCustomizeFlag.Size = New System.Drawing.Size(75, 25)
        Me.btnCustomizeFlag.TabIndex = 4
        Me.btnCustomizeFlag.Text = "&Customize..."
        '
        'lblFlag
        '
        Me.lblFlag.Location = New System.Drawing.Point(10, 23)
        Me.lblFlag.Name = "lblFlag"
        Me.lblFlag.Size = New System.Drawing.Size(273, 26)
        Me.lblFlag.TabIndex = 1
        Me.lblFlag.Text = "Use this option to customize your flags."
        '
        'grpAuditTrail
        '
        Me.grpAuditTrail.Controls.Add(Me.btnQuery)
        Me.grpAuditTrail.Controls.Add(Me.lblAuditTrail)
        Me.grpAuditTrail.Location = New System.Drawing.Point(7, 145)
        Me.grpAuditTrail.Name = "grpAuditTrail"
        Me.grpAuditTrail.Size = New System.Drawing.Size(399, 54)
        Me.grpAuditTrail.TabIndex = 8
        Me.grpAuditTrail.Text = "Audit Trail"
        '
        'btnQuery
        '
        Me.btnQuery.Location = New System.Drawing.Point(313, 24)
        Me.btnQuery.Name = "btnQuery"
        Me.btnQuery.Size = New System.Drawing.Size(75, 25)
        Me.btnQuery.TabIndex = 4
        Me.btnQuery.Text = "Query"
        '
        'lblAuditTrail
        '
        Me.lblAuditTrail.Location = New System.Drawing.Point(10, 21)
        Me.lblAuditTrail.Name = "lblAuditTrail"
        Me.lblAuditTrail.Size = New System.Drawing.Size(295, 32)
        Me.lblAuditTrail.TabIndex = 1
        Me.lblAuditTrail.Text = "Use this option to query events performed on documents from the audit trail data." & _
            ""
        '
        'grpPurge
        '
        Me.grpPurge.Controls.Add(Me.lblPurge)
        Me.grpPurge.Controls.Add(Me.cmdPurge)
        Me.grpPurge.Location = New System.Drawing.Point(6, 260)
        Me.grpPurge.Name = "grpPurge"
        Me.grpPurge.Size = New System.Drawing.Size(399, 50)
        Me.grpPurge.TabIndex = 7
        Me.grpPurge.Text = "Purge Documents"
        '
        'lblPurge
        '
        Me.lblPurge.Location = New System.Drawing.Point(10, 22)
        Me.lblPurge.Name = "lblPurge"
        Me.lblPurge.Size = New System.Drawing.Size(273, 26)
        Me.lblPurge.TabIndex = 3
        Me.lblPurge.Text = "Purge all files before a specified created or modified date. Use this option caref" & _
            "ully."
        '
        'cmdPurge
        '
        Me.cmdPurge.Location = New System.Drawing.Point(313, 21)
        Me.cmdPurge.Name = "cmdPurge"
        Me.cmdPurge.Size = New System.Drawing.Size(75, 25)
        Me.cmdPurge.TabIndex = 2
        Me.cmdPurge.Text = "&Purge..."
        '
        'grpCDBurning
        '
        Me.grpCDBurning.Appearance.ForeColor = System.Drawing.Color.Black
        Me.grpCDBurning.Appearance.Options.UseForeColor = True
        Me.grpCDBurning.Controls.Add(Me.cmbCD)
        Me.grpCDBurning.Controls.Add(Me.cbxVerifyData)
        Me.grpCDBurning.Controls.Add(Me.cmbDVD)
        Me.grpCDBurning.Controls.Add(Me.lblDVD)
        Me.grpCDBurning.Controls.Add(Me.lblCD)
        Me.grpCDBurning.Controls.Add(Me.cbxDirectBurn)
        Me.grpCDBurning.Controls.Add(Me.cmbDevice)
        Me.grpCDBurning.Controls.Add(Me.Label2)
        Me.grpCDBurning.Location = New System.Drawing.Point(6, 3)
        Me.grpCDBurning.Name = "grpCDBurning"
        Me.grpCDBurning.Size = New System.Drawing.Size(400, 137)
        Me.grpCDBurning.TabIndex = 6
        Me.grpCDBurning.Text = "CD/DVD Burning Defaults"
        '
        'cmbCD
        '
        Me.cmbCD.EditValue = ""
        Me.cmbCD.Location = New System.Drawing.Point(105, 52)
        Me.cmbCD.Name = "cmbCD"
        Me.cmbCD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCD.Properties.Items.AddRange(New Object() {"2x", "4x", "8x", "12x", "16x", "24x", "32x", "40x", "52x"})
        Me.cmbCD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbCD.Size = New System.Drawing.Size(88, 20)
        Me.cmbCD.TabIndex = 2
        '
        'cbxVerifyData
        '
        Me.cbxVerifyData.Location = New System.Drawing.Point(10, 74)
        Me.cbxVerifyData.Name = "cbxVerifyData"
        Me.cbxVerifyData.Properties.Caption = "Verify data after burning   "
        Me.cbxVerifyData.Size = New System.Drawing.Size(145, 19)
        Me.cbxVerifyData.TabIndex = 4
        '
        'cmbDVD
        '
        Me.cmbDVD.EditValue = ""
        Me.cmbDVD.Location = New System.Drawing.Point(295, 52)
        Me.cmbDVD.Name = "cmbDVD"
        Me.cmbDVD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDVD.Properties.Items.AddRange(New Object() {"2x", "4x", "8x"})
        Me.cmbDVD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDVD.Size = New System.Drawing.Size(93, 20)
        Me.cmbDVD.TabIndex = 3
        '
        'lblDVD
        '
        Me.lblDVD.Location = New System.Drawing.Point(195, 55)
        Me.lblDVD.Name = "lblDVD"
        Me.lblDVD.Size = New System.Drawing.Size(96, 16)
        Me.lblDVD.TabIndex = 8
        Me.lblDVD.Text = "DVD Write Speed:"
        '
        'lblCD
        '
        Me.lblCD.Location = New System.Drawing.Point(10, 55)
        Me.lblCD.Name = "lblCD"
        Me.lblCD.Size = New System.Drawing.Size(88, 16)
        Me.lblCD.TabIndex = 6
        Me.lblCD.Text = "CD Write Speed:"
        '
        'cbxDirectBurn
        '
        Me.cbxDirectBurn.Location = New System.Drawing.Point(10, 89)
        Me.cbxDirectBurn.Name = "cbxDirectBurn"
        Me.cbxDirectBurn.Properties.Appearance.Options.UseTextOptions = True
        Me.cbxDirectBurn.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.cbxDirectBurn.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cbxDirectBurn.Properties.AutoHeight = False
        Me.cbxDirectBurn.Properties.Caption = "Start burning files without prompting. (This option requires that you have a writ" & _
            "able media ready in your default device and will use above default settings) "
        Me.cbxDirectBurn.Size = New System.Drawing.Size(368, 48)
        Me.cbxDirectBurn.TabIndex = 5
        '
        'cmbDevice
        '
        Me.cmbDevice.EditValue = ""
        Me.cmbDevice.Location = New System.Drawing.Point(105, 22)
        Me.cmbDevice.Name = "cmbDevice"
        Me.cmbDevice.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDevice.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDevice.Size = New System.Drawing.Size(283, 20)
        Me.cmbDevice.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Default Device:"
        '
        'tpIndexing
        '
        Me.tpIndexing.Controls.Add(Me.GrpOCR)
        Me.tpIndexing.Controls.Add(Me.GrpIndex)
        Me.tpIndexing.Name = "tpIndexing"
        Me.tpIndexing.Size = New System.Drawing.Size(413, 312)
        Me.tpIndexing.Text = "Index/OCR"
        '
        'GrpOCR
        '
        Me.GrpOCR.Controls.Add(Me.chkOCR)
        Me.GrpOCR.Controls.Add(Me.lblOCRCount)
        Me.GrpOCR.Controls.Add(Me.lblOCRStatus)
        Me.GrpOCR.Location = New System.Drawing.Point(6, 101)
        Me.GrpOCR.Name = "GrpOCR"
        Me.GrpOCR.Size = New System.Drawing.Size(404, 78)
        Me.GrpOCR.TabIndex = 22
        Me.GrpOCR.Text = "OCR Options"
        '
        'chkOCR
        '
        Me.chkOCR.AutoSize = True
        Me.chkOCR.Location = New System.Drawing.Point(12, 55)
        Me.chkOCR.Name = "chkOCR"
        Me.chkOCR.Size = New System.Drawing.Size(122, 17)
        Me.chkOCR.TabIndex = 2
        Me.chkOCR.Text = "Disable OCR service"
        Me.chkOCR.UseVisualStyleBackColor = True
        '
        'lblOCRCount
        '
        Me.lblOCRCount.AutoSize = True
        Me.lblOCRCount.Location = New System.Drawing.Point(48, 30)
        Me.lblOCRCount.Name = "lblOCRCount"
        Me.lblOCRCount.Size = New System.Drawing.Size(36, 13)
        Me.lblOCRCount.TabIndex = 1
        Me.lblOCRCount.Text = "Count"
        '
        'lblOCRStatus
        '
        Me.lblOCRStatus.AutoSize = True
        Me.lblOCRStatus.Location = New System.Drawing.Point(9, 30)
        Me.lblOCRStatus.Name = "lblOCRStatus"
        Me.lblOCRStatus.Size = New System.Drawing.Size(42, 13)
        Me.lblOCRStatus.TabIndex = 0
        Me.lblOCRStatus.Text = "Status:"
        '
        'GrpIndex
        '
        Me.GrpIndex.Controls.Add(Me.chkIndex_Disable)
        Me.GrpIndex.Controls.Add(Me.btnReindex)
        Me.GrpIndex.Controls.Add(Me.Label5)
        Me.GrpIndex.Location = New System.Drawing.Point(5, 3)
        Me.GrpIndex.Name = "GrpIndex"
        Me.GrpIndex.Size = New System.Drawing.Size(404, 92)
        Me.GrpIndex.TabIndex = 21
        Me.GrpIndex.Text = "Indexing Options"
        '
        'chkIndex_Disable
        '
        Me.chkIndex_Disable.Location = New System.Drawing.Point(9, 28)
        Me.chkIndex_Disable.Name = "chkIndex_Disable"
        Me.chkIndex_Disable.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkIndex_Disable.Properties.Appearance.Options.UseForeColor = True
        Me.chkIndex_Disable.Properties.AutoHeight = False
        Me.chkIndex_Disable.Properties.Caption = "Disable indexing process"
        Me.chkIndex_Disable.Size = New System.Drawing.Size(162, 17)
        Me.chkIndex_Disable.TabIndex = 22
        '
        'btnReindex
        '
        Me.btnReindex.Location = New System.Drawing.Point(324, 56)
        Me.btnReindex.Name = "btnReindex"
        Me.btnReindex.Size = New System.Drawing.Size(75, 25)
        Me.btnReindex.TabIndex = 21
        Me.btnReindex.Text = "&Rebuild Index"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(312, 31)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Rebuild Index: click on this button to set all documents to be re-indexed."
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(376, 368)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 25)
        Me.cmdOk.TabIndex = 6
        Me.cmdOk.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(459, 368)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        '
        'MCDBurner
        '
        Me.MCDBurner.Enabled = True
        Me.MCDBurner.Location = New System.Drawing.Point(8, 360)
        Me.MCDBurner.Name = "MCDBurner"
        Me.MCDBurner.OcxState = CType(resources.GetObject("MCDBurner.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MCDBurner.Size = New System.Drawing.Size(32, 32)
        Me.MCDBurner.TabIndex = 8
        Me.MCDBurner.Visible = False
        '
        'frmOptions
        '
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(544, 394)
        Me.Controls.Add(Me.MCDBurner)
        Me.Controls.Add(Me.trvOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.tcOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Option Form"
        CType(Me.trvOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitle.ResumeLayout(False)
        CType(Me.tcOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcOptions.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        CType(Me.grpRebuiltIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRebuiltIndex.ResumeLayout(False)
        CType(Me.cbxIndexPrompt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDisplay.ResumeLayout(False)
        CType(Me.chkEvenRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSkins.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRowColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPdfOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOddRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMSOfficePlugins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMSOfficePlugins.ResumeLayout(False)
        CType(Me.chkStartDV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOutlookIntegrate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIntegrateMSOffice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStartup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStartup.ResumeLayout(False)
        CType(Me.cbxStartDocsvault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.grpDisplayTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDisplayTask.ResumeLayout(False)
        CType(Me.cbxSysTrayNotification.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPopUpReminders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFileTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFileTasks.ResumeLayout(False)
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
        CType(Me.chkDblClickCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkpdfeditor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDlg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInclFlder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpenFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCheckoutLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckoutLocation.ResumeLayout(False)
        CType(Me.txtChkFld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRepository.ResumeLayout(False)
        CType(Me.gbxArchive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxArchive.ResumeLayout(False)
        CType(Me.rbtnArchive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxRepositoryLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxRepositoryLocation.ResumeLayout(False)
        CType(Me.txtRepository.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxOptimization, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxOptimization.ResumeLayout(False)
        CType(Me.cmbOptInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxOptimize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxBackupRestore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxBackupRestore.ResumeLayout(False)
        Me.tpOthers.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.grpAuditTrail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuditTrail.ResumeLayout(False)
        CType(Me.grpPurge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPurge.ResumeLayout(False)
        CType(Me.grpCDBurning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCDBurning.ResumeLayout(False)
        CType(Me.cmbCD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVerifyData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDVD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDirectBurn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDevice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpIndexing.ResumeLayout(False)
        CType(Me.GrpOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOCR.ResumeLayout(False)
        Me.GrpOCR.PerformLayout()
        CType(Me.GrpIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpIndex.ResumeLayout(False)
        CType(Me.chkIndex_Disable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
