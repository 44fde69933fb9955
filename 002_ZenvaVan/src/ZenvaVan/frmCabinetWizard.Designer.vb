Namespace ZenvaVan
Partial Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCabinetWizard))
        Me.tabbctrlNew = New DevExpress.XtraTab.XtraTabControl
        Me.tabpageGeneral = New DevExpress.XtraTab.XtraTabPage
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl
        Me.cmdIconOk = New DevExpress.XtraEditors.SimpleButton
        Me.hypAddRemove = New DevExpress.XtraEditors.HyperLinkEdit
        Me.cmdIconClose = New DevExpress.XtraEditors.SimpleButton
        Me.gdIcon = New DevExpress.XtraGrid.GridControl
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard
        Me.lnkChangeIcon = New DevExpress.XtraEditors.HyperLinkEdit
        Me.PictIcon = New DevExpress.XtraEditors.PictureEdit
        Me.lblIcon = New DevExpress.XtraEditors.LabelControl
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl
        Me.lblName = New DevExpress.XtraEditors.LabelControl
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.tabpagProf = New DevExpress.XtraTab.XtraTabPage
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.chkFromTempProfile = New DevExpress.XtraEditors.CheckEdit
        Me.lkupProfieTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.tabpageSec = New DevExpress.XtraTab.XtraTabPage
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.chkFromTempSec = New DevExpress.XtraEditors.CheckEdit
        Me.lkupSecurityTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.Label3 = New DevExpress.XtraEditors.LabelControl
        Me.gdRight = New DevExpress.XtraGrid.GridControl
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tabpageAud = New DevExpress.XtraTab.XtraTabPage
        Me.pnlAudit = New DevExpress.XtraEditors.PanelControl
        Me.chkProfile = New DevExpress.XtraEditors.CheckEdit
        Me.chkNotes = New DevExpress.XtraEditors.CheckEdit
        Me.chkSubsettings = New DevExpress.XtraEditors.CheckEdit
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit
        Me.chkOverWrite = New DevExpress.XtraEditors.CheckEdit
        Me.chkExport = New DevExpress.XtraEditors.CheckEdit
        Me.chkFromTempAudit = New DevExpress.XtraEditors.CheckEdit
        Me.lkupAuditTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.lblAuditEvents = New DevExpress.XtraEditors.LabelControl
        Me.ChkAudit = New DevExpress.XtraEditors.CheckEdit
        Me.chkVersion = New DevExpress.XtraEditors.CheckEdit
        Me.chkView = New DevExpress.XtraEditors.CheckEdit
        Me.chkRoute = New DevExpress.XtraEditors.CheckEdit
        Me.chkRestore = New DevExpress.XtraEditors.CheckEdit
        Me.chkRename = New DevExpress.XtraEditors.CheckEdit
        Me.chkPerDeleted = New DevExpress.XtraEditors.CheckEdit
        Me.chkMoved2Trash = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedout = New DevExpress.XtraEditors.CheckEdit
        Me.chkMove = New DevExpress.XtraEditors.CheckEdit
        Me.chkCopy = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedin = New DevExpress.XtraEditors.CheckEdit
        Me.chkChangedOwner = New DevExpress.XtraEditors.CheckEdit
        Me.chkSecurity = New DevExpress.XtraEditors.CheckEdit
        Me.chkAdd = New DevExpress.XtraEditors.CheckEdit
        Me.chkAll = New DevExpress.XtraEditors.CheckEdit
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit
        Me.tabpageColoumnSetting = New DevExpress.XtraTab.XtraTabPage
        Me.ChkPropertyDisplay = New System.Windows.Forms.CheckBox
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gdDefCol = New DevExpress.XtraGrid.GridControl
        Me.gvDefCol = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.cmdRemoveProperty = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddProperty = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton
        Me.tabpageEmail = New DevExpress.XtraTab.XtraTabPage
        Me.pnlAlertsEvents = New DevExpress.XtraEditors.PanelControl
        Me.chkNotesE = New DevExpress.XtraEditors.CheckEdit
        Me.chkPrintE = New DevExpress.XtraEditors.CheckEdit
        Me.chkOverwriteE = New DevExpress.XtraEditors.CheckEdit
        Me.chkExportE = New DevExpress.XtraEditors.CheckEdit
        Me.Label7 = New DevExpress.XtraEditors.LabelControl
        Me.Label6 = New DevExpress.XtraEditors.LabelControl
        Me.chkAuditE = New DevExpress.XtraEditors.CheckEdit
        Me.chkVersionE = New DevExpress.XtraEditors.CheckEdit
        Me.chkScannedE = New DevExpress.XtraEditors.CheckEdit
        Me.chkSubsettingsE = New DevExpress.XtraEditors.CheckEdit
        Me.chkViewE = New DevExpress.XtraEditors.CheckEdit
        Me.chkRouteE = New DevExpress.XtraEditors.CheckEdit
        Me.chkRestoreE = New DevExpress.XtraEditors.CheckEdit
        Me.chkRenameE = New DevExpress.XtraEditors.CheckEdit
        Me.chkPerDeletedE = New DevExpress.XtraEditors.CheckEdit
        Me.chkProfileE = New DevExpress.XtraEditors.CheckEdit
        Me.chkMoved2TrashE = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedoutE = New DevExpress.XtraEditors.CheckEdit
        Me.chkMoveE = New DevExpress.XtraEditors.CheckEdit
        Me.chkCopyE = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedInE = New DevExpress.XtraEditors.CheckEdit
        Me.chkChangedOwnerE = New DevExpress.XtraEditors.CheckEdit
        Me.chkSecurityE = New DevExpress.XtraEditors.CheckEdit
        Me.chkAddE = New DevExpress.XtraEditors.CheckEdit
        Me.chkAllE = New DevExpress.XtraEditors.CheckEdit
        Me.cmbAlertTime = New DevExpress.XtraEditors.TimeEdit
        Me.lblAt = New DevExpress.XtraEditors.LabelControl
        Me.cmbDay = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbNotifyType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label5 = New DevExpress.XtraEditors.LabelControl
        Me.Label4 = New DevExpress.XtraEditors.LabelControl
        Me.txtEmailAlertName = New DevExpress.XtraEditors.TextEdit
        Me.tabPageSection = New DevExpress.XtraTab.XtraTabPage
        Me.pnlsectionNote = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.RdoSectype = New DevExpress.XtraEditors.RadioGroup
        Me.cmdEditSection = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveSection = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddSection = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDownSec = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUpSec = New DevExpress.XtraEditors.SimpleButton
        Me.gdSection = New DevExpress.XtraGrid.GridControl
        Me.gvSection = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdFinish = New DevExpress.XtraEditors.SimpleButton
        Me.cmdNext = New DevExpress.XtraEditors.SimpleButton
        Me.cmdPrev = New DevExpress.XtraEditors.SimpleButton
        Me.lblProgress = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl6 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        CType(Me.tabbctrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabbctrlNew.SuspendLayout()
        Me.tabpageGeneral.SuspendLayout()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkChangeIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpagProf.SuspendLayout()
        CType(Me.chkFromTempProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageSec.SuspendLayout()
        CType(Me.chkFromTempSec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageAud.SuspendLayout()
        CType(Me.pnlAudit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAudit.SuspendLayout()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverWrite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFromTempAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRoute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPerDeleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMoved2Trash.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageColoumnSetting.SuspendLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageEmail.SuspendLayout()
        CType(Me.pnlAlertsEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlertsEvents.SuspendLayout()
        CType(Me.chkNotesE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverwriteE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuditE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersionE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScannedE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingsE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkViewE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRouteE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRenameE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPerDeletedE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfileE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMoved2TrashE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedoutE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMoveE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedInE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedOwnerE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecurityE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailAlertName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSection.SuspendLayout()
        CType(Me.pnlsectionNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlsectionNote.SuspendLayout()
        CType(Me.RdoSectype.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl6.SuspendLayout()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabbctrlNew
        '
        Me.tabbctrlNew.Appearance.BackColor = System.Drawing.Color.White
        Me.tabbctrlNew.Appearance.Options.UseBackColor = True
        Me.tabbctrlNew.AppearancePage.Header.Options.UseTextOptions = True
        Me.tabbctrlNew.AppearancePage.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tabbctrlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabbctrlNew.Location = New System.Drawing.Point(0, 0)
        Me.tabbctrlNew.Name = "tabbctrlNew"
        Me.tabbctrlNew.SelectedTabPage = Me.tabpageGeneral
        Me.tabbctrlNew.Size = New System.Drawing.Size(432, 394)
        Me.tabbctrlNew.TabIndex = 1
        Me.tabbctrlNew.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabpageGeneral, Me.tabpagProf, Me.tabpageSec, Me.tabpageAud, Me.tabpageColoumnSetting, Me.tabpageEmail, Me.tabPageSection})
        Me.tabbctrlNew.TabPageWidth = 43
        Me.tabbctrlNew.TabStop = False
        Me.tabbctrlNew.Tag = ""
        '
        'tabpageGeneral
        '
        Me.tabpageGeneral.Controls.Add(Me.pnlIcon)
        Me.tabpageGeneral.Controls.Add(Me.lnkChangeIcon)
        Me.tabpageGeneral.Controls.Add(Me.PictIcon)
        Me.tabpageGeneral.Controls.Add(Me.lblIcon)
        Me.tabpageGeneral.Controls.Add(Me.lblDesc)
        Me.tabpageGeneral.Controls.Add(Me.lblName)
        Me.tabpageGeneral.Controls.Add(Me.txtName)
        Me.tabpageGeneral.Controls.Add(Me.txtDesc)
        Me.tabpageGeneral.Name = "tabpageGeneral"
        Me.tabpageGeneral.Size = New System.Drawing.Size(425, 365)
        Me.tabpageGeneral.Tag = "1"
        Me.tabpageGeneral.Text = "General"
        '
        'pnlIcon
        '
        Me.pnlIcon.Controls.Add(Me.cmdIconOk)
        Me.pnlIcon.Controls.Add(Me.hypAddRemove)
        Me.pnlIcon.Controls.Add(Me.cmdIconClose)
        Me.pnlIcon.Controls.Add(Me.gdIcon)
        Me.pnlIcon.Location = New System.Drawing.Point(98, 104)
        Me.pnlIcon.Name = "pnlIcon"
        Me.pnlIcon.Size = New System.Drawing.Size(308, 218)
        Me.pnlIcon.TabIndex = 124
        Me.pnlIcon.Visible = False
        '
        'cmdIconOk
        '
        Me.cmdIconOk.Location = New System.Drawing.Point(192, 190)
        Me.cmdIconOk.Name = "cmdIconOk"
        Me.cmdIconOk.Size = New System.Drawing.Size(52, 21)
        Me.cmdIconOk.TabIndex = 45
        Me.cmdIconOk.Text = "OK"
        '
        'hypAddRemove
        '
        Me.hypAddRemove.EditValue = "Add/Remove Icons"
        Me.hypAddRemove.Location = New System.Drawing.Point(5, 191)
        Me.hypAddRemove.Name = "hypAddRemove"
        Me.hypAddRemove.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypAddRemove.Properties.Appearance.Options.UseBackColor = True
        Me.hypAddRemove.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hypAddRemove.Size = New System.Drawing.Size(103, 18)
        Me.hypAddRemove.TabIndex = 44
        Me.hypAddRemove.Visible = False
        '
        'cmdIconClose
        '
        Me.cmdIconClose.Location = New System.Drawing.Point(249, 190)
        Me.cmdIconClose.Name = "cmdIconClose"
        Me.cmdIconClose.Size = New System.Drawing.Size(52, 21)
        Me.cmdIconClose.TabIndex = 43
        Me.cmdIconClose.Text = "Cancel"
        '
        'gdIcon
        '
        Me.gdIcon.Dock = System.Windows.Forms.DockStyle.Top
        Me.gdIcon.Location = New System.Drawing.Point(2, 2)
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.Size = New System.Drawing.Size(304, 182)
        Me.gdIcon.TabIndex = 32
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon})
        '
        'layoutIcon
        '
        Me.layoutIcon.ActiveFilterEnabled = False
        Me.layoutIcon.Appearance.FieldValue.BackColor = System.Drawing.Color.Transparent
        Me.layoutIcon.Appearance.FieldValue.Options.UseBackColor = True
        Me.layoutIcon.CardMinSize = New System.Drawing.Size(20, 20)
        Me.layoutIcon.DetailHeight = 50
        Me.layoutIcon.GridControl = Me.gdIcon
        Me.layoutIcon.Name = "layoutIcon"
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
        Me.layoutIcon.OptionsSelection.MultiSelect = True
        Me.layoutIcon.OptionsView.AllowHotTrackFields = False
        Me.layoutIcon.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.layoutIcon.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.layoutIcon.OptionsView.ShowCardCaption = False
        Me.layoutIcon.OptionsView.ShowCardExpandButton = False
        Me.layoutIcon.OptionsView.ShowCardLines = False
        Me.layoutIcon.OptionsView.ShowFieldHints = False
        Me.layoutIcon.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.layoutIcon.OptionsView.ShowHeaderPanel = False
        Me.layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.layoutIcon.SynchronizeClones = False
        Me.layoutIcon.TemplateCard = Me.layoutIconCard
        '
        'layoutIconCard
        '
        Me.layoutIconCard.ExpandButtonLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.layoutIconCard.GroupBordersVisible = False
        Me.layoutIconCard.Name = "layoutViewTemplateCard"
        '
        'lnkChangeIcon
        '
        Me.lnkChangeIcon.EditValue = "Change Icon"
        Me.lnkChangeIcon.Location = New System.Drawing.Point(125, 74)
        Me.lnkChangeIcon.Name = "lnkChangeIcon"
        Me.lnkChangeIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkChangeIcon.Properties.Appearance.Options.UseBackColor = True
        Me.lnkChangeIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkChangeIcon.Size = New System.Drawing.Size(90, 18)
        Me.lnkChangeIcon.TabIndex = 2
        '
        'PictIcon
        '
        Me.PictIcon.Location = New System.Drawing.Point(99, 73)
        Me.PictIcon.Name = "PictIcon"
        Me.PictIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIcon.Properties.Appearance.Options.UseBackColor = True
        Me.PictIcon.Properties.ShowMenu = False
        Me.PictIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PictIcon.Size = New System.Drawing.Size(20, 20)
        Me.PictIcon.TabIndex = 115
        Me.PictIcon.ToolTip = "Use Folder Template"
        '
        'lblIcon
        '
        Me.lblIcon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblIcon.Appearance.Options.UseBackColor = True
        Me.lblIcon.Appearance.Options.UseForeColor = True
        Me.lblIcon.Location = New System.Drawing.Point(66, 75)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(25, 13)
        Me.lblIcon.TabIndex = 114
        Me.lblIcon.Text = "Icon:"
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(34, 47)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(57, 13)
        Me.lblDesc.TabIndex = 112
        Me.lblDesc.Text = "Description:"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(17, 19)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(74, 13)
        Me.lblName.TabIndex = 111
        Me.lblName.Text = "Cabinet Name: "
        '
        'txtName
        '
        Me.txtName.EditValue = ""
        Me.txtName.Location = New System.Drawing.Point(99, 17)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 50
        Me.txtName.Size = New System.Drawing.Size(303, 20)
        Me.txtName.TabIndex = 0
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(99, 45)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 500
        Me.txtDesc.Size = New System.Drawing.Size(303, 20)
        Me.txtDesc.TabIndex = 1
        '
        'tabpagProf
        '
        Me.tabpagProf.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpagProf.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpagProf.Controls.Add(Me.LabelControl2)
        Me.tabpagProf.Controls.Add(Me.chkFromTempProfile)
        Me.tabpagProf.Controls.Add(Me.lkupProfieTemplate)
        Me.tabpagProf.Controls.Add(Me.gdProfile)
        Me.tabpagProf.Controls.Add(Me.Label1)
        Me.tabpagProf.Name = "tabpagProf"
        Me.tabpagProf.Padding = New System.Windows.Forms.Padding(10, 35, 10, 20)
        Me.tabpagProf.Size = New System.Drawing.Size(425, 365)
        Me.tabpagProf.Tag = "2"
        Me.tabpagProf.Text = "Profile"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.Location = New System.Drawing.Point(10, 348)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(345, 13)
        Me.LabelControl2.TabIndex = 69
        Me.LabelControl2.Text = "Note: All subfolders and files will inherit these Profile settings by default"
        '
        'chkFromTempProfile
        '
        Me.chkFromTempProfile.Location = New System.Drawing.Point(8, 10)
        Me.chkFromTempProfile.Name = "chkFromTempProfile"
        Me.chkFromTempProfile.Properties.Caption = " From Template"
        Me.chkFromTempProfile.Size = New System.Drawing.Size(97, 19)
        Me.chkFromTempProfile.TabIndex = 1
        '
        'lkupProfieTemplate
        '
        Me.lkupProfieTemplate.Enabled = False
        Me.lkupProfieTemplate.Location = New System.Drawing.Point(109, 9)
        Me.lkupProfieTemplate.Name = "lkupProfieTemplate"
        Me.lkupProfieTemplate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lkupProfieTemplate.Properties.Appearance.Options.UseBackColor = True
        Me.lkupProfieTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProfieTemplate.Properties.NullText = ""
        Me.lkupProfieTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        Me.lkupProfieTemplate.Size = New System.Drawing.Size(180, 20)
        Me.lkupProfieTemplate.TabIndex = 1
        '
        'gdProfile
        '
        Me.gdProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdProfile.Location = New System.Drawing.Point(10, 35)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(405, 310)
        Me.gdProfile.TabIndex = 1
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsCustomization.AllowColumnMoving = False
        Me.gvProfile.OptionsCustomization.AllowFilter = False
        Me.gvProfile.OptionsCustomization.AllowSort = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfile.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfile.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(20, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 1
        '
        'tabpageSec
        '
        Me.tabpageSec.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpageSec.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpageSec.Controls.Add(Me.cmdEdit)
        Me.tabpageSec.Controls.Add(Me.cmdAdd)
        Me.tabpageSec.Controls.Add(Me.cmdRemove)
        Me.tabpageSec.Controls.Add(Me.LabelControl1)
        Me.tabpageSec.Controls.Add(Me.chkFromTempSec)
        Me.tabpageSec.Controls.Add(Me.lkupSecurityTemplate)
        Me.tabpageSec.Controls.Add(Me.Label3)
        Me.tabpageSec.Controls.Add(Me.gdRight)
        Me.tabpageSec.Name = "tabpageSec"
        Me.tabpageSec.Size = New System.Drawing.Size(425, 365)
        Me.tabpageSec.Tag = "3"
        Me.tabpageSec.Text = "Security"
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(301, 320)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(54, 21)
        Me.cmdEdit.TabIndex = 71
        Me.cmdEdit.Text = "Edit"
        Me.cmdEdit.ToolTip = "Clicking this button will entirely remove the selected user or group from the rig" & _
            "hts table above"
        '
        'cmdAdd
        '
        Me.cmdAdd.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdAdd.Location = New System.Drawing.Point(241, 320)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(54, 21)
        Me.cmdAdd.TabIndex = 69
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.ToolTip = "Select appropriate rights for this user or group and click this button to assign " & _
            "the rights"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(361, 320)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(54, 21)
        Me.cmdRemove.TabIndex = 70
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.ToolTip = "Clicking this button will entirely remove the selected user or group from the rig" & _
            "hts table above"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(10, 347)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(354, 13)
        Me.LabelControl1.TabIndex = 68
        Me.LabelControl1.Text = "Note: All subfolders and files will inherit these Security settings by default"
        '
        'chkFromTempSec
        '
        Me.chkFromTempSec.Location = New System.Drawing.Point(8, 10)
        Me.chkFromTempSec.Name = "chkFromTempSec"
        Me.chkFromTempSec.Properties.Caption = " From Template"
        Me.chkFromTempSec.Size = New System.Drawing.Size(100, 19)
        Me.chkFromTempSec.TabIndex = 1
        '
        'lkupSecurityTemplate
        '
        Me.lkupSecurityTemplate.Enabled = False
        Me.lkupSecurityTemplate.Location = New System.Drawing.Point(109, 9)
        Me.lkupSecurityTemplate.Name = "lkupSecurityTemplate"
        Me.lkupSecurityTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupSecurityTemplate.Properties.NullText = ""
        Me.lkupSecurityTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        Me.lkupSecurityTemplate.Size = New System.Drawing.Size(180, 20)
        Me.lkupSecurityTemplate.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Black
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(16, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 3
        '
        'gdRight
        '
        Me.gdRight.Location = New System.Drawing.Point(10, 35)
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.Name = "gdRight"
        Me.gdRight.Size = New System.Drawing.Size(405, 279)
        Me.gdRight.TabIndex = 4
        Me.gdRight.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRight})
        '
        'gvRight
        '
        Me.gvRight.Appearance.Row.Options.UseTextOptions = True
        Me.gvRight.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gvRight.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.gvRight.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvRight.GridControl = Me.gdRight
        Me.gvRight.Name = "gvRight"
        Me.gvRight.OptionsBehavior.Editable = False
        Me.gvRight.OptionsCustomization.AllowColumnMoving = False
        Me.gvRight.OptionsCustomization.AllowFilter = False
        Me.gvRight.OptionsMenu.EnableColumnMenu = False
        Me.gvRight.OptionsMenu.EnableFooterMenu = False
        Me.gvRight.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRight.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRight.OptionsView.ColumnAutoWidth = False
        Me.gvRight.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvRight.OptionsView.ShowGroupPanel = False
        Me.gvRight.OptionsView.ShowHorzLines = False
        Me.gvRight.OptionsView.ShowIndicator = False
        Me.gvRight.OptionsView.ShowVertLines = False
        '
        'tabpageAud
        '
        Me.tabpageAud.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpageAud.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpageAud.Controls.Add(Me.pnlAudit)
        Me.tabpageAud.Controls.Add(Me.chkScanned)
        Me.tabpageAud.Name = "tabpageAud"
        Me.tabpageAud.Padding = New System.Windows.Forms.Padding(10)
        Me.tabpageAud.Size = New System.Drawing.Size(425, 365)
        Me.tabpageAud.Tag = "4"
        Me.tabpageAud.Text = "Audit"
        '
        'pnlAudit
        '
        Me.pnlAudit.Controls.Add(Me.chkProfile)
        Me.pnlAudit.Controls.Add(Me.chkNotes)
        Me.pnlAudit.Controls.Add(Me.chkSubsettings)
        Me.pnlAudit.Controls.Add(Me.chkPrint)
        Me.pnlAudit.Controls.Add(Me.chkOverWrite)
        Me.pnlAudit.Controls.Add(Me.chkExport)
        Me.pnlAudit.Controls.Add(Me.chkFromTempAudit)
        Me.pnlAudit.Controls.Add(Me.lkupAuditTemplate)
        Me.pnlAudit.Controls.Add(Me.lblAuditEvents)
        Me.pnlAudit.Controls.Add(Me.ChkAudit)
        Me.pnlAudit.Controls.Add(Me.chkVersion)
        Me.pnlAudit.Controls.Add(Me.chkView)
        Me.pnlAudit.Controls.Add(Me.chkRoute)
        Me.pnlAudit.Controls.Add(Me.chkRestore)
        Me.pnlAudit.Controls.Add(Me.chkRename)
        Me.pnlAudit.Controls.Add(Me.chkPerDeleted)
        Me.pnlAudit.Controls.Add(Me.chkMoved2Trash)
        Me.pnlAudit.Controls.Add(Me.chkCheckedout)
        Me.pnlAudit.Controls.Add(Me.chkMove)
        Me.pnlAudit.Controls.Add(Me.chkCopy)
        Me.pnlAudit.Controls.Add(Me.chkCheckedin)
        Me.pnlAudit.Controls.Add(Me.chkChangedOwner)
        Me.pnlAudit.Controls.Add(Me.chkSecurity)
        Me.pnlAudit.Controls.Add(Me.chkAdd)
        Me.pnlAudit.Controls.Add(Me.chkAll)
        Me.pnlAudit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAudit.Location = New System.Drawing.Point(10, 10)
        Me.pnlAudit.Name = "pnlAudit"
        Me.pnlAudit.Size = New System.Drawing.Size(405, 345)
        Me.pnlAudit.TabIndex = 76
        '
        'chkProfile
        '
        Me.chkProfile.Enabled = False
        Me.chkProfile.Location = New System.Drawing.Point(222, 131)
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = "Profile or Index Value Change"
        Me.chkProfile.Size = New System.Drawing.Size(173, 19)
        Me.chkProfile.TabIndex = 11
        '
        'chkNotes
        '
        Me.chkNotes.Enabled = False
        Me.chkNotes.Location = New System.Drawing.Point(222, 256)
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.Properties.Caption = "Document Notes Change"
        Me.chkNotes.Size = New System.Drawing.Size(168, 19)
        Me.chkNotes.TabIndex = 16
        '
        'chkSubsettings
        '
        Me.chkSubsettings.Enabled = False
        Me.chkSubsettings.Location = New System.Drawing.Point(21, 322)
        Me.chkSubsettings.Name = "chkSubsettings"
        Me.chkSubsettings.Properties.Caption = "Inherit these values for subfolders && files"
        Me.chkSubsettings.Size = New System.Drawing.Size(234, 19)
        Me.chkSubsettings.TabIndex = 18
        '
        'chkPrint
        '
        Me.chkPrint.Enabled = False
        Me.chkPrint.Location = New System.Drawing.Point(222, 281)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Caption = "Print from Preview"
        Me.chkPrint.Size = New System.Drawing.Size(122, 19)
        Me.chkPrint.TabIndex = 17
        '
        'chkOverWrite
        '
        Me.chkOverWrite.Enabled = False
        Me.chkOverWrite.Location = New System.Drawing.Point(222, 231)
        Me.chkOverWrite.Name = "chkOverWrite"
        Me.chkOverWrite.Properties.Caption = "Overwrite"
        Me.chkOverWrite.Size = New System.Drawing.Size(99, 19)
        Me.chkOverWrite.TabIndex = 15
        '
        'chkExport
        '
        Me.chkExport.Enabled = False
        Me.chkExport.Location = New System.Drawing.Point(45, 281)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Properties.Caption = "Export"
        Me.chkExport.Size = New System.Drawing.Size(66, 19)
        Me.chkExport.TabIndex = 8
        '
        'chkFromTempAudit
        '
        Me.chkFromTempAudit.Location = New System.Drawing.Point(9, 6)
        Me.chkFromTempAudit.Name = "chkFromTempAudit"
        Me.chkFromTempAudit.Properties.Caption = " From Template"
        Me.chkFromTempAudit.Size = New System.Drawing.Size(102, 19)
        Me.chkFromTempAudit.TabIndex = 1
        '
        'lkupAuditTemplate
        '
        Me.lkupAuditTemplate.Enabled = False
        Me.lkupAuditTemplate.Location = New System.Drawing.Point(111, 6)
        Me.lkupAuditTemplate.Name = "lkupAuditTemplate"
        Me.lkupAuditTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupAuditTemplate.Properties.NullText = ""
        Me.lkupAuditTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        Me.lkupAuditTemplate.Size = New System.Drawing.Size(180, 20)
        Me.lkupAuditTemplate.TabIndex = 1
        '
        'lblAuditEvents
        '
        Me.lblAuditEvents.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAuditEvents.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblAuditEvents.Appearance.Options.UseBackColor = True
        Me.lblAuditEvents.Appearance.Options.UseForeColor = True
        Me.lblAuditEvents.Location = New System.Drawing.Point(21, 39)
        Me.lblAuditEvents.Name = "lblAuditEvents"
        Me.lblAuditEvents.Size = New System.Drawing.Size(308, 13)
        Me.lblAuditEvents.TabIndex = 67
        Me.lblAuditEvents.Text = "Select all events that you would like to be logged for this object."
        '
        'ChkAudit
        '
        Me.ChkAudit.Enabled = False
        Me.ChkAudit.Location = New System.Drawing.Point(222, 106)
        Me.ChkAudit.Name = "ChkAudit"
        Me.ChkAudit.Properties.Caption = "Audit Settings Change"
        Me.ChkAudit.Size = New System.Drawing.Size(136, 19)
        Me.ChkAudit.TabIndex = 10
        '
        'chkVersion
        '
        Me.chkVersion.Enabled = False
        Me.chkVersion.Location = New System.Drawing.Point(222, 81)
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.Properties.Caption = "Version"
        Me.chkVersion.Size = New System.Drawing.Size(104, 19)
        Me.chkVersion.TabIndex = 9
        '
        'chkView
        '
        Me.chkView.Enabled = False
        Me.chkView.Location = New System.Drawing.Point(45, 81)
        Me.chkView.Name = "chkView"
        Me.chkView.Properties.Caption = "View"
        Me.chkView.Size = New System.Drawing.Size(88, 19)
        Me.chkView.TabIndex = 0
        '
        'chkRoute
        '
        Me.chkRoute.Enabled = False
        Me.chkRoute.Location = New System.Drawing.Point(45, 156)
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Properties.Caption = "Route"
        Me.chkRoute.Size = New System.Drawing.Size(88, 19)
        Me.chkRoute.TabIndex = 3
        '
        'chkRestore
        '
        Me.chkRestore.Enabled = False
        Me.chkRestore.Location = New System.Drawing.Point(222, 181)
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.Properties.Caption = "Restore from Recycle Bin"
        Me.chkRestore.Size = New System.Drawing.Size(152, 19)
        Me.chkRestore.TabIndex = 13
        '
        'chkRename
        '
        Me.chkRename.Enabled = False
        Me.chkRename.Location = New System.Drawing.Point(45, 181)
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Properties.Caption = "Rename"
        Me.chkRename.Size = New System.Drawing.Size(75, 19)
        Me.chkRename.TabIndex = 4
        '
        'chkPerDeleted
        '
        Me.chkPerDeleted.Enabled = False
        Me.chkPerDeleted.Location = New System.Drawing.Point(222, 206)
        Me.chkPerDeleted.Name = "chkPerDeleted"
        Me.chkPerDeleted.Properties.Caption = "Delete from Recycle Bin"
        Me.chkPerDeleted.Size = New System.Drawing.Size(136, 19)
        Me.chkPerDeleted.TabIndex = 14
        '
        'chkMoved2Trash
        '
        Me.chkMoved2Trash.Enabled = False
        Me.chkMoved2Trash.Location = New System.Drawing.Point(222, 156)
        Me.chkMoved2Trash.Name = "chkMoved2Trash"
        Me.chkMoved2Trash.Properties.Caption = "Delete"
        Me.chkMoved2Trash.Size = New System.Drawing.Size(128, 19)
        Me.chkMoved2Trash.TabIndex = 12
        '
        'chkCheckedout
        '
        Me.chkCheckedout.Enabled = False
        Me.chkCheckedout.Location = New System.Drawing.Point(45, 256)
        Me.chkCheckedout.Name = "chkCheckedout"
        Me.chkCheckedout.Properties.Caption = "Check Out"
        Me.chkCheckedout.Size = New System.Drawing.Size(112, 19)
        Me.chkCheckedout.TabIndex = 7
        '
        'chkMove
        '
        Me.chkMove.Enabled = False
        Me.chkMove.Location = New System.Drawing.Point(45, 206)
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Properties.Caption = "Move"
        Me.chkMove.Size = New System.Drawing.Size(112, 19)
        Me.chkMove.TabIndex = 5
        '
        'chkCopy
        '
        Me.chkCopy.Enabled = False
        Me.chkCopy.Location = New System.Drawing.Point(45, 131)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Properties.Caption = "Copy"
        Me.chkCopy.Size = New System.Drawing.Size(112, 19)
        Me.chkCopy.TabIndex = 2
        '
        'chkCheckedin
        '
        Me.chkCheckedin.Enabled = False
        Me.chkCheckedin.Location = New System.Drawing.Point(45, 231)
        Me.chkCheckedin.Name = "chkCheckedin"
        Me.chkCheckedin.Properties.Caption = "Check In"
        Me.chkCheckedin.Size = New System.Drawing.Size(112, 19)
        Me.chkCheckedin.TabIndex = 6
        '
        'chkChangedOwner
        '
        Me.chkChangedOwner.Enabled = False
        Me.chkChangedOwner.Location = New System.Drawing.Point(276, 322)
        Me.chkChangedOwner.Name = "chkChangedOwner"
        Me.chkChangedOwner.Properties.Caption = "Owner Change"
        Me.chkChangedOwner.Size = New System.Drawing.Size(53, 19)
        Me.chkChangedOwner.TabIndex = 15
        Me.chkChangedOwner.Visible = False
        '
        'chkSecurity
        '
        Me.chkSecurity.Enabled = False
        Me.chkSecurity.Location = New System.Drawing.Point(335, 323)
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Properties.Caption = "Security Change"
        Me.chkSecurity.Size = New System.Drawing.Size(53, 19)
        Me.chkSecurity.TabIndex = 14
        Me.chkSecurity.Visible = False
        '
        'chkAdd
        '
        Me.chkAdd.Enabled = False
        Me.chkAdd.Location = New System.Drawing.Point(45, 106)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Properties.Caption = "Import or Scan"
        Me.chkAdd.Properties.Tag = "I"
        Me.chkAdd.Size = New System.Drawing.Size(112, 19)
        Me.chkAdd.TabIndex = 1
        Me.chkAdd.Tag = ""
        '
        'chkAll
        '
        Me.chkAll.Enabled = False
        Me.chkAll.Location = New System.Drawing.Point(21, 56)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Caption = "Select all events/flags"
        Me.chkAll.Size = New System.Drawing.Size(160, 19)
        Me.chkAll.TabIndex = 2
        '
        'chkScanned
        '
        Me.chkScanned.Location = New System.Drawing.Point(310, 70)
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = "Scanned"
        Me.chkScanned.Size = New System.Drawing.Size(88, 19)
        Me.chkScanned.TabIndex = 69
        Me.chkScanned.Visible = False
        '
        'tabpageColoumnSetting
        '
        Me.tabpageColoumnSetting.Controls.Add(Me.ChkPropertyDisplay)
        Me.tabpageColoumnSetting.Controls.Add(Me.gdAssgProp)
        Me.tabpageColoumnSetting.Controls.Add(Me.gdAvailProp)
        Me.tabpageColoumnSetting.Controls.Add(Me.gdDefCol)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdRemoveProperty)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdAddProperty)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdDown)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdUp)
        Me.tabpageColoumnSetting.Name = "tabpageColoumnSetting"
        Me.tabpageColoumnSetting.Size = New System.Drawing.Size(425, 365)
        Me.tabpageColoumnSetting.Tag = "5"
        Me.tabpageColoumnSetting.Text = "Columns"
        '
        'ChkPropertyDisplay
        '
        Me.ChkPropertyDisplay.AutoSize = True
        Me.ChkPropertyDisplay.Location = New System.Drawing.Point(10, 8)
        Me.ChkPropertyDisplay.Name = "ChkPropertyDisplay"
        Me.ChkPropertyDisplay.Size = New System.Drawing.Size(118, 17)
        Me.ChkPropertyDisplay.TabIndex = 1
        Me.ChkPropertyDisplay.Text = "Customize Columns"
        Me.ChkPropertyDisplay.UseVisualStyleBackColor = True
        '
        'gdAssgProp
        '
        Me.gdAssgProp.Location = New System.Drawing.Point(226, 34)
        Me.gdAssgProp.MainView = Me.gvAssgProp
        Me.gdAssgProp.Name = "gdAssgProp"
        Me.gdAssgProp.Size = New System.Drawing.Size(160, 322)
        Me.gdAssgProp.TabIndex = 47
        Me.gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAssgProp})
        '
        'gvAssgProp
        '
        Me.gvAssgProp.GridControl = Me.gdAssgProp
        Me.gvAssgProp.Name = "gvAssgProp"
        Me.gvAssgProp.OptionsBehavior.Editable = False
        Me.gvAssgProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAssgProp.OptionsCustomization.AllowFilter = False
        Me.gvAssgProp.OptionsCustomization.AllowSort = False
        Me.gvAssgProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAssgProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAssgProp.OptionsView.ShowGroupPanel = False
        Me.gvAssgProp.OptionsView.ShowHorzLines = False
        Me.gvAssgProp.OptionsView.ShowIndicator = False
        Me.gvAssgProp.OptionsView.ShowVertLines = False
        '
        'gdAvailProp
        '
        Me.gdAvailProp.Location = New System.Drawing.Point(10, 179)
        Me.gdAvailProp.MainView = Me.gvAvailProp
        Me.gdAvailProp.Name = "gdAvailProp"
        Me.gdAvailProp.Size = New System.Drawing.Size(160, 177)
        Me.gdAvailProp.TabIndex = 46
        Me.gdAvailProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAvailProp})
        '
        'gvAvailProp
        '
        Me.gvAvailProp.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAvailProp.GridControl = Me.gdAvailProp
        Me.gvAvailProp.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.gvAvailProp.Name = "gvAvailProp"
        Me.gvAvailProp.OptionsBehavior.Editable = False
        Me.gvAvailProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAvailProp.OptionsCustomization.AllowFilter = False
        Me.gvAvailProp.OptionsMenu.EnableColumnMenu = False
        Me.gvAvailProp.OptionsMenu.EnableFooterMenu = False
        Me.gvAvailProp.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvAvailProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAvailProp.OptionsView.ColumnAutoWidth = False
        Me.gvAvailProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAvailProp.OptionsView.ShowGroupPanel = False
        Me.gvAvailProp.OptionsView.ShowHorzLines = False
        Me.gvAvailProp.OptionsView.ShowIndicator = False
        Me.gvAvailProp.OptionsView.ShowVertLines = False
        '
        'gdDefCol
        '
        Me.gdDefCol.Location = New System.Drawing.Point(10, 34)
        Me.gdDefCol.MainView = Me.gvDefCol
        Me.gdDefCol.Name = "gdDefCol"
        Me.gdDefCol.Size = New System.Drawing.Size(160, 142)
        Me.gdDefCol.TabIndex = 45
        Me.gdDefCol.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDefCol})
        '
        'gvDefCol
        '
        Me.gvDefCol.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn2})
        Me.gvDefCol.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvDefCol.GridControl = Me.gdDefCol
        Me.gvDefCol.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.gvDefCol.Name = "gvDefCol"
        Me.gvDefCol.OptionsBehavior.Editable = False
        Me.gvDefCol.OptionsCustomization.AllowColumnMoving = False
        Me.gvDefCol.OptionsCustomization.AllowFilter = False
        Me.gvDefCol.OptionsLayout.Columns.AddNewColumns = False
        Me.gvDefCol.OptionsMenu.EnableColumnMenu = False
        Me.gvDefCol.OptionsMenu.EnableFooterMenu = False
        Me.gvDefCol.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvDefCol.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDefCol.OptionsView.ColumnAutoWidth = False
        Me.gvDefCol.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvDefCol.OptionsView.ShowGroupPanel = False
        Me.gvDefCol.OptionsView.ShowHorzLines = False
        Me.gvDefCol.OptionsView.ShowIndicator = False
        Me.gvDefCol.OptionsView.ShowVertLines = False
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "GridColumn2"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Width = 193
        '
        'cmdRemoveProperty
        '
        Me.cmdRemoveProperty.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveProperty.Appearance.Options.UseForeColor = True
        Me.cmdRemoveProperty.Location = New System.Drawing.Point(181, 199)
        Me.cmdRemoveProperty.Name = "cmdRemoveProperty"
        Me.cmdRemoveProperty.Size = New System.Drawing.Size(36, 21)
        Me.cmdRemoveProperty.TabIndex = 2
        Me.cmdRemoveProperty.Text = "<"
        '
        'cmdAddProperty
        '
        Me.cmdAddProperty.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAddProperty.Appearance.Options.UseForeColor = True
        Me.cmdAddProperty.Location = New System.Drawing.Point(181, 169)
        Me.cmdAddProperty.Name = "cmdAddProperty"
        Me.cmdAddProperty.Size = New System.Drawing.Size(36, 21)
        Me.cmdAddProperty.TabIndex = 1
        Me.cmdAddProperty.Text = ">"
        '
        'cmdDown
        '
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(392, 198)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(24, 32)
        Me.cmdDown.TabIndex = 4
        Me.cmdDown.ToolTip = "Move Down"
        '
        'cmdUp
        '
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.Location = New System.Drawing.Point(391, 159)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(24, 32)
        Me.cmdUp.TabIndex = 3
        Me.cmdUp.ToolTip = "Move Up"
        '
        'tabpageEmail
        '
        Me.tabpageEmail.Controls.Add(Me.pnlAlertsEvents)
        Me.tabpageEmail.Controls.Add(Me.cmbAlertTime)
        Me.tabpageEmail.Controls.Add(Me.lblAt)
        Me.tabpageEmail.Controls.Add(Me.cmbDay)
        Me.tabpageEmail.Controls.Add(Me.cmbNotifyType)
        Me.tabpageEmail.Controls.Add(Me.Label5)
        Me.tabpageEmail.Controls.Add(Me.Label4)
        Me.tabpageEmail.Controls.Add(Me.txtEmailAlertName)
        Me.tabpageEmail.Name = "tabpageEmail"
        Me.tabpageEmail.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.tabpageEmail.Size = New System.Drawing.Size(425, 365)
        Me.tabpageEmail.Tag = "6"
        Me.tabpageEmail.Text = "Alerts"
        '
        'pnlAlertsEvents
        '
        Me.pnlAlertsEvents.Controls.Add(Me.chkNotesE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkPrintE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkOverwriteE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkExportE)
        Me.pnlAlertsEvents.Controls.Add(Me.Label7)
        Me.pnlAlertsEvents.Controls.Add(Me.Label6)
        Me.pnlAlertsEvents.Controls.Add(Me.chkAuditE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkVersionE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkScannedE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkSubsettingsE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkViewE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkRouteE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkRestoreE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkRenameE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkPerDeletedE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkProfileE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkMoved2TrashE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkCheckedoutE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkMoveE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkCopyE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkCheckedInE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkChangedOwnerE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkSecurityE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkAddE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkAllE)
        Me.pnlAlertsEvents.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAlertsEvents.Location = New System.Drawing.Point(10, 81)
        Me.pnlAlertsEvents.Name = "pnlAlertsEvents"
        Me.pnlAlertsEvents.Size = New System.Drawing.Size(405, 274)
        Me.pnlAlertsEvents.TabIndex = 90
        '
        'chkNotesE
        '
        Me.chkNotesE.Location = New System.Drawing.Point(209, 195)
        Me.chkNotesE.Name = "chkNotesE"
        Me.chkNotesE.Properties.Caption = "Document Notes Change"
        Me.chkNotesE.Size = New System.Drawing.Size(168, 19)
        Me.chkNotesE.TabIndex = 16
        '
        'chkPrintE
        '
        Me.chkPrintE.Location = New System.Drawing.Point(209, 218)
        Me.chkPrintE.Name = "chkPrintE"
        Me.chkPrintE.Properties.Caption = "Print from Preview"
        Me.chkPrintE.Size = New System.Drawing.Size(122, 19)
        Me.chkPrintE.TabIndex = 17
        '
        'chkOverwriteE
        '
        Me.chkOverwriteE.Location = New System.Drawing.Point(209, 172)
        Me.chkOverwriteE.Name = "chkOverwriteE"
        Me.chkOverwriteE.Properties.Caption = "Overwrite"
        Me.chkOverwriteE.Size = New System.Drawing.Size(99, 19)
        Me.chkOverwriteE.TabIndex = 15
        '
        'chkExportE
        '
        Me.chkExportE.Location = New System.Drawing.Point(25, 218)
        Me.chkExportE.Name = "chkExportE"
        Me.chkExportE.Properties.Caption = "Export"
        Me.chkExportE.Size = New System.Drawing.Size(66, 19)
        Me.chkExportE.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Appearance.Options.UseBackColor = True
        Me.Label7.Location = New System.Drawing.Point(3, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 13)
        Me.Label7.TabIndex = 44
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.DimGray
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(3, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 43
        '
        'chkAuditE
        '
        Me.chkAuditE.Location = New System.Drawing.Point(209, 57)
        Me.chkAuditE.Name = "chkAuditE"
        Me.chkAuditE.Properties.Caption = "Audit Settings Change"
        Me.chkAuditE.Size = New System.Drawing.Size(136, 19)
        Me.chkAuditE.TabIndex = 10
        '
        'chkVersionE
        '
        Me.chkVersionE.Location = New System.Drawing.Point(209, 34)
        Me.chkVersionE.Name = "chkVersionE"
        Me.chkVersionE.Properties.Caption = "Version"
        Me.chkVersionE.Size = New System.Drawing.Size(104, 19)
        Me.chkVersionE.TabIndex = 9
        '
        'chkScannedE
        '
        Me.chkScannedE.Location = New System.Drawing.Point(330, 25)
        Me.chkScannedE.Name = "chkScannedE"
        Me.chkScannedE.Properties.Caption = "Scanned"
        Me.chkScannedE.Size = New System.Drawing.Size(88, 19)
        Me.chkScannedE.TabIndex = 33
        Me.chkScannedE.Visible = False
        '
        'chkSubsettingsE
        '
        Me.chkSubsettingsE.Location = New System.Drawing.Point(4, 252)
        Me.chkSubsettingsE.Name = "chkSubsettingsE"
        Me.chkSubsettingsE.Properties.Caption = "Inherit these values for subfolders && files"
        Me.chkSubsettingsE.Size = New System.Drawing.Size(229, 19)
        Me.chkSubsettingsE.TabIndex = 18
        '
        'chkViewE
        '
        Me.chkViewE.Location = New System.Drawing.Point(25, 34)
        Me.chkViewE.Name = "chkViewE"
        Me.chkViewE.Properties.Caption = "View"
        Me.chkViewE.Size = New System.Drawing.Size(88, 19)
        Me.chkViewE.TabIndex = 0
        '
        'chkRouteE
        '
        Me.chkRouteE.Location = New System.Drawing.Point(25, 103)
        Me.chkRouteE.Name = "chkRouteE"
        Me.chkRouteE.Properties.Caption = "Route"
        Me.chkRouteE.Size = New System.Drawing.Size(88, 19)
        Me.chkRouteE.TabIndex = 3
        '
        'chkRestoreE
        '
        Me.chkRestoreE.Location = New System.Drawing.Point(209, 126)
        Me.chkRestoreE.Name = "chkRestoreE"
        Me.chkRestoreE.Properties.Caption = "Restore from Recycle Bin"
        Me.chkRestoreE.Size = New System.Drawing.Size(152, 19)
        Me.chkRestoreE.TabIndex = 13
        '
        'chkRenameE
        '
        Me.chkRenameE.Location = New System.Drawing.Point(25, 126)
        Me.chkRenameE.Name = "chkRenameE"
        Me.chkRenameE.Properties.Caption = "Rename"
        Me.chkRenameE.Size = New System.Drawing.Size(75, 19)
        Me.chkRenameE.TabIndex = 4
        '
        'chkPerDeletedE
        '
        Me.chkPerDeletedE.Location = New System.Drawing.Point(209, 149)
        Me.chkPerDeletedE.Name = "chkPerDeletedE"
        Me.chkPerDeletedE.Properties.Caption = "Delete from Recycle Bin"
        Me.chkPerDeletedE.Size = New System.Drawing.Size(136, 19)
        Me.chkPerDeletedE.TabIndex = 14
        '
        'chkProfileE
        '
        Me.chkProfileE.Location = New System.Drawing.Point(209, 80)
        Me.chkProfileE.Name = "chkProfileE"
        Me.chkProfileE.Properties.Caption = "Profile or Index Value Change"
        Me.chkProfileE.Size = New System.Drawing.Size(171, 19)
        Me.chkProfileE.TabIndex = 11
        '
        'chkMoved2TrashE
        '
        Me.chkMoved2TrashE.Location = New System.Drawing.Point(209, 103)
        Me.chkMoved2TrashE.Name = "chkMoved2TrashE"
        Me.chkMoved2TrashE.Properties.Caption = "Delete"
        Me.chkMoved2TrashE.Size = New System.Drawing.Size(128, 19)
        Me.chkMoved2TrashE.TabIndex = 12
        '
        'chkCheckedoutE
        '
        Me.chkCheckedoutE.Location = New System.Drawing.Point(25, 195)
        Me.chkCheckedoutE.Name = "chkCheckedoutE"
        Me.chkCheckedoutE.Properties.Caption = "Check Out"
        Me.chkCheckedoutE.Size = New System.Drawing.Size(112, 19)
        Me.chkCheckedoutE.TabIndex = 7
        '
        'chkMoveE
        '
        Me.chkMoveE.Location = New System.Drawing.Point(25, 149)
        Me.chkMoveE.Name = "chkMoveE"
        Me.chkMoveE.Properties.Caption = "Move"
        Me.chkMoveE.Size = New System.Drawing.Size(112, 19)
        Me.chkMoveE.TabIndex = 5
        '
        'chkCopyE
        '
        Me.chkCopyE.Location = New System.Drawing.Point(25, 80)
        Me.chkCopyE.Name = "chkCopyE"
        Me.chkCopyE.Properties.Caption = "Copy"
        Me.chkCopyE.Size = New System.Drawing.Size(112, 19)
        Me.chkCopyE.TabIndex = 2
        '
        'chkCheckedInE
        '
        Me.chkCheckedInE.Location = New System.Drawing.Point(25, 172)
        Me.chkCheckedInE.Name = "chkCheckedInE"
        Me.chkCheckedInE.Properties.Caption = "Check In"
        Me.chkCheckedInE.Size = New System.Drawing.Size(112, 19)
        Me.chkCheckedInE.TabIndex = 6
        '
        'chkChangedOwnerE
        '
        Me.chkChangedOwnerE.Location = New System.Drawing.Point(233, 252)
        Me.chkChangedOwnerE.Name = "chkChangedOwnerE"
        Me.chkChangedOwnerE.Properties.Caption = "Owner Change"
        Me.chkChangedOwnerE.Size = New System.Drawing.Size(53, 19)
        Me.chkChangedOwnerE.TabIndex = 18
        Me.chkChangedOwnerE.Visible = False
        '
        'chkSecurityE
        '
        Me.chkSecurityE.Location = New System.Drawing.Point(300, 252)
        Me.chkSecurityE.Name = "chkSecurityE"
        Me.chkSecurityE.Properties.Caption = "Security Change"
        Me.chkSecurityE.Size = New System.Drawing.Size(61, 19)
        Me.chkSecurityE.TabIndex = 17
        Me.chkSecurityE.Visible = False
        '
        'chkAddE
        '
        Me.chkAddE.Location = New System.Drawing.Point(25, 57)
        Me.chkAddE.Name = "chkAddE"
        Me.chkAddE.Properties.Caption = "Import or Scan"
        Me.chkAddE.Properties.Tag = "I"
        Me.chkAddE.Size = New System.Drawing.Size(112, 19)
        Me.chkAddE.TabIndex = 1
        '
        'chkAllE
        '
        Me.chkAllE.Location = New System.Drawing.Point(4, 5)
        Me.chkAllE.Name = "chkAllE"
        Me.chkAllE.Properties.Caption = "Select all events to be emailed"
        Me.chkAllE.Size = New System.Drawing.Size(190, 19)
        Me.chkAllE.TabIndex = 5
        '
        'cmbAlertTime
        '
        Me.cmbAlertTime.EditValue = New Date(2009, 12, 22, 0, 0, 0, 0)
        Me.cmbAlertTime.Location = New System.Drawing.Point(104, 55)
        Me.cmbAlertTime.Name = "cmbAlertTime"
        Me.cmbAlertTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.cmbAlertTime.Properties.Mask.EditMask = "t"
        Me.cmbAlertTime.Size = New System.Drawing.Size(73, 20)
        Me.cmbAlertTime.TabIndex = 4
        Me.cmbAlertTime.Visible = False
        '
        'lblAt
        '
        Me.lblAt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAt.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblAt.Appearance.Options.UseBackColor = True
        Me.lblAt.Appearance.Options.UseForeColor = True
        Me.lblAt.Location = New System.Drawing.Point(89, 59)
        Me.lblAt.Name = "lblAt"
        Me.lblAt.Size = New System.Drawing.Size(14, 13)
        Me.lblAt.TabIndex = 53
        Me.lblAt.Text = "at:"
        Me.lblAt.Visible = False
        '
        'cmbDay
        '
        Me.cmbDay.Location = New System.Drawing.Point(212, 31)
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDay.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDay.Size = New System.Drawing.Size(65, 20)
        Me.cmbDay.TabIndex = 3
        Me.cmbDay.Visible = False
        '
        'cmbNotifyType
        '
        Me.cmbNotifyType.Location = New System.Drawing.Point(104, 31)
        Me.cmbNotifyType.Name = "cmbNotifyType"
        Me.cmbNotifyType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbNotifyType.Properties.Items.AddRange(New Object() {"Immediate", "Daily", "Weekly", "Monthly"})
        Me.cmbNotifyType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbNotifyType.Size = New System.Drawing.Size(102, 20)
        Me.cmbNotifyType.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label5.Appearance.Options.UseBackColor = True
        Me.Label5.Appearance.Options.UseForeColor = True
        Me.Label5.Location = New System.Drawing.Point(12, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "Alert Frequency:"
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label4.Appearance.Options.UseBackColor = True
        Me.Label4.Appearance.Options.UseForeColor = True
        Me.Label4.Location = New System.Drawing.Point(10, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Email Alert Name:"
        '
        'txtEmailAlertName
        '
        Me.txtEmailAlertName.EditValue = ""
        Me.txtEmailAlertName.Location = New System.Drawing.Point(104, 6)
        Me.txtEmailAlertName.Name = "txtEmailAlertName"
        Me.txtEmailAlertName.Properties.MaxLength = 249
        Me.txtEmailAlertName.Size = New System.Drawing.Size(271, 20)
        Me.txtEmailAlertName.TabIndex = 1
        '
        'tabPageSection
        '
        Me.tabPageSection.Controls.Add(Me.pnlsectionNote)
        Me.tabPageSection.Controls.Add(Me.RdoSectype)
        Me.tabPageSection.Controls.Add(Me.cmdEditSection)
        Me.tabPageSection.Controls.Add(Me.cmdRemoveSection)
        Me.tabPageSection.Controls.Add(Me.cmdAddSection)
        Me.tabPageSection.Controls.Add(Me.cmdDownSec)
        Me.tabPageSection.Controls.Add(Me.cmdUpSec)
        Me.tabPageSection.Controls.Add(Me.gdSection)
        Me.tabPageSection.Controls.Add(Me.LabelControl5)
        Me.tabPageSection.Name = "tabPageSection"
        Me.tabPageSection.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.tabPageSection.Size = New System.Drawing.Size(425, 365)
        Me.tabPageSection.Tag = "7"
        Me.tabPageSection.Text = "Sections"
        '
        'pnlsectionNote
        '
        Me.pnlsectionNote.Controls.Add(Me.LabelControl6)
        Me.pnlsectionNote.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlsectionNote.Location = New System.Drawing.Point(10, 273)
        Me.pnlsectionNote.Name = "pnlsectionNote"
        Me.pnlsectionNote.Size = New System.Drawing.Size(405, 82)
        Me.pnlsectionNote.TabIndex = 97
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl6.Appearance.Options.UseBackColor = True
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelControl6.Location = New System.Drawing.Point(2, 2)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LabelControl6.Size = New System.Drawing.Size(401, 78)
        Me.LabelControl6.TabIndex = 96
        Me.LabelControl6.Text = resources.GetString("LabelControl6.Text")
        '
        'RdoSectype
        '
        Me.RdoSectype.EditValue = 0
        Me.RdoSectype.Location = New System.Drawing.Point(10, 41)
        Me.RdoSectype.Name = "RdoSectype"
        Me.RdoSectype.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Apply these sections to the current folder"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Apply these sections to all folders immediately under this folder")})
        Me.RdoSectype.Size = New System.Drawing.Size(405, 48)
        Me.RdoSectype.TabIndex = 1
        '
        'cmdEditSection
        '
        Me.cmdEditSection.Location = New System.Drawing.Point(266, 246)
        Me.cmdEditSection.Name = "cmdEditSection"
        Me.cmdEditSection.Size = New System.Drawing.Size(54, 21)
        Me.cmdEditSection.TabIndex = 2
        Me.cmdEditSection.Text = "&Edit"
        '
        'cmdRemoveSection
        '
        Me.cmdRemoveSection.Location = New System.Drawing.Point(328, 246)
        Me.cmdRemoveSection.Name = "cmdRemoveSection"
        Me.cmdRemoveSection.Size = New System.Drawing.Size(54, 21)
        Me.cmdRemoveSection.TabIndex = 3
        Me.cmdRemoveSection.Text = "&Remove"
        '
        'cmdAddSection
        '
        Me.cmdAddSection.Location = New System.Drawing.Point(204, 246)
        Me.cmdAddSection.Name = "cmdAddSection"
        Me.cmdAddSection.Size = New System.Drawing.Size(54, 21)
        Me.cmdAddSection.TabIndex = 1
        Me.cmdAddSection.Text = "A&dd"
        '
        'cmdDownSec
        '
        Me.cmdDownSec.Image = CType(resources.GetObject("cmdDownSec.Image"), System.Drawing.Image)
        Me.cmdDownSec.Location = New System.Drawing.Point(391, 169)
        Me.cmdDownSec.Name = "cmdDownSec"
        Me.cmdDownSec.Size = New System.Drawing.Size(24, 32)
        Me.cmdDownSec.TabIndex = 92
        Me.cmdDownSec.ToolTip = "Move Down"
        '
        'cmdUpSec
        '
        Me.cmdUpSec.Image = CType(resources.GetObject("cmdUpSec.Image"), System.Drawing.Image)
        Me.cmdUpSec.Location = New System.Drawing.Point(391, 131)
        Me.cmdUpSec.Name = "cmdUpSec"
        Me.cmdUpSec.Size = New System.Drawing.Size(24, 32)
        Me.cmdUpSec.TabIndex = 91
        Me.cmdUpSec.ToolTip = "Move Up"
        '
        'gdSection
        '
        Me.gdSection.Location = New System.Drawing.Point(10, 97)
        Me.gdSection.MainView = Me.gvSection
        Me.gdSection.Name = "gdSection"
        Me.gdSection.Size = New System.Drawing.Size(372, 141)
        Me.gdSection.TabIndex = 90
        Me.gdSection.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSection, Me.GridView2})
        '
        'gvSection
        '
        Me.gvSection.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gvSection.GridControl = Me.gdSection
        Me.gvSection.Name = "gvSection"
        Me.gvSection.OptionsBehavior.Editable = False
        Me.gvSection.OptionsCustomization.AllowColumnMoving = False
        Me.gvSection.OptionsCustomization.AllowFilter = False
        Me.gvSection.OptionsCustomization.AllowSort = False
        Me.gvSection.OptionsMenu.EnableColumnMenu = False
        Me.gvSection.OptionsMenu.EnableFooterMenu = False
        Me.gvSection.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvSection.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvSection.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSection.OptionsSelection.UseIndicatorForSelection = False
        Me.gvSection.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvSection.OptionsView.ShowGroupPanel = False
        Me.gvSection.OptionsView.ShowIndicator = False
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.gdSection
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsCustomization.AllowColumnMoving = False
        Me.GridView2.OptionsCustomization.AllowFilter = False
        Me.GridView2.OptionsCustomization.AllowSort = False
        Me.GridView2.OptionsMenu.EnableColumnMenu = False
        Me.GridView2.OptionsMenu.EnableFooterMenu = False
        Me.GridView2.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView2.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridView2.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridView2.OptionsSelection.MultiSelect = True
        Me.GridView2.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowIndicator = False
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl5.Location = New System.Drawing.Point(10, 5)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(404, 27)
        Me.LabelControl5.TabIndex = 89
        Me.LabelControl5.Text = "Folder sections allow you to further classify contents of a folder into different" & _
            " sections."
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.cmdCancel)
        Me.PanelControl1.Controls.Add(Me.cmdFinish)
        Me.PanelControl1.Controls.Add(Me.cmdNext)
        Me.PanelControl1.Controls.Add(Me.cmdPrev)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 394)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(582, 40)
        Me.PanelControl1.TabIndex = 8
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(492, 11)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdFinish
        '
        Me.cmdFinish.Location = New System.Drawing.Point(415, 11)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(73, 21)
        Me.cmdFinish.TabIndex = 2
        Me.cmdFinish.Text = "&Finish"
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(338, 11)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(73, 21)
        Me.cmdNext.TabIndex = 1
        Me.cmdNext.Text = "&Next >"
        '
        'cmdPrev
        '
        Me.cmdPrev.Location = New System.Drawing.Point(261, 11)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(73, 21)
        Me.cmdPrev.TabIndex = 1
        Me.cmdPrev.Text = "< &Previous"
        '
        'lblProgress
        '
        Me.lblProgress.AllowHtmlString = True
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Appearance.Options.UseFont = True
        Me.lblProgress.Appearance.Options.UseForeColor = True
        Me.lblProgress.Appearance.Options.UseTextOptions = True
        Me.lblProgress.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblProgress.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblProgress.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblProgress.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblProgress.Location = New System.Drawing.Point(0, 0)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(432, 30)
        Me.lblProgress.TabIndex = 1
        Me.lblProgress.Text = "    General »  &Profile »  Security <B> »  A&udit » </B>  &Columns »  &A" & _
            "lerts »  &Sections"
        Me.lblProgress.Visible = False
        '
        'PanelControl4
        '
        Me.PanelControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl4.Controls.Add(Me.PanelControl6)
        Me.PanelControl4.Controls.Add(Me.PanelControl5)
        Me.PanelControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl4.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(582, 394)
        Me.PanelControl4.TabIndex = 0
        '
        'PanelControl6
        '
        Me.PanelControl6.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl6.Controls.Add(Me.tabbctrlNew)
        Me.PanelControl6.Controls.Add(Me.lblProgress)
        Me.PanelControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl6.Location = New System.Drawing.Point(150, 0)
        Me.PanelControl6.Name = "PanelControl6"
        Me.PanelControl6.Size = New System.Drawing.Size(432, 394)
        Me.PanelControl6.TabIndex = 9
        '
        'PanelControl5
        '
        Me.PanelControl5.Appearance.Image = CType(resources.GetObject("PanelControl5.Appearance.Image"), System.Drawing.Image)
        Me.PanelControl5.Appearance.Options.UseImage = True
        Me.PanelControl5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl5.ContentImageAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.PanelControl5.Controls.Add(Me.PanelControl2)
        Me.PanelControl5.Controls.Add(Me.PanelControl3)
        Me.PanelControl5.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelControl5.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Size = New System.Drawing.Size(150, 394)
        Me.PanelControl5.TabIndex = 8
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelControl2.Location = New System.Drawing.Point(148, 0)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(2, 390)
        Me.PanelControl2.TabIndex = 0
        '
        'PanelControl3
        '
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl3.Location = New System.Drawing.Point(0, 390)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(150, 4)
        Me.PanelControl3.TabIndex = 1
        '
        'frmCabinetWizard
        '
        Me.AcceptButton = Me.cmdNext
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(582, 434)
        Me.Controls.Add(Me.PanelControl4)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCabinetWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Cabinet Wizard"
        CType(Me.tabbctrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabbctrlNew.ResumeLayout(False)
        Me.tabpageGeneral.ResumeLayout(False)
        Me.tabpageGeneral.PerformLayout()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkChangeIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpagProf.ResumeLayout(False)
        Me.tabpagProf.PerformLayout()
        CType(Me.chkFromTempProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageSec.ResumeLayout(False)
        Me.tabpageSec.PerformLayout()
        CType(Me.chkFromTempSec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageAud.ResumeLayout(False)
        CType(Me.pnlAudit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAudit.ResumeLayout(False)
        Me.pnlAudit.PerformLayout()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverWrite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFromTempAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRoute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPerDeleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMoved2Trash.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageColoumnSetting.ResumeLayout(False)
        Me.tabpageColoumnSetting.PerformLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageEmail.ResumeLayout(False)
        Me.tabpageEmail.PerformLayout()
        CType(Me.pnlAlertsEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlertsEvents.ResumeLayout(False)
        Me.pnlAlertsEvents.PerformLayout()
        CType(Me.chkNotesE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverwriteE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuditE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersionE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScannedE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingsE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkViewE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRouteE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRenameE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPerDeletedE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfileE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMoved2TrashE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedoutE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMoveE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedInE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedOwnerE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecurityE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailAlertName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSection.ResumeLayout(False)
        CType(Me.pnlsectionNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlsectionNote.ResumeLayout(False)
        CType(Me.RdoSectype.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl6.ResumeLayout(False)
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
