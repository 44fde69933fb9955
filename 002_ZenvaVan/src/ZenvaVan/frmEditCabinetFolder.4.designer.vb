Namespace ZenvaVan
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCabinetFolder))
        Me.tabctrlNew = New DevExpress.XtraTab.XtraTabControl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tabPageGeneral = New DevExpress.XtraTab.XtraTabPage
        Me.txtVer = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.chkReOCR = New DevExpress.XtraEditors.CheckEdit
        Me.lblReocr = New DevExpress.XtraEditors.LabelControl
        Me.lblOCRStatusVal = New DevExpress.XtraEditors.LabelControl
        Me.lblOCRStatus = New DevExpress.XtraEditors.LabelControl
        Me.grpSectionAssign = New DevExpress.XtraEditors.GroupControl
        Me.lkupSection = New DevExpress.XtraEditors.LookUpEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl
        Me.gdIcon = New DevExpress.XtraGrid.GridControl
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdIconOk = New DevExpress.XtraEditors.SimpleButton
        Me.hypAddRemove = New DevExpress.XtraEditors.HyperLinkEdit
        Me.cmdIconClose = New DevExpress.XtraEditors.SimpleButton
        Me.PictIcon = New DevExpress.XtraEditors.PictureEdit
        Me.HypChangeIcon = New DevExpress.XtraEditors.HyperLinkEdit
        Me.hkLinkTo = New DevExpress.XtraEditors.HyperLinkEdit
        Me.lblLocation = New DevExpress.XtraEditors.LabelControl
        Me.lblLoc = New DevExpress.XtraEditors.TextEdit
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl
        Me.lblName = New DevExpress.XtraEditors.LabelControl
        Me.lblDescription = New DevExpress.XtraEditors.LabelControl
        Me.txtDescr = New DevExpress.XtraEditors.TextEdit
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.lblline3 = New DevExpress.XtraEditors.LabelControl
        Me.lblCkOut = New DevExpress.XtraEditors.LabelControl
        Me.lblChOut = New DevExpress.XtraEditors.LabelControl
        Me.lblFileFol = New DevExpress.XtraEditors.LabelControl
        Me.lblbyte = New DevExpress.XtraEditors.LabelControl
        Me.lblFile = New DevExpress.XtraEditors.LabelControl
        Me.lblContain = New DevExpress.XtraEditors.LabelControl
        Me.lblCreate = New DevExpress.XtraEditors.LabelControl
        Me.lblSizelable = New DevExpress.XtraEditors.LabelControl
        Me.lblType = New DevExpress.XtraEditors.LabelControl
        Me.lblline1 = New DevExpress.XtraEditors.LabelControl
        Me.lblline2 = New DevExpress.XtraEditors.LabelControl
        Me.lblCrt = New DevExpress.XtraEditors.LabelControl
        Me.lblModify = New DevExpress.XtraEditors.LabelControl
        Me.lblAccess = New DevExpress.XtraEditors.LabelControl
        Me.tabpagProf = New DevExpress.XtraTab.XtraTabPage
        Me.pbxDeletePT = New DevExpress.XtraEditors.ButtonEdit
        Me.lkupProfieTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.chkSubsettingProfile = New DevExpress.XtraEditors.CheckEdit
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.lblPTTitle = New DevExpress.XtraEditors.LabelControl
        Me.rdoProfileOption = New DevExpress.XtraEditors.RadioGroup
        Me.tabProperty = New DevExpress.XtraTab.XtraTabPage
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.ProfileProperties1 = New ZenvaVan.ProfileProperties
        Me.tabpageSec = New DevExpress.XtraTab.XtraTabPage
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton
        Me.pbxDeleteST = New DevExpress.XtraEditors.ButtonEdit
        Me.pnlOwner = New DevExpress.XtraEditors.PanelControl
        Me.lblOwnerName = New DevExpress.XtraEditors.LabelControl
        Me.lblOwnershipText = New DevExpress.XtraEditors.LabelControl
        Me.lblOwnership = New DevExpress.XtraEditors.LabelControl
        Me.HypChangeOwnership = New DevExpress.XtraEditors.HyperLinkEdit
        Me.lblOwner = New DevExpress.XtraEditors.LabelControl
        Me.HypChangeOwner = New DevExpress.XtraEditors.HyperLinkEdit
        Me.lkupSecurityTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.chkSubsettingSecurity = New DevExpress.XtraEditors.CheckEdit
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.gdRight = New DevExpress.XtraGrid.GridControl
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lblSTTitle = New DevExpress.XtraEditors.LabelControl
        Me.rdoSecurityOption = New DevExpress.XtraEditors.RadioGroup
        Me.tabpageAud = New DevExpress.XtraTab.XtraTabPage
        Me.pbxDeleteAT = New DevExpress.XtraEditors.ButtonEdit
        Me.lkupAuditTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.ChkAuditSub = New DevExpress.XtraEditors.CheckEdit
        Me.pnlAuditSetting = New DevExpress.XtraEditors.PanelControl
        Me.chkNotes = New DevExpress.XtraEditors.CheckEdit
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit
        Me.chkOverWrite = New DevExpress.XtraEditors.CheckEdit
        Me.chkExport = New DevExpress.XtraEditors.CheckEdit
        Me.lblAuditEvents = New DevExpress.XtraEditors.LabelControl
        Me.ChkAudit = New DevExpress.XtraEditors.CheckEdit
        Me.chkVersion = New DevExpress.XtraEditors.CheckEdit
        Me.chkView = New DevExpress.XtraEditors.CheckEdit
        Me.chkRoute = New DevExpress.XtraEditors.CheckEdit
        Me.chkRestore = New DevExpress.XtraEditors.CheckEdit
        Me.chkRename = New DevExpress.XtraEditors.CheckEdit
        Me.chkPerDeleted = New DevExpress.XtraEditors.CheckEdit
        Me.chkProfile = New DevExpress.XtraEditors.CheckEdit
        Me.chkMoved2Trash = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedout = New DevExpress.XtraEditors.CheckEdit
        Me.chkMove = New DevExpress.XtraEditors.CheckEdit
        Me.chkCopy = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedin = New DevExpress.XtraEditors.CheckEdit
        Me.chkChangedOwner = New DevExpress.XtraEditors.CheckEdit
        Me.chkSecurity = New DevExpress.XtraEditors.CheckEdit
        Me.chkAdd = New DevExpress.XtraEditors.CheckEdit
        Me.chkAll = New DevExpress.XtraEditors.CheckEdit
        Me.chkSubsettingsAudit = New DevExpress.XtraEditors.CheckEdit
        Me.lblATTitle = New DevExpress.XtraEditors.LabelControl
        Me.rdoAuditOption = New DevExpress.XtraEditors.RadioGroup
        Me.tabColumnChoser = New DevExpress.XtraTab.XtraTabPage
        Me.grpDefProp = New DevExpress.XtraEditors.GroupControl
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gdDefCol = New DevExpress.XtraGrid.GridControl
        Me.gvDefCol = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.grpAssgProp = New DevExpress.XtraEditors.GroupControl
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.chkSubFolderCustomize = New DevExpress.XtraEditors.CheckEdit
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveProperty = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddProperty = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton
        Me.ChkPropertyDisplay = New System.Windows.Forms.CheckBox
        Me.tabEmailAlert = New DevExpress.XtraTab.XtraTabPage
        Me.btnEditAlert = New DevExpress.XtraEditors.SimpleButton
        Me.pnlAlert1 = New DevExpress.XtraEditors.PanelControl
        Me.cmbNotifyType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label5 = New DevExpress.XtraEditors.LabelControl
        Me.cmbDay = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblAt = New DevExpress.XtraEditors.LabelControl
        Me.cmbAlertTime = New DevExpress.XtraEditors.TimeEdit
        Me.cmdDelAlert = New DevExpress.XtraEditors.SimpleButton
        Me.txtEmailAlertName = New DevExpress.XtraEditors.TextEdit
        Me.Label4 = New DevExpress.XtraEditors.LabelControl
        Me.pnlAlert = New DevExpress.XtraEditors.PanelControl
        Me.chkNotesE = New DevExpress.XtraEditors.CheckEdit
        Me.chkPrintE = New DevExpress.XtraEditors.CheckEdit
        Me.chkOverwriteE = New DevExpress.XtraEditors.CheckEdit
        Me.chkExportE = New DevExpress.XtraEditors.CheckEdit
        Me.chkAuditE = New DevExpress.XtraEditors.CheckEdit
        Me.chkVersionE = New DevExpress.XtraEditors.CheckEdit
        Me.Label7 = New DevExpress.XtraEditors.LabelControl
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
        Me.chkScannedE = New DevExpress.XtraEditors.CheckEdit
        Me.chkSubsettingsEmail = New DevExpress.XtraEditors.CheckEdit
        Me.tabSection = New DevExpress.XtraTab.XtraTabPage
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.RdoSectype = New DevExpress.XtraEditors.RadioGroup
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.grpSection = New DevExpress.XtraEditors.GroupControl
        Me.cmdDownSec = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUpSec = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditSection = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveSection = New DevExpress.XtraEditors.SimpleButton
        Me.gdSection = New DevExpress.XtraGrid.GridControl
        Me.gvSection = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdAddSection = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.CmdApply = New DevExpress.XtraEditors.SimpleButton
        Me.imglist = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        CType(Me.tabctrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabctrlNew.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageGeneral.SuspendLayout()
        CType(Me.txtVer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSectionAssign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSectionAssign.SuspendLayout()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypChangeIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hkLinkTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpagProf.SuspendLayout()
        CType(Me.pbxDeletePT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoProfileOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProperty.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        Me.tabpageSec.SuspendLayout()
        CType(Me.pbxDeleteST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOwner.SuspendLayout()
        CType(Me.HypChangeOwnership.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypChangeOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoSecurityOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageAud.SuspendLayout()
        CType(Me.pbxDeleteAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAuditSub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAuditSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAuditSetting.SuspendLayout()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverWrite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRoute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPerDeleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMoved2Trash.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingsAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoAuditOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabColumnChoser.SuspendLayout()
        CType(Me.grpDefProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefProp.SuspendLayout()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAssgProp.SuspendLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubFolderCustomize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEmailAlert.SuspendLayout()
        CType(Me.pnlAlert1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlert1.SuspendLayout()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailAlertName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlert.SuspendLayout()
        CType(Me.chkNotesE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverwriteE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuditE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersionE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkScannedE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingsEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSection.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.RdoSectype.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.grpSection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSection.SuspendLayout()
        CType(Me.gdSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabctrlNew
        '
        Me.tabctrlNew.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tabctrlNew.Appearance.Options.UseBackColor = True
        Me.tabctrlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabctrlNew.Images = Me.ImageCollection1
        Me.tabctrlNew.Location = New System.Drawing.Point(3, 3)
        Me.tabctrlNew.Margin = New System.Windows.Forms.Padding(2)
        Me.tabctrlNew.Name = "tabctrlNew"
        Me.tabctrlNew.SelectedTabPage = Me.tabPageGeneral
        Me.tabctrlNew.Size = New System.Drawing.Size(434, 438)
        Me.tabctrlNew.TabIndex = 0
        Me.tabctrlNew.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabPageGeneral, Me.tabpagProf, Me.tabProperty, Me.tabpageSec, Me.tabpageAud, Me.tabColumnChoser, Me.tabEmailAlert, Me.tabSection})
        Me.tabctrlNew.TabStop = False
        Me.tabctrlNew.Tag = ""
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "checkbox.png")
        Me.ImageCollection1.Images.SetKeyName(1, "uncheckbox.png")
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.Controls.Add(Me.txtVer)
        Me.tabPageGeneral.Controls.Add(Me.LabelControl4)
        Me.tabPageGeneral.Controls.Add(Me.LabelControl1)
        Me.tabPageGeneral.Controls.Add(Me.chkReOCR)
        Me.tabPageGeneral.Controls.Add(Me.lblReocr)
        Me.tabPageGeneral.Controls.Add(Me.lblOCRStatusVal)
        Me.tabPageGeneral.Controls.Add(Me.lblOCRStatus)
        Me.tabPageGeneral.Controls.Add(Me.grpSectionAssign)
        Me.tabPageGeneral.Controls.Add(Me.pnlIcon)
        Me.tabPageGeneral.Controls.Add(Me.PictIcon)
        Me.tabPageGeneral.Controls.Add(Me.HypChangeIcon)
        Me.tabPageGeneral.Controls.Add(Me.hkLinkTo)
        Me.tabPageGeneral.Controls.Add(Me.lblLocation)
        Me.tabPageGeneral.Controls.Add(Me.lblLoc)
        Me.tabPageGeneral.Controls.Add(Me.lblVersion)
        Me.tabPageGeneral.Controls.Add(Me.lblName)
        Me.tabPageGeneral.Controls.Add(Me.lblDescription)
        Me.tabPageGeneral.Controls.Add(Me.txtDescr)
        Me.tabPageGeneral.Controls.Add(Me.txtName)
        Me.tabPageGeneral.Controls.Add(Me.lblline3)
        Me.tabPageGeneral.Controls.Add(Me.lblCkOut)
        Me.tabPageGeneral.Controls.Add(Me.lblChOut)
        Me.tabPageGeneral.Controls.Add(Me.lblFileFol)
        Me.tabPageGeneral.Controls.Add(Me.lblbyte)
        Me.tabPageGeneral.Controls.Add(Me.lblFile)
        Me.tabPageGeneral.Controls.Add(Me.lblContain)
        Me.tabPageGeneral.Controls.Add(Me.lblCreate)
        Me.tabPageGeneral.Controls.Add(Me.lblSizelable)
        Me.tabPageGeneral.Controls.Add(Me.lblType)
        Me.tabPageGeneral.Controls.Add(Me.lblline1)
        Me.tabPageGeneral.Controls.Add(Me.lblline2)
        Me.tabPageGeneral.Controls.Add(Me.lblCrt)
        Me.tabPageGeneral.Controls.Add(Me.lblModify)
        Me.tabPageGeneral.Controls.Add(Me.lblAccess)
        Me.tabPageGeneral.Margin = New System.Windows.Forms.Padding(2)
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Size = New System.Drawing.Size(427, 409)
        Me.tabPageGeneral.Tag = "0"
        Me.tabPageGeneral.Text = "&General"
        '
        'txtVer
        '
        Me.txtVer.EditValue = ""
        Me.txtVer.Location = New System.Drawing.Point(120, 266)
        Me.txtVer.Margin = New System.Windows.Forms.Padding(2)
        Me.txtVer.Name = "txtVer"
        Me.txtVer.Properties.MaxLength = 500
        Me.txtVer.Size = New System.Drawing.Size(294, 20)
        Me.txtVer.TabIndex = 116
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(22, 237)
        Me.LabelControl4.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl4.TabIndex = 114
        Me.LabelControl4.Text = "Accessed:"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(22, 210)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl1.TabIndex = 112
        Me.LabelControl1.Text = "Modified:"
        '
        'chkReOCR
        '
        Me.chkReOCR.Location = New System.Drawing.Point(120, 320)
        Me.chkReOCR.Margin = New System.Windows.Forms.Padding(2)
        Me.chkReOCR.Name = "chkReOCR"
        Me.chkReOCR.Properties.Caption = "CheckEdit1"
        Me.chkReOCR.Size = New System.Drawing.Size(18, 19)
        Me.chkReOCR.TabIndex = 111
        Me.chkReOCR.Visible = False
        '
        'lblReocr
        '
        Me.lblReocr.Location = New System.Drawing.Point(22, 322)
        Me.lblReocr.Margin = New System.Windows.Forms.Padding(2)
        Me.lblReocr.Name = "lblReocr"
        Me.lblReocr.Size = New System.Drawing.Size(99, 13)
        Me.lblReocr.TabIndex = 110
        Me.lblReocr.Text = "Re-OCR/Force OCR:"
        Me.lblReocr.Visible = False
        '
        'lblOCRStatusVal
        '
        Me.lblOCRStatusVal.Location = New System.Drawing.Point(120, 296)
        Me.lblOCRStatusVal.Margin = New System.Windows.Forms.Padding(2)
        Me.lblOCRStatusVal.Name = "lblOCRStatusVal"
        Me.lblOCRStatusVal.Size = New System.Drawing.Size(6, 13)
        Me.lblOCRStatusVal.TabIndex = 109
        Me.lblOCRStatusVal.Text = "0"
        Me.lblOCRStatusVal.Visible = False
        '
        'lblOCRStatus
        '
        Me.lblOCRStatus.Location = New System.Drawing.Point(22, 297)
        Me.lblOCRStatus.Margin = New System.Windows.Forms.Padding(2)
        Me.lblOCRStatus.Name = "lblOCRStatus"
        Me.lblOCRStatus.Size = New System.Drawing.Size(60, 13)
        Me.lblOCRStatus.TabIndex = 108
        Me.lblOCRStatus.Text = "OCR Status:"
        Me.lblOCRStatus.Visible = False
        '
        'grpSectionAssign
        '
        Me.grpSectionAssign.Controls.Add(Me.lkupSection)
        Me.grpSectionAssign.Controls.Add(Me.LabelControl3)
        Me.grpSectionAssign.Location = New System.Drawing.Point(6, 341)
        Me.grpSectionAssign.Margin = New System.Windows.Forms.Padding(2)
        Me.grpSectionAssign.Name = "grpSectionAssign"
        Me.grpSectionAssign.Size = New System.Drawing.Size(416, 60)
        Me.grpSectionAssign.TabIndex = 3
        Me.grpSectionAssign.Text = "Assigned Section"
        '
        'lkupSection
        '
        Me.lkupSection.Location = New System.Drawing.Point(58, 30)
        Me.lkupSection.Margin = New System.Windows.Forms.Padding(2)
        Me.lkupSection.Name = "lkupSection"
        Me.lkupSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupSection.Size = New System.Drawing.Size(141, 20)
        Me.lkupSection.TabIndex = 0
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(15, 33)
        Me.LabelControl3.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(39, 13)
        Me.LabelControl3.TabIndex = 1
        Me.LabelControl3.Text = "Section:"
        '
        'pnlIcon
        '
        Me.pnlIcon.Controls.Add(Me.gdIcon)
        Me.pnlIcon.Controls.Add(Me.cmdIconOk)
        Me.pnlIcon.Controls.Add(Me.hypAddRemove)
        Me.pnlIcon.Controls.Add(Me.cmdIconClose)
        Me.pnlIcon.Location = New System.Drawing.Point(353, 75)
        Me.pnlIcon.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlIcon.Name = "pnlIcon"
        Me.pnlIcon.Size = New System.Drawing.Size(67, 189)
        Me.pnlIcon.TabIndex = 103
        Me.pnlIcon.Visible = False
        '
        'gdIcon
        '
        Me.gdIcon.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(2)
        Me.gdIcon.Location = New System.Drawing.Point(4, 4)
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Margin = New System.Windows.Forms.Padding(2)
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.Size = New System.Drawing.Size(299, 150)
        Me.gdIcon.TabIndex = 31
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon, Me.GridView1})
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
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Horizontal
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
        'GridView1
        '
        Me.GridView1.GridControl = Me.gdIcon
        Me.GridView1.Name = "GridView1"
        '
        'cmdIconOk
        '
        Me.cmdIconOk.Location = New System.Drawing.Point(193, 161)
        Me.cmdIconOk.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdIconOk.Name = "cmdIconOk"
        Me.cmdIconOk.Size = New System.Drawing.Size(50, 21)
        Me.cmdIconOk.TabIndex = 42
        Me.cmdIconOk.Text = "OK"
        '
        'hypAddRemove
        '
        Me.hypAddRemove.EditValue = "Add/Remove Icons"
        Me.hypAddRemove.Location = New System.Drawing.Point(6, 162)
        Me.hypAddRemove.Margin = New System.Windows.Forms.Padding(2)
        Me.hypAddRemove.Name = "hypAddRemove"
        Me.hypAddRemove.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypAddRemove.Properties.Appearance.Options.UseBackColor = True
        Me.hypAddRemove.Size = New System.Drawing.Size(99, 20)
        Me.hypAddRemove.TabIndex = 40
        '
        'cmdIconClose
        '
        Me.cmdIconClose.Location = New System.Drawing.Point(251, 161)
        Me.cmdIconClose.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdIconClose.Name = "cmdIconClose"
        Me.cmdIconClose.Size = New System.Drawing.Size(50, 21)
        Me.cmdIconClose.TabIndex = 36
        Me.cmdIconClose.Text = "Cancel"
        '
        'PictIcon
        '
        Me.PictIcon.Location = New System.Drawing.Point(331, 19)
        Me.PictIcon.Margin = New System.Windows.Forms.Padding(2)
        Me.PictIcon.Name = "PictIcon"
        Me.PictIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIcon.Properties.Appearance.Options.UseBackColor = True
        Me.PictIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictIcon.Properties.ShowMenu = False
        Me.PictIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PictIcon.Size = New System.Drawing.Size(19, 18)
        Me.PictIcon.TabIndex = 105
        '
        'HypChangeIcon
        '
        Me.HypChangeIcon.EditValue = "Change Icon"
        Me.HypChangeIcon.Location = New System.Drawing.Point(353, 19)
        Me.HypChangeIcon.Margin = New System.Windows.Forms.Padding(2)
        Me.HypChangeIcon.Name = "HypChangeIcon"
        Me.HypChangeIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HypChangeIcon.Properties.Appearance.Options.UseBackColor = True
        Me.HypChangeIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HypChangeIcon.Size = New System.Drawing.Size(70, 18)
        Me.HypChangeIcon.TabIndex = 104
        '
        'hkLinkTo
        '
        Me.hkLinkTo.EditValue = "Link Files"
        Me.hkLinkTo.Location = New System.Drawing.Point(253, 72)
        Me.hkLinkTo.Margin = New System.Windows.Forms.Padding(2)
        Me.hkLinkTo.Name = "hkLinkTo"
        Me.hkLinkTo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hkLinkTo.Properties.Appearance.Options.UseBackColor = True
        Me.hkLinkTo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hkLinkTo.Size = New System.Drawing.Size(54, 18)
        Me.hkLinkTo.TabIndex = 101
        Me.hkLinkTo.Visible = False
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(22, 102)
        Me.lblLocation.Margin = New System.Windows.Forms.Padding(2)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(44, 13)
        Me.lblLocation.TabIndex = 87
        Me.lblLocation.Text = "Location:"
        '
        'lblLoc
        '
        Me.lblLoc.Location = New System.Drawing.Point(118, 102)
        Me.lblLoc.Margin = New System.Windows.Forms.Padding(2)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoc.Properties.Appearance.Options.UseBackColor = True
        Me.lblLoc.Properties.Appearance.Options.UseFont = True
        Me.lblLoc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblLoc.Properties.ReadOnly = True
        Me.lblLoc.Size = New System.Drawing.Size(284, 18)
        Me.lblLoc.TabIndex = 97
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(22, 270)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(2)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(70, 13)
        Me.lblVersion.TabIndex = 99
        Me.lblVersion.Text = "Version Notes:"
        Me.lblVersion.Visible = False
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(22, 20)
        Me.lblName.Margin = New System.Windows.Forms.Padding(2)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(31, 13)
        Me.lblName.TabIndex = 98
        Me.lblName.Text = "Name:"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(22, 50)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(2)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(57, 13)
        Me.lblDescription.TabIndex = 97
        Me.lblDescription.Text = "Description:"
        '
        'txtDescr
        '
        Me.txtDescr.EditValue = ""
        Me.txtDescr.Location = New System.Drawing.Point(120, 46)
        Me.txtDescr.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDescr.Name = "txtDescr"
        Me.txtDescr.Properties.MaxLength = 500
        Me.txtDescr.Size = New System.Drawing.Size(294, 20)
        Me.txtDescr.TabIndex = 1
        '
        'txtName
        '
        Me.txtName.EditValue = ""
        Me.txtName.Location = New System.Drawing.Point(120, 18)
        Me.txtName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 150
        Me.txtName.Size = New System.Drawing.Size(206, 20)
        Me.txtName.TabIndex = 0
        '
        'lblline3
        '
        Me.lblline3.Appearance.BackColor = System.Drawing.Color.White
        Me.lblline3.Appearance.Options.UseBackColor = True
        Me.lblline3.Location = New System.Drawing.Point(4, 224)
        Me.lblline3.Margin = New System.Windows.Forms.Padding(2)
        Me.lblline3.Name = "lblline3"
        Me.lblline3.Size = New System.Drawing.Size(0, 13)
        Me.lblline3.TabIndex = 90
        '
        'lblCkOut
        '
        Me.lblCkOut.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCkOut.Appearance.Options.UseFont = True
        Me.lblCkOut.Location = New System.Drawing.Point(354, 322)
        Me.lblCkOut.Margin = New System.Windows.Forms.Padding(2)
        Me.lblCkOut.Name = "lblCkOut"
        Me.lblCkOut.Size = New System.Drawing.Size(36, 13)
        Me.lblCkOut.TabIndex = 86
        Me.lblCkOut.Text = "lblckout"
        Me.lblCkOut.Visible = False
        '
        'lblChOut
        '
        Me.lblChOut.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChOut.Appearance.Options.UseFont = True
        Me.lblChOut.Location = New System.Drawing.Point(269, 322)
        Me.lblChOut.Margin = New System.Windows.Forms.Padding(2)
        Me.lblChOut.Name = "lblChOut"
        Me.lblChOut.Size = New System.Drawing.Size(81, 13)
        Me.lblChOut.TabIndex = 85
        Me.lblChOut.Text = "Checked Out By:"
        Me.lblChOut.Visible = False
        '
        'lblFileFol
        '
        Me.lblFileFol.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileFol.Appearance.Options.UseFont = True
        Me.lblFileFol.Location = New System.Drawing.Point(120, 133)
        Me.lblFileFol.Margin = New System.Windows.Forms.Padding(2)
        Me.lblFileFol.Name = "lblFileFol"
        Me.lblFileFol.Size = New System.Drawing.Size(40, 13)
        Me.lblFileFol.TabIndex = 83
        Me.lblFileFol.Text = "lblFileFol"
        '
        'lblbyte
        '
        Me.lblbyte.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblbyte.Appearance.Options.UseBackColor = True
        Me.lblbyte.Location = New System.Drawing.Point(120, 159)
        Me.lblbyte.Margin = New System.Windows.Forms.Padding(2)
        Me.lblbyte.Name = "lblbyte"
        Me.lblbyte.Size = New System.Drawing.Size(32, 13)
        Me.lblbyte.TabIndex = 82
        Me.lblbyte.Text = "lblbyte"
        '
        'lblFile
        '
        Me.lblFile.Location = New System.Drawing.Point(120, 76)
        Me.lblFile.Margin = New System.Windows.Forms.Padding(2)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(52, 13)
        Me.lblFile.TabIndex = 80
        Me.lblFile.Text = "File Folder "
        '
        'lblContain
        '
        Me.lblContain.Location = New System.Drawing.Point(22, 129)
        Me.lblContain.Margin = New System.Windows.Forms.Padding(2)
        Me.lblContain.Name = "lblContain"
        Me.lblContain.Size = New System.Drawing.Size(46, 13)
        Me.lblContain.TabIndex = 79
        Me.lblContain.Text = "Contains:"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
End Namespace
