Namespace ZenvaVan
Partial Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditPropertyTemplate))
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton
        Me.grpPreview = New DevExpress.XtraEditors.GroupControl
        Me.btnSaveGroupTemplate = New DevExpress.XtraEditors.SimpleButton
        Me.txtGroupTempDesc = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.txtGroupTempName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.grdAuditPreview = New DevExpress.XtraGrid.GridControl
        Me.cardAuditPrev = New DevExpress.XtraGrid.Views.Card.CardView
        Me.grdSecurityPreview = New DevExpress.XtraGrid.GridControl
        Me.cardSecurityPrev = New DevExpress.XtraGrid.Views.Card.CardView
        Me.grdProfPrev = New DevExpress.XtraGrid.GridControl
        Me.cardProfilePrev = New DevExpress.XtraGrid.Views.Card.CardView
        Me.grdGroupTemplate = New DevExpress.XtraGrid.GridControl
        Me.gvGroupTemplate = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.grpProfileTemplate = New DevExpress.XtraEditors.GroupControl
        Me.chkPreventEditProfile = New DevExpress.XtraEditors.CheckEdit
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnProfTempSave = New DevExpress.XtraEditors.SimpleButton
        Me.txtProfTempDesc = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.txtProfTemp = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.grpSecurityTemplate = New DevExpress.XtraEditors.GroupControl
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.chkPreventEditSec = New DevExpress.XtraEditors.CheckEdit
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.gdRight = New DevExpress.XtraGrid.GridControl
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnSecTempSave = New DevExpress.XtraEditors.SimpleButton
        Me.txtSecTempDesc = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.txtSecurityTemplate = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.grpAuditTemplate = New DevExpress.XtraEditors.GroupControl
        Me.chkNotes = New DevExpress.XtraEditors.CheckEdit
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit
        Me.chkOverWrite = New DevExpress.XtraEditors.CheckEdit
        Me.chkExport = New DevExpress.XtraEditors.CheckEdit
        Me.chkPreventEditAudit = New DevExpress.XtraEditors.CheckEdit
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton
        Me.chkSubsettings = New DevExpress.XtraEditors.CheckEdit
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit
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
        Me.btnAuditTempSave = New DevExpress.XtraEditors.SimpleButton
        Me.txtAuditTempDesc = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.txtAuditTemplate = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl
        Me.tbTemplate = New DevExpress.XtraTab.XtraTabControl
        Me.tbpSecurity = New DevExpress.XtraTab.XtraTabPage
        Me.tbpProfile = New DevExpress.XtraTab.XtraTabPage
        Me.tbpAudit = New DevExpress.XtraTab.XtraTabPage
        CType(Me.grpPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreview.SuspendLayout()
        CType(Me.txtGroupTempDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGroupTempName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAuditPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cardAuditPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSecurityPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cardSecurityPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdProfPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cardProfilePrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdGroupTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroupTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfileTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfileTemplate.SuspendLayout()
        CType(Me.chkPreventEditProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProfTempDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProfTemp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSecurityTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSecurityTemplate.SuspendLayout()
        CType(Me.chkPreventEditSec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecTempDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAuditTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuditTemplate.SuspendLayout()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverWrite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPreventEditAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.txtAuditTempDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbTemplate.SuspendLayout()
        Me.tbpSecurity.SuspendLayout()
        Me.tbpProfile.SuspendLayout()
        Me.tbpAudit.SuspendLayout()
        Me.SuspendLayout()
        '
        'SimpleButton6
        '
        Me.SimpleButton6.Location = New System.Drawing.Point(389, 222)
        Me.SimpleButton6.Name = "SimpleButton6"
        Me.SimpleButton6.Size = New System.Drawing.Size(49, 23)
        Me.SimpleButton6.TabIndex = 17
        Me.SimpleButton6.Text = "&Delete"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.Location = New System.Drawing.Point(334, 222)
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(49, 23)
        Me.SimpleButton5.TabIndex = 16
        Me.SimpleButton5.Text = "&Edit"
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Location = New System.Drawing.Point(279, 222)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(49, 23)
        Me.SimpleButton4.TabIndex = 15
        Me.SimpleButton4.Text = "&New"
        '
        'grpPreview
        '
        Me.grpPreview.Controls.Add(Me.btnSaveGroupTemplate)
        Me.grpPreview.Controls.Add(Me.txtGroupTempDesc)
        Me.grpPreview.Controls.Add(Me.LabelControl5)
        Me.grpPreview.Controls.Add(Me.txtGroupTempName)
        Me.grpPreview.Controls.Add(Me.LabelControl4)
        Me.grpPreview.Controls.Add(Me.grdAuditPreview)
        Me.grpPreview.Controls.Add(Me.grdSecurityPreview)
        Me.grpPreview.Controls.Add(Me.grdProfPrev)
        Me.grpPreview.Location = New System.Drawing.Point(3, 251)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(435, 246)
        Me.grpPreview.TabIndex = 14
        Me.grpPreview.Text = "Preview"
        '
        'btnSaveGroupTemplate
        '
        Me.btnSaveGroupTemplate.Location = New System.Drawing.Point(382, 218)
        Me.btnSaveGroupTemplate.Name = "btnSaveGroupTemplate"
        Me.btnSaveGroupTemplate.Size = New System.Drawing.Size(49, 23)
        Me.btnSaveGroupTemplate.TabIndex = 16
        Me.btnSaveGroupTemplate.Text = "&Save"
        '
        'txtGroupTempDesc
        '
        Me.txtGroupTempDesc.Location = New System.Drawing.Point(125, 51)
        Me.txtGroupTempDesc.Name = "txtGroupTempDesc"
        Me.txtGroupTempDesc.Size = New System.Drawing.Size(226, 20)
        Me.txtGroupTempDesc.TabIndex = 9
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(11, 54)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl5.TabIndex = 8
        Me.LabelControl5.Text = "Description:"
        '
        'txtGroupTempName
        '
        Me.txtGroupTempName.Location = New System.Drawing.Point(125, 25)
        Me.txtGroupTempName.Name = "txtGroupTempName"
        Me.txtGroupTempName.Size = New System.Drawing.Size(226, 20)
        Me.txtGroupTempName.TabIndex = 7
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(11, 28)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl4.TabIndex = 6
        Me.LabelControl4.Text = "Group Template Name:"
        '
        'grdAuditPreview
        '
        Me.grdAuditPreview.Location = New System.Drawing.Point(293, 79)
        Me.grdAuditPreview.MainView = Me.cardAuditPrev
        Me.grdAuditPreview.Name = "grdAuditPreview"
        Me.grdAuditPreview.Size = New System.Drawing.Size(138, 134)
        Me.grdAuditPreview.TabIndex = 2
        Me.grdAuditPreview.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.cardAuditPrev})
        '
        'cardAuditPrev
        '
        Me.cardAuditPrev.CardCaptionFormat = "Audit Template"
        Me.cardAuditPrev.CardInterval = 4
        Me.cardAuditPrev.CardWidth = 125
        Me.cardAuditPrev.DetailHeight = 300
        Me.cardAuditPrev.FocusedCardTopFieldIndex = 0
        Me.cardAuditPrev.GridControl = Me.grdAuditPreview
        Me.cardAuditPrev.Name = "cardAuditPrev"
        Me.cardAuditPrev.OptionsBehavior.Editable = False
        Me.cardAuditPrev.OptionsFilter.AllowFilterEditor = False
        Me.cardAuditPrev.OptionsView.ShowCardExpandButton = False
        Me.cardAuditPrev.OptionsView.ShowHorzScrollBar = False
        Me.cardAuditPrev.OptionsView.ShowQuickCustomizeButton = False
        Me.cardAuditPrev.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        '
        'grdSecurityPreview
        '
        Me.grdSecurityPreview.Location = New System.Drawing.Point(149, 79)
        Me.grdSecurityPreview.MainView = Me.cardSecurityPrev
        Me.grdSecurityPreview.Name = "grdSecurityPreview"
        Me.grdSecurityPreview.Size = New System.Drawing.Size(138, 134)
        Me.grdSecurityPreview.TabIndex = 1
        Me.grdSecurityPreview.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.cardSecurityPrev})
        '
        'cardSecurityPrev
        '
        Me.cardSecurityPrev.CardCaptionFormat = "Security Template"
        Me.cardSecurityPrev.CardInterval = 4
        Me.cardSecurityPrev.CardWidth = 128
        Me.cardSecurityPrev.DetailHeight = 300
        Me.cardSecurityPrev.FocusedCardTopFieldIndex = 0
        Me.cardSecurityPrev.GridControl = Me.grdSecurityPreview
        Me.cardSecurityPrev.Name = "cardSecurityPrev"
        Me.cardSecurityPrev.OptionsBehavior.Editable = False
        Me.cardSecurityPrev.OptionsView.ShowCardExpandButton = False
        Me.cardSecurityPrev.OptionsView.ShowHorzScrollBar = False
        Me.cardSecurityPrev.OptionsView.ShowQuickCustomizeButton = False
        Me.cardSecurityPrev.ViewCaption = "Security Template"
        '
        'grdProfPrev
        '
        Me.grdProfPrev.Location = New System.Drawing.Point(5, 79)
        Me.grdProfPrev.MainView = Me.cardProfilePrev
        Me.grdProfPrev.Name = "grdProfPrev"
        Me.grdProfPrev.Size = New System.Drawing.Size(138, 134)
        Me.grdProfPrev.TabIndex = 0
        Me.grdProfPrev.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.cardProfilePrev})
        '
        'cardProfilePrev
        '
        Me.cardProfilePrev.CardCaptionFormat = "Profile Template"
        Me.cardProfilePrev.CardInterval = 4
        Me.cardProfilePrev.CardWidth = 125
        Me.cardProfilePrev.DetailHeight = 300
        Me.cardProfilePrev.FocusedCardTopFieldIndex = 0
        Me.cardProfilePrev.GridControl = Me.grdProfPrev
        Me.cardProfilePrev.Name = "cardProfilePrev"
        Me.cardProfilePrev.OptionsBehavior.Editable = False
        Me.cardProfilePrev.OptionsFilter.AllowFilterEditor = False
        Me.cardProfilePrev.OptionsView.ShowCardExpandButton = False
        Me.cardProfilePrev.OptionsView.ShowHorzScrollBar = False
        Me.cardProfilePrev.OptionsView.ShowQuickCustomizeButton = False
        Me.cardProfilePrev.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        '
        'grdGroupTemplate
        '
        Me.grdGroupTemplate.Location = New System.Drawing.Point(4, 12)
        Me.grdGroupTemplate.MainView = Me.gvGroupTemplate
        Me.grdGroupTemplate.Name = "grdGroupTemplate"
        Me.grdGroupTemplate.Size = New System.Drawing.Size(434, 204)
        Me.grdGroupTemplate.TabIndex = 3
        Me.grdGroupTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroupTemplate})
        '
        'gvGroupTemplate
        '
        Me.gvGroupTemplate.GridControl = Me.grdGroupTemplate
        Me.gvGroupTemplate.Name = "gvGroupTemplate"
        Me.gvGroupTemplate.OptionsView.ShowGroupPanel = False
        Me.gvGroupTemplate.OptionsView.ShowIndicator = False
        '
        'grpProfileTemplate
        '
        Me.grpProfileTemplate.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpProfileTemplate.AppearanceCaption.Options.UseFont = True
        Me.grpProfileTemplate.Controls.Add(Me.chkPreventEditProfile)
        Me.grpProfileTemplate.Controls.Add(Me.SimpleButton2)
        Me.grpProfileTemplate.Controls.Add(Me.gdProfile)
        Me.grpProfileTemplate.Controls.Add(Me.btnProfTempSave)
        Me.grpProfileTemplate.Controls.Add(Me.txtProfTempDesc)
        Me.grpProfileTemplate.Controls.Add(Me.LabelControl3)
        Me.grpProfileTemplate.Controls.Add(Me.txtProfTemp)
        Me.grpProfileTemplate.Controls.Add(Me.LabelControl6)
        Me.grpProfileTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpProfileTemplate.Location = New System.Drawing.Point(0, 0)
        Me.grpProfileTemplate.Name = "grpProfileTemplate"
        Me.grpProfileTemplate.Size = New System.Drawing.Size(418, 427)
        Me.grpProfileTemplate.TabIndex = 0
        Me.grpProfileTemplate.Text = "Profile Template"
        Me.grpProfileTemplate.Visible = False
        '
        'chkPreventEditProfile
        '
        Me.chkPreventEditProfile.Location = New System.Drawing.Point(6, 399)
        Me.chkPreventEditProfile.Name = "chkPreventEditProfile"
        Me.chkPreventEditProfile.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkPreventEditProfile.Properties.Appearance.Options.UseFont = True
        Me.chkPreventEditProfile.Properties.Caption = "Prevent edits by other template admins"
        Me.chkPreventEditProfile.Size = New System.Drawing.Size(250, 18)
        Me.chkPreventEditProfile.TabIndex = 18
        Me.chkPreventEditProfile.Visible = False
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Location = New System.Drawing.Point(338, 398)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(73, 21)
        Me.SimpleButton2.TabIndex = 3
        Me.SimpleButton2.Text = "&Cancel"
        '
        'gdProfile
        '
        Me.gdProfile.Location = New System.Drawing.Point(8, 77)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(403, 315)
        Me.gdProfile.TabIndex = 17
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile, Me.gvprofile1})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsCustomization.AllowColumnMoving = False
        Me.gvProfile.OptionsCustomization.AllowFilter = False
        Me.gvProfile.OptionsCustomization.AllowSort = False
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfile.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfile.OptionsSelection.UseIndicatorForSelection = False
        Me.gvProfile.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'gvprofile1
        '
        Me.gvprofile1.GridControl = Me.gdProfile
        Me.gvprofile1.Name = "gvprofile1"
        Me.gvprofile1.OptionsCustomization.AllowColumnMoving = False
        Me.gvprofile1.OptionsCustomization.AllowFilter = False
        Me.gvprofile1.OptionsCustomization.AllowSort = False
        Me.gvprofile1.OptionsMenu.EnableColumnMenu = False
        Me.gvprofile1.OptionsMenu.EnableFooterMenu = False
        Me.gvprofile1.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvprofile1.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvprofile1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvprofile1.OptionsSelection.MultiSelect = True
        Me.gvprofile1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvprofile1.OptionsView.ShowGroupPanel = False
        Me.gvprofile1.OptionsView.ShowIndicator = False
        '
        'btnProfTempSave
        '
        Me.btnProfTempSave.Location = New System.Drawing.Point(261, 398)
        Me.btnProfTempSave.Name = "btnProfTempSave"
        Me.btnProfTempSave.Size = New System.Drawing.Size(73, 21)
        Me.btnProfTempSave.TabIndex = 2
        Me.btnProfTempSave.Text = "&Save"
        '
        'txtProfTempDesc
        '
        Me.txtProfTempDesc.Location = New System.Drawing.Point(74, 51)
        Me.txtProfTempDesc.Name = "txtProfTempDesc"
        Me.txtProfTempDesc.Properties.MaxLength = 499
        Me.txtProfTempDesc.Size = New System.Drawing.Size(337, 20)
        Me.txtProfTempDesc.TabIndex = 1
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(11, 54)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl3.TabIndex = 8
        Me.LabelControl3.Text = "Description:"
        '
        'txtProfTemp
        '
        Me.txtProfTemp.Location = New System.Drawing.Point(74, 25)
        Me.txtProfTemp.Name = "txtProfTemp"
        Me.txtProfTemp.Properties.MaxLength = 249
        Me.txtProfTemp.Size = New System.Drawing.Size(337, 20)
        Me.txtProfTemp.TabIndex = 0
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(11, 28)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl6.TabIndex = 6
        Me.LabelControl6.Text = "Name:"
        '
        'grpSecurityTemplate
        '
        Me.grpSecurityTemplate.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpSecurityTemplate.AppearanceCaption.Options.UseFont = True
        Me.grpSecurityTemplate.Controls.Add(Me.cmdEdit)
        Me.grpSecurityTemplate.Controls.Add(Me.cmdAdd)
        Me.grpSecurityTemplate.Controls.Add(Me.cmdRemove)
        Me.grpSecurityTemplate.Controls.Add(Me.chkPreventEditSec)
        Me.grpSecurityTemplate.Controls.Add(Me.SimpleButton1)
        Me.grpSecurityTemplate.Controls.Add(Me.gdRight)
        Me.grpSecurityTemplate.Controls.Add(Me.btnSecTempSave)
        Me.grpSecurityTemplate.Controls.Add(Me.txtSecTempDesc)
        Me.grpSecurityTemplate.Controls.Add(Me.LabelControl7)
        Me.grpSecurityTemplate.Controls.Add(Me.txtSecurityTemplate)
        Me.grpSecurityTemplate.Controls.Add(Me.LabelControl8)
        Me.grpSecurityTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSecurityTemplate.Location = New System.Drawing.Point(0, 0)
        Me.grpSecurityTemplate.Name = "grpSecurityTemplate"
        Me.grpSecurityTemplate.Size = New System.Drawing.Size(418, 427)
        Me.grpSecurityTemplate.TabIndex = 0
        Me.grpSecurityTemplate.Text = "Security Template"
        Me.grpSecurityTemplate.Visible = False
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(295, 355)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(54, 21)
        Me.cmdEdit.TabIndex = 74
        Me.cmdEdit.Text = "Edit"
        Me.cmdEdit.ToolTip = "Clicking this button will entirely remove the selected user or group from the rig" & _
            "hts table above"
        '
        'cmdAdd
        '
        Me.cmdAdd.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdAdd.Location = New System.Drawing.Point(235, 355)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(54, 21)
        Me.cmdAdd.TabIndex = 72
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.ToolTip = "Select appropriate rights for this user or group and click this button to assign the rights"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(355, 355)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(54, 21)
        Me.cmdRemove.TabIndex = 73
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.ToolTip = "Clicking this button will entirely remove the selected user or group from the rig" & _
            "hts table above"
        '
        'chkPreventEditSec
        '
        Me.chkPreventEditSec.Location = New System.Drawing.Point(11, 401)
        Me.chkPreventEditSec.Name = "chkPreventEditSec"
        Me.chkPreventEditSec.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkPreventEditSec.Properties.Appearance.Options.UseFont = True
        Me.chkPreventEditSec.Properties.Caption = "Prevent edits by other template admins"
        Me.chkPreventEditSec.Size = New System.Drawing.Size(256, 18)
        Me.chkPreventEditSec.TabIndex = 35
        Me.chkPreventEditSec.Visible = False
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(348, 399)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(65, 21)
        Me.SimpleButton1.TabIndex = 7
        Me.SimpleButton1.Text = "&Cancel"
        '
        'gdRight
        '
        Me.gdRight.Location = New System.Drawing.Point(13, 83)
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.Name = "gdRight"
        Me.gdRight.Size = New System.Drawing.Size(400, 265)
        Me.gdRight.TabIndex = 31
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
        'btnSecTempSave
        '
        Me.btnSecTempSave.Location = New System.Drawing.Point(277, 400)
        Me.btnSecTempSave.Name = "btnSecTempSave"
        Me.btnSecTempSave.Size = New System.Drawing.Size(65, 21)
        Me.btnSecTempSave.TabIndex = 6
        Me.btnSecTempSave.Text = "&Save"
        '
        'txtSecTempDesc
        '
        Me.txtSecTempDesc.Location = New System.Drawing.Point(78, 57)
        Me.txtSecTempDesc.Name = "txtSecTempDesc"
        Me.txtSecTempDesc.Properties.MaxLength = 499
        Me.txtSecTempDesc.Size = New System.Drawing.Size(335, 20)
        Me.txtSecTempDesc.TabIndex = 1
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(12, 60)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl7.TabIndex = 8
        Me.LabelControl7.Text = "Description:"
        '
        'txtSecurityTemplate
        '
        Me.txtSecurityTemplate.Location = New System.Drawing.Point(78, 31)
        Me.txtSecurityTemplate.Name = "txtSecurityTemplate"
        Me.txtSecurityTemplate.Properties.MaxLength = 249
        Me.txtSecurityTemplate.Size = New System.Drawing.Size(335, 20)
        Me.txtSecurityTemplate.TabIndex = 0
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(12, 34)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl8.TabIndex = 6
        Me.LabelControl8.Text = "Name:"
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'grpAuditTemplate
        '
        Me.grpAuditTemplate.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpAuditTemplate.AppearanceCaption.Options.UseFont = True
        Me.grpAuditTemplate.Controls.Add(Me.chkNotes)
        Me.grpAuditTemplate.Controls.Add(Me.chkPrint)
        Me.grpAuditTemplate.Controls.Add(Me.chkOverWrite)
        Me.grpAuditTemplate.Controls.Add(Me.chkExport)
        Me.grpAuditTemplate.Controls.Add(Me.chkPreventEditAudit)
        Me.grpAuditTemplate.Controls.Add(Me.SimpleButton3)
        Me.grpAuditTemplate.Controls.Add(Me.chkSubsettings)
        Me.grpAuditTemplate.Controls.Add(Me.chkScanned)
        Me.grpAuditTemplate.Controls.Add(Me.ChkAudit)
        Me.grpAuditTemplate.Controls.Add(Me.chkVersion)
        Me.grpAuditTemplate.Controls.Add(Me.chkView)
        Me.grpAuditTemplate.Controls.Add(Me.chkRoute)
        Me.grpAuditTemplate.Controls.Add(Me.chkRestore)
        Me.grpAuditTemplate.Controls.Add(Me.chkRename)
        Me.grpAuditTemplate.Controls.Add(Me.chkPerDeleted)
        Me.grpAuditTemplate.Controls.Add(Me.chkProfile)
        Me.grpAuditTemplate.Controls.Add(Me.chkMoved2Trash)
        Me.grpAuditTemplate.Controls.Add(Me.chkCheckedout)
        Me.grpAuditTemplate.Controls.Add(Me.chkMove)
        Me.grpAuditTemplate.Controls.Add(Me.chkCopy)
        Me.grpAuditTemplate.Controls.Add(Me.chkCheckedin)
        Me.grpAuditTemplate.Controls.Add(Me.chkChangedOwner)
        Me.grpAuditTemplate.Controls.Add(Me.chkSecurity)
        Me.grpAuditTemplate.Controls.Add(Me.chkAdd)
        Me.grpAuditTemplate.Controls.Add(Me.chkAll)
        Me.grpAuditTemplate.Controls.Add(Me.btnAuditTempSave)
        Me.grpAuditTemplate.Controls.Add(Me.txtAuditTempDesc)
        Me.grpAuditTemplate.Controls.Add(Me.LabelControl9)
        Me.grpAuditTemplate.Controls.Add(Me.txtAuditTemplate)
        Me.grpAuditTemplate.Controls.Add(Me.LabelControl10)
        Me.grpAuditTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAuditTemplate.Location = New System.Drawing.Point(0, 0)
        Me.grpAuditTemplate.Name = "grpAuditTemplate"
        Me.grpAuditTemplate.Size = New System.Drawing.Size(418, 427)
        Me.grpAuditTemplate.TabIndex = 0
        Me.grpAuditTemplate.Text = "Audit Template"
        Me.grpAuditTemplate.Visible = False
        '
        'chkNotes
        '
        Me.chkNotes.Location = New System.Drawing.Point(216, 306)
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.Properties.Caption = "Document Notes Change"
        Me.chkNotes.Size = New System.Drawing.Size(168, 18)
        Me.chkNotes.TabIndex = 77
        '
        'chkPrint
        '
        Me.chkPrint.Location = New System.Drawing.Point(216, 333)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Caption = "Print from Preview"
        Me.chkPrint.Size = New System.Drawing.Size(122, 18)
        Me.chkPrint.TabIndex = 76
        '
        'chkOverWrite
        '
        Me.chkOverWrite.Location = New System.Drawing.Point(216, 279)
        Me.chkOverWrite.Name = "chkOverWrite"
        Me.chkOverWrite.Properties.Caption = "Overwrite"
        Me.chkOverWrite.Size = New System.Drawing.Size(99, 18)
        Me.chkOverWrite.TabIndex = 75
        '
        'chkExport
        '
        Me.chkExport.Location = New System.Drawing.Point(51, 333)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Properties.Caption = "Export"
        Me.chkExport.Size = New System.Drawing.Size(112, 18)
        Me.chkExport.TabIndex = 37
        '
        'chkPreventEditAudit
        '
        Me.chkPreventEditAudit.Location = New System.Drawing.Point(9, 395)
        Me.chkPreventEditAudit.Name = "chkPreventEditAudit"
        Me.chkPreventEditAudit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkPreventEditAudit.Properties.Appearance.Options.UseFont = True
        Me.chkPreventEditAudit.Properties.Caption = "Prevent edits by other template admins"
        Me.chkPreventEditAudit.Size = New System.Drawing.Size(256, 18)
        Me.chkPreventEditAudit.TabIndex = 36
        Me.chkPreventEditAudit.Visible = False
        '
        'SimpleButton3
        '
        Me.SimpleButton3.Location = New System.Drawing.Point(344, 398)
        Me.SimpleButton3.Name = "SimpleButton3"
        Me.SimpleButton3.Size = New System.Drawing.Size(65, 21)
        Me.SimpleButton3.TabIndex = 21
        Me.SimpleButton3.Text = "&Cancel"
        '
        'chkSubsettings
        '
        Me.chkSubsettings.Location = New System.Drawing.Point(9, 369)
        Me.chkSubsettings.Name = "chkSubsettings"
        Me.chkSubsettings.Properties.Caption = "Apply settings to subfolders and files"
        Me.chkSubsettings.Size = New System.Drawing.Size(235, 18)
        Me.chkSubsettings.TabIndex = 35
        Me.chkSubsettings.Visible = False
        '
        'chkScanned
        '
        Me.chkScanned.Location = New System.Drawing.Point(293, 91)
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = "Scanned"
        Me.chkScanned.Size = New System.Drawing.Size(88, 18)
        Me.chkScanned.TabIndex = 11
        Me.chkScanned.Visible = False
        '
        'ChkAudit
        '
        Me.ChkAudit.Location = New System.Drawing.Point(216, 144)
        Me.ChkAudit.Name = "ChkAudit"
        Me.ChkAudit.Properties.Caption = "Audit Settings Change"
        Me.ChkAudit.Size = New System.Drawing.Size(136, 18)
        Me.ChkAudit.TabIndex = 13
        '
        'chkVersion
        '
        Me.chkVersion.Location = New System.Drawing.Point(216, 117)
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.Properties.Caption = "Version"
        Me.chkVersion.Size = New System.Drawing.Size(104, 18)
        Me.chkVersion.TabIndex = 12
        '
        'chkView
        '
        Me.chkView.Location = New System.Drawing.Point(51, 117)
        Me.chkView.Name = "chkView"
        Me.chkView.Properties.Caption = "View"
        Me.chkView.Size = New System.Drawing.Size(88, 18)
        Me.chkView.TabIndex = 3
        '
        'chkRoute
        '
        Me.chkRoute.Location = New System.Drawing.Point(51, 198)
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Properties.Caption = "Route"
        Me.chkRoute.Size = New System.Drawing.Size(88, 18)
        Me.chkRoute.TabIndex = 6
        '
        'chkRestore
        '
        Me.chkRestore.Location = New System.Drawing.Point(216, 225)
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.Properties.Caption = "Restore from Recycle Bin"
        Me.chkRestore.Size = New System.Drawing.Size(152, 18)
        Me.chkRestore.TabIndex = 18
        '
        'chkRename
        '
        Me.chkRename.Location = New System.Drawing.Point(51, 225)
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Properties.Caption = "Rename"
        Me.chkRename.Size = New System.Drawing.Size(75, 18)
        Me.chkRename.TabIndex = 7
        '
        'chkPerDeleted
        '
        Me.chkPerDeleted.Location = New System.Drawing.Point(216, 252)
        Me.chkPerDeleted.Name = "chkPerDeleted"
        Me.chkPerDeleted.Properties.Caption = "Delete from Recycle Bin"
        Me.chkPerDeleted.Size = New System.Drawing.Size(136, 18)
        Me.chkPerDeleted.TabIndex = 19
        '
        'chkProfile
        '
        Me.chkProfile.Location = New System.Drawing.Point(216, 171)
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = "Profile or Index Value Change"
        Me.chkProfile.Size = New System.Drawing.Size(168, 18)
        Me.chkProfile.TabIndex = 14
        '
        'chkMoved2Trash
        '
        Me.chkMoved2Trash.Location = New System.Drawing.Point(216, 198)
        Me.chkMoved2Trash.Name = "chkMoved2Trash"
        Me.chkMoved2Trash.Properties.Caption = "Delete"
        Me.chkMoved2Trash.Size = New System.Drawing.Size(128, 18)
        Me.chkMoved2Trash.TabIndex = 17
        '
        'chkCheckedout
        '
        Me.chkCheckedout.Location = New System.Drawing.Point(51, 306)
        Me.chkCheckedout.Name = "chkCheckedout"
        Me.chkCheckedout.Properties.Caption = "Check Out"
        Me.chkCheckedout.Size = New System.Drawing.Size(112, 18)
        Me.chkCheckedout.TabIndex = 10
        '
        'chkMove
        '
        Me.chkMove.Location = New System.Drawing.Point(51, 252)
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Properties.Caption = "Move"
        Me.chkMove.Size = New System.Drawing.Size(112, 18)
        Me.chkMove.TabIndex = 8
        '
        'chkCopy
        '
        Me.chkCopy.Location = New System.Drawing.Point(51, 171)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Properties.Caption = "Copy"
        Me.chkCopy.Size = New System.Drawing.Size(112, 18)
        Me.chkCopy.TabIndex = 5
        '
        'chkCheckedin
        '
        Me.chkCheckedin.Location = New System.Drawing.Point(51, 279)
        Me.chkCheckedin.Name = "chkCheckedin"
        Me.chkCheckedin.Properties.Caption = "Check In"
        Me.chkCheckedin.Size = New System.Drawing.Size(112, 18)
        Me.chkCheckedin.TabIndex = 9
        '
        'chkChangedOwner
        '
        Me.chkChangedOwner.Location = New System.Drawing.Point(269, 369)
        Me.chkChangedOwner.Name = "chkChangedOwner"
        Me.chkChangedOwner.Properties.Caption = "Owner Change"
        Me.chkChangedOwner.Size = New System.Drawing.Size(51, 18)
        Me.chkChangedOwner.TabIndex = 16
        Me.chkChangedOwner.Visible = False
        '
        'chkSecurity
        '
        Me.chkSecurity.Location = New System.Drawing.Point(322, 369)
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Properties.Caption = "Security Change"
        Me.chkSecurity.Size = New System.Drawing.Size(59, 18)
        Me.chkSecurity.TabIndex = 15
        Me.chkSecurity.Visible = False
        '
        'chkAdd
        '
        Me.chkAdd.Location = New System.Drawing.Point(51, 144)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Properties.Caption = "Import or Scan"
        Me.chkAdd.Properties.Tag = "I"
        Me.chkAdd.Size = New System.Drawing.Size(112, 18)
        Me.chkAdd.TabIndex = 4
        '
        'chkAll
        '
        Me.chkAll.Location = New System.Drawing.Point(17, 91)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Caption = "Select all events/flags"
        Me.chkAll.Size = New System.Drawing.Size(160, 18)
        Me.chkAll.TabIndex = 2
        '
        'btnAuditTempSave
        '
        Me.btnAuditTempSave.Location = New System.Drawing.Point(273, 398)
        Me.btnAuditTempSave.Name = "btnAuditTempSave"
        Me.btnAuditTempSave.Size = New System.Drawing.Size(65, 21)
        Me.btnAuditTempSave.TabIndex = 20
        Me.btnAuditTempSave.Text = "&Save"
        '
        'txtAuditTempDesc
        '
        Me.txtAuditTempDesc.Location = New System.Drawing.Point(83, 56)
        Me.txtAuditTempDesc.Name = "txtAuditTempDesc"
        Me.txtAuditTempDesc.Properties.MaxLength = 499
        Me.txtAuditTempDesc.Size = New System.Drawing.Size(318, 20)
        Me.txtAuditTempDesc.TabIndex = 1
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(19, 60)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl9.TabIndex = 8
        Me.LabelControl9.Text = "Description:"
        '
        'txtAuditTemplate
        '
        Me.txtAuditTemplate.Location = New System.Drawing.Point(83, 31)
        Me.txtAuditTemplate.Name = "txtAuditTemplate"
        Me.txtAuditTemplate.Properties.MaxLength = 249
        Me.txtAuditTemplate.Size = New System.Drawing.Size(318, 20)
        Me.txtAuditTemplate.TabIndex = 0
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(19, 34)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(31, 13)
        Me.LabelControl10.TabIndex = 6
        Me.LabelControl10.Text = "Name:"
        '
        'tbTemplate
        '
        Me.tbTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tbTemplate.Location = New System.Drawing.Point(3, 4)
        Me.tbTemplate.Name = "tbTemplate"
        Me.tbTemplate.SelectedTabPage = Me.tbpSecurity
        Me.tbTemplate.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        Me.tbTemplate.Size = New System.Drawing.Size(426, 435)
        Me.tbTemplate.TabIndex = 0
        Me.tbTemplate.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpProfile, Me.tbpSecurity, Me.tbpAudit})
        '
        'tbpSecurity
        '
        Me.tbpSecurity.Controls.Add(Me.grpSecurityTemplate)
        Me.tbpSecurity.Name = "tbpSecurity"
        Me.tbpSecurity.Size = New System.Drawing.Size(418, 427)
        Me.tbpSecurity.Text = "Security"
        '
        'tbpProfile
        '
        Me.tbpProfile.Controls.Add(Me.grpProfileTemplate)
        Me.tbpProfile.Name = "tbpProfile"
        Me.tbpProfile.Size = New System.Drawing.Size(418, 427)
        Me.tbpProfile.Text = "Profile"
        '
        'tbpAudit
        '
        Me.tbpAudit.Controls.Add(Me.grpAuditTemplate)
        Me.tbpAudit.Name = "tbpAudit"
        Me.tbpAudit.Size = New System.Drawing.Size(418, 427)
        Me.tbpAudit.Text = "Audit"
        '
        'frmEditPropertyTemplate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(431, 439)
        Me.Controls.Add(Me.tbTemplate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditPropertyTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.grpPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreview.ResumeLayout(False)
        Me.grpPreview.PerformLayout()
        CType(Me.txtGroupTempDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGroupTempName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAuditPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cardAuditPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSecurityPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cardSecurityPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdProfPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cardProfilePrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdGroupTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroupTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfileTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfileTemplate.ResumeLayout(False)
        Me.grpProfileTemplate.PerformLayout()
        CType(Me.chkPreventEditProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProfTempDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProfTemp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSecurityTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSecurityTemplate.ResumeLayout(False)
        Me.grpSecurityTemplate.PerformLayout()
        CType(Me.chkPreventEditSec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecTempDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAuditTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuditTemplate.ResumeLayout(False)
        Me.grpAuditTemplate.PerformLayout()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverWrite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPreventEditAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRoute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPerDeleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMoved2Trash.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAuditTempDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbTemplate.ResumeLayout(False)
        Me.tbpSecurity.ResumeLayout(False)
        Me.tbpProfile.ResumeLayout(False)
        Me.tbpAudit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
