Namespace DranoLia
Partial Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewCabinetFolder))
        Me.tabbctrlNew = New DevExpress.XtraTab.XtraTabControl
        Me.tabpagProf = New DevExpress.XtraTab.XtraTabPage
        Me.pictIcon = New DevExpress.XtraEditors.PictureEdit
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lblFolProf = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabpageSec = New DevExpress.XtraTab.XtraTabPage
        Me.lblAssign = New System.Windows.Forms.Label
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.grpSecurity = New DevExpress.XtraEditors.GroupControl
        Me.clboxRight = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.gdRight = New DevExpress.XtraGrid.GridControl
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tabctrlUG = New DevExpress.XtraTab.XtraTabControl
        Me.tabUser = New DevExpress.XtraTab.XtraTabPage
        Me.ilbxUser = New DevExpress.XtraEditors.ImageListBoxControl
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tabGroup = New DevExpress.XtraTab.XtraTabPage
        Me.ilbxGroup = New DevExpress.XtraEditors.ImageListBoxControl
        Me.tabpageAud = New DevExpress.XtraTab.XtraTabPage
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.lblAuditEvents = New System.Windows.Forms.Label
        Me.ChkAudit = New DevExpress.XtraEditors.CheckEdit
        Me.chkVersion = New DevExpress.XtraEditors.CheckEdit
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit
        Me.chkSubsettings = New DevExpress.XtraEditors.CheckEdit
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
        Me.tabpageColoumnSetting = New DevExpress.XtraTab.XtraTabPage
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
        Me.grpColoumnSetting = New DevExpress.XtraEditors.RadioGroup
        Me.grp = New DevExpress.XtraEditors.GroupControl
        Me.cmdAdvance = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.CmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.lblIcon = New System.Windows.Forms.Label
        Me.cmbIcon = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.lblName = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.imgDIcon = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.tabbctrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabbctrlNew.SuspendLayout()
        Me.tabpagProf.SuspendLayout()
        CType(Me.pictIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageSec.SuspendLayout()
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSecurity.SuspendLayout()
        CType(Me.clboxRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabctrlUG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabctrlUG.SuspendLayout()
        Me.tabUser.SuspendLayout()
        CType(Me.ilbxUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGroup.SuspendLayout()
        CType(Me.ilbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageAud.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.tabpageColoumnSetting.SuspendLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpColoumnSetting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp.SuspendLayout()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabbctrlNew
        '
        Me.tabbctrlNew.Location = New System.Drawing.Point(5, 120)
        Me.tabbctrlNew.Name = "tabbctrlNew"
        Me.tabbctrlNew.SelectedTabPage = Me.tabpagProf
        Me.tabbctrlNew.Size = New System.Drawing.Size(427, 339)
        Me.tabbctrlNew.TabIndex = 6
        Me.tabbctrlNew.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabpagProf, Me.tabpageSec, Me.tabpageAud, Me.tabpageColoumnSetting})
        Me.tabbctrlNew.TabStop = False
        Me.tabbctrlNew.Tag = ""
        '
        'tabpagProf
        '
        Me.tabpagProf.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpagProf.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpagProf.Controls.Add(Me.pictIcon)
        Me.tabpagProf.Controls.Add(Me.gdProfile)
        Me.tabpagProf.Controls.Add(Me.lblFolProf)
        Me.tabpagProf.Controls.Add(Me.Label1)
        Me.tabpagProf.Name = "tabpagProf"
        Me.tabpagProf.Size = New System.Drawing.Size(418, 309)
        Me.tabpagProf.Tag = ""
        Me.tabpagProf.Text = "&Profile"
        '
        'pictIcon
        '
        Me.pictIcon.EditValue = resources.GetObject("pictIcon.EditValue")
        Me.pictIcon.Location = New System.Drawing.Point(9, 5)
        Me.pictIcon.Name = "pictIcon"
        Me.pictIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pictIcon.Properties.Appearance.Options.UseBackColor = True
        Me.pictIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pictIcon.Properties.ShowMenu = False
        Me.pictIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.pictIcon.Size = New System.Drawing.Size(32, 32)
        Me.pictIcon.TabIndex = 25
        '
        'gdProfile
        '
        '
        'gdProfile.EmbeddedNavigator
        '
        Me.gdProfile.EmbeddedNavigator.Name = ""
        Me.gdProfile.Location = New System.Drawing.Point(6, 48)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(410, 256)
        Me.gdProfile.TabIndex = 0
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
        Me.gvProfile.OptionsView.ShowFilterPanel = False
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'lblFolProf
        '
        Me.lblFolProf.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolProf.Location = New System.Drawing.Point(48, 16)
        Me.lblFolProf.Name = "lblFolProf"
        Me.lblFolProf.Size = New System.Drawing.Size(95, 16)
        Me.lblFolProf.TabIndex = 23
        Me.lblFolProf.Text = "Folder Profile"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(10, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(395, 1)
        Me.Label1.TabIndex = 0
        '
        'tabpageSec
        '
        Me.tabpageSec.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpageSec.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpageSec.Controls.Add(Me.lblAssign)
        Me.tabpageSec.Controls.Add(Me.cmdAdd)
        Me.tabpageSec.Controls.Add(Me.cmdRemove)
        Me.tabpageSec.Controls.Add(Me.grpSecurity)
        Me.tabpageSec.Controls.Add(Me.gdRight)
        Me.tabpageSec.Controls.Add(Me.tabctrlUG)
        Me.tabpageSec.Name = "tabpageSec"
        Me.tabpageSec.PageVisible = False
        Me.tabpageSec.Size = New System.Drawing.Size(418, 309)
        Me.tabpageSec.Tag = ""
        Me.tabpageSec.Text = "S&ecurity"
        '
        'lblAssign
        '
        Me.lblAssign.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAssign.Location = New System.Drawing.Point(8, 158)
        Me.lblAssign.Name = "lblAssign"
        Me.lblAssign.Size = New System.Drawing.Size(104, 16)
        Me.lblAssign.TabIndex = 28
        Me.lblAssign.Text = "Assigned rights:"
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.cmdAdd.Location = New System.Drawing.Point(347, 152)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(64, 25)
        Me.cmdAdd.TabIndex = 6
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.ToolTip = "Select appropriate rights for this user or group and click this button to assign " & _
            "the rights"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(347, 283)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(64, 25)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.ToolTip = "Clicking this button will entirely remove the selected user or group from the rig" & _
            "hts table above"
        '
        'grpSecurity
        '
        Me.grpSecurity.Controls.Add(Me.clboxRight)
        Me.grpSecurity.Location = New System.Drawing.Point(192, 8)
        Me.grpSecurity.Name = "grpSecurity"
        Me.grpSecurity.Size = New System.Drawing.Size(224, 141)
        Me.grpSecurity.TabIndex = 1
        Me.grpSecurity.Text = "Security Options"
        '
        'clboxRight
        '
        Me.clboxRight.CheckOnClick = True
        Me.clboxRight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.clboxRight.ItemHeight = 20
        Me.clboxRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("List"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Read"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("New Version"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Overwrite"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Delete"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Profile"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Undo Checkout"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Security"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Owner")})
        Me.clboxRight.Location = New System.Drawing.Point(9, 24)
        Me.clboxRight.MultiColumn = True
        Me.clboxRight.Name = "clboxRight"
        Me.clboxRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clboxRight.Size = New System.Drawing.Size(208, 108)
        Me.clboxRight.TabIndex = 0
        '
        'gdRight
        '
        '
        'gdRight.EmbeddedNavigator
        '
        Me.gdRight.EmbeddedNavigator.Name = ""
        Me.gdRight.Location = New System.Drawing.Point(8, 182)
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.Name = "gdRight"
        Me.gdRight.Size = New System.Drawing.Size(402, 98)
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
        Me.gvRight.OptionsView.ShowFilterPanel = False
        Me.gvRight.OptionsView.ShowGroupPanel = False
        Me.gvRight.OptionsView.ShowHorzLines = False
        Me.gvRight.OptionsView.ShowIndicator = False
        Me.gvRight.OptionsView.ShowVertLines = False
        '
        'tabctrlUG
        '
        Me.tabctrlUG.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabctrlUG.Appearance.Options.UseBackColor = True
        Me.tabctrlUG.Location = New System.Drawing.Point(6, 6)
        Me.tabctrlUG.Name = "tabctrlUG"
        Me.tabctrlUG.SelectedTabPage = Me.tabUser
        Me.tabctrlUG.Size = New System.Drawing.Size(186, 145)
        Me.tabctrlUG.TabIndex = 5
        Me.tabctrlUG.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabUser, Me.tabGroup})
        '
        'tabUser
        '
        Me.tabUser.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabUser.Appearance.PageClient.Options.UseBackColor = True
        Me.tabUser.Controls.Add(Me.ilbxUser)
        Me.tabUser.Name = "tabUser"
        Me.tabUser.Size = New System.Drawing.Size(177, 115)
        Me.tabUser.Text = "&User"
        '
        'ilbxUser
        '
        Me.ilbxUser.ImageList = Me.imgUser
        Me.ilbxUser.ItemHeight = 18
        Me.ilbxUser.Location = New System.Drawing.Point(4, 6)
        Me.ilbxUser.Name = "ilbxUser"
        Me.ilbxUser.Size = New System.Drawing.Size(168, 105)
        Me.ilbxUser.TabIndex = 5
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'tabGroup
        '
        Me.tabGroup.Controls.Add(Me.ilbxGroup)
        Me.tabGroup.Name = "tabGroup"
        Me.tabGroup.Size = New System.Drawing.Size(177, 115)
        Me.tabGroup.Text = "&Group"
        '
        'ilbxGroup
        '
        Me.ilbxGroup.ImageList = Me.imgUser
        Me.ilbxGroup.ItemHeight = 18
        Me.ilbxGroup.Location = New System.Drawing.Point(4, 6)
        Me.ilbxGroup.Name = "ilbxGroup"
        Me.ilbxGroup.Size = New System.Drawing.Size(168, 105)
        Me.ilbxGroup.TabIndex = 1
        '
        'tabpageAud
        '
        Me.tabpageAud.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpageAud.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpageAud.Controls.Add(Me.PanelControl2)
        Me.tabpageAud.Name = "tabpageAud"
        Me.tabpageAud.Size = New System.Drawing.Size(418, 309)
        Me.tabpageAud.Text = "A&udit Settings"
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.Controls.Add(Me.lblAuditEvents)
        Me.PanelControl2.Controls.Add(Me.ChkAudit)
        Me.PanelControl2.Controls.Add(Me.chkVersion)
        Me.PanelControl2.Controls.Add(Me.chkScanned)
        Me.PanelControl2.Controls.Add(Me.chkSubsettings)
        Me.PanelControl2.Controls.Add(Me.chkView)
        Me.PanelControl2.Controls.Add(Me.chkRoute)
        Me.PanelControl2.Controls.Add(Me.chkRestore)
        Me.PanelControl2.Controls.Add(Me.chkRename)
        Me.PanelControl2.Controls.Add(Me.chkPerDeleted)
        Me.PanelControl2.Controls.Add(Me.chkProfile)
        Me.PanelControl2.Controls.Add(Me.chkMoved2Trash)
        Me.PanelControl2.Controls.Add(Me.chkCheckedout)
        Me.PanelControl2.Controls.Add(Me.chkMove)
        Me.PanelControl2.Controls.Add(Me.chkCopy)
        Me.PanelControl2.Controls.Add(Me.chkCheckedin)
        Me.PanelControl2.Controls.Add(Me.chkChangedOwner)
        Me.PanelControl2.Controls.Add(Me.chkSecurity)
        Me.PanelControl2.Controls.Add(Me.chkAdd)
        Me.PanelControl2.Controls.Add(Me.chkAll)
        Me.PanelControl2.Location = New System.Drawing.Point(5, 6)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(403, 298)
        Me.PanelControl2.TabIndex = 0
        Me.PanelControl2.Text = "PanelControl2"
        '
        'lblAuditEvents
        '
        Me.lblAuditEvents.BackColor = System.Drawing.Color.Transparent
        Me.lblAuditEvents.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblAuditEvents.ForeColor = System.Drawing.Color.Black
        Me.lblAuditEvents.Location = New System.Drawing.Point(16, 10)
        Me.lblAuditEvents.Name = "lblAuditEvents"
        Me.lblAuditEvents.Size = New System.Drawing.Size(376, 16)
        Me.lblAuditEvents.TabIndex = 20
        Me.lblAuditEvents.Text = "Select all events that you would like to be logged for this object."
        '
        'ChkAudit
        '
        Me.ChkAudit.Location = New System.Drawing.Point(224, 95)
        Me.ChkAudit.Name = "ChkAudit"
        Me.ChkAudit.Properties.Caption = "Audit Settings Change"
        Me.ChkAudit.Size = New System.Drawing.Size(136, 19)
        Me.ChkAudit.TabIndex = 10
        '
        'chkVersion
        '
        Me.chkVersion.Location = New System.Drawing.Point(224, 70)
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.Properties.Caption = "Version"
        Me.chkVersion.Size = New System.Drawing.Size(104, 19)
        Me.chkVersion.TabIndex = 9
        '
        'chkScanned
        '
        Me.chkScanned.Location = New System.Drawing.Point(272, 312)
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = "Scanned"
        Me.chkScanned.Size = New System.Drawing.Size(88, 19)
        Me.chkScanned.TabIndex = 14
        Me.chkScanned.Visible = False
        '
        'chkSubsettings
        '
        Me.chkSubsettings.Location = New System.Drawing.Point(16, 304)
        Me.chkSubsettings.Name = "chkSubsettings"
        Me.chkSubsettings.Properties.Caption = "Apply settings to subfolders and files"
        Me.chkSubsettings.Size = New System.Drawing.Size(208, 19)
        Me.chkSubsettings.TabIndex = 18
        Me.chkSubsettings.Visible = False
        '
        'chkView
        '
        Me.chkView.Location = New System.Drawing.Point(40, 70)
        Me.chkView.Name = "chkView"
        Me.chkView.Properties.Caption = "View"
        Me.chkView.Size = New System.Drawing.Size(88, 19)
        Me.chkView.TabIndex = 1
        '
        'chkRoute
        '
        Me.chkRoute.Location = New System.Drawing.Point(40, 270)
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Properties.Caption = "Route"
        Me.chkRoute.Size = New System.Drawing.Size(88, 19)
        Me.chkRoute.TabIndex = 4
        Me.chkRoute.Visible = False
        '
        'chkRestore
        '
        Me.chkRestore.Location = New System.Drawing.Point(224, 170)
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.Properties.Caption = "Restore from Recycle Bin"
        Me.chkRestore.Size = New System.Drawing.Size(152, 19)
        Me.chkRestore.TabIndex = 15
        '
        'chkRename
        '
        Me.chkRename.Location = New System.Drawing.Point(40, 145)
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Properties.Caption = "Rename"
        Me.chkRename.Size = New System.Drawing.Size(75, 19)
        Me.chkRename.TabIndex = 5
        '
        'chkPerDeleted
        '
        Me.chkPerDeleted.Location = New System.Drawing.Point(224, 195)
        Me.chkPerDeleted.Name = "chkPerDeleted"
        Me.chkPerDeleted.Properties.Caption = "Delete from Recycle Bin"
        Me.chkPerDeleted.Size = New System.Drawing.Size(136, 19)
        Me.chkPerDeleted.TabIndex = 16
        '
        'chkProfile
        '
        Me.chkProfile.Location = New System.Drawing.Point(224, 120)
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = "Profile Change"
        Me.chkProfile.Size = New System.Drawing.Size(104, 19)
        Me.chkProfile.TabIndex = 11
        '
        'chkMoved2Trash
        '
        Me.chkMoved2Trash.Location = New System.Drawing.Point(224, 145)
        Me.chkMoved2Trash.Name = "chkMoved2Trash"
        Me.chkMoved2Trash.Properties.Caption = "Delete"
        Me.chkMoved2Trash.Size = New System.Drawing.Size(128, 19)
        Me.chkMoved2Trash.TabIndex = 14
        '
        'chkCheckedout
        '
        Me.chkCheckedout.Location = New System.Drawing.Point(40, 220)
        Me.chkCheckedout.Name = "chkCheckedout"
        Me.chkCheckedout.Properties.Caption = "Check Out"
        Me.chkCheckedout.Size = New System.Drawing.Size(112, 19)
        Me.chkCheckedout.TabIndex = 8
        '
        'chkMove
        '
        Me.chkMove.Location = New System.Drawing.Point(40, 170)
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Properties.Caption = "Move"
        Me.chkMove.Size = New System.Drawing.Size(112, 19)
        Me.chkMove.TabIndex = 6
        '
        'chkCopy
        '
        Me.chkCopy.Location = New System.Drawing.Point(40, 120)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Properties.Caption = "Copy"
        Me.chkCopy.Size = New System.Drawing.Size(112, 19)
        Me.chkCopy.TabIndex = 3
        '
        'chkCheckedin
        '
        Me.chkCheckedin.Location = New System.Drawing.Point(40, 195)
        Me.chkCheckedin.Name = "chkCheckedin"
        Me.chkCheckedin.Properties.Caption = "Check In"
        Me.chkCheckedin.Size = New System.Drawing.Size(112, 19)
        Me.chkCheckedin.TabIndex = 7
        '
        'chkChangedOwner
        '
        Me.chkChangedOwner.Location = New System.Drawing.Point(224, 274)
        Me.chkChangedOwner.Name = "chkChangedOwner"
        Me.chkChangedOwner.Properties.Caption = "Owner Change"
        Me.chkChangedOwner.Size = New System.Drawing.Size(104, 19)
        Me.chkChangedOwner.TabIndex = 13
        Me.chkChangedOwner.Visible = False
        '
        'chkSecurity
        '
        Me.chkSecurity.Location = New System.Drawing.Point(224, 254)
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Properties.Caption = "Security Change"
        Me.chkSecurity.Size = New System.Drawing.Size(112, 19)
        Me.chkSecurity.TabIndex = 12
        Me.chkSecurity.Visible = False
        '
        'chkAdd
        '
        Me.chkAdd.Location = New System.Drawing.Point(40, 95)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Properties.Caption = "Import/Scan"
        Me.chkAdd.Size = New System.Drawing.Size(112, 19)
        Me.chkAdd.TabIndex = 2
        '
        'chkAll
        '
        Me.chkAll.Location = New System.Drawing.Point(16, 40)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Caption = "Select all events/flags"
        Me.chkAll.Size = New System.Drawing.Size(160, 19)
        Me.chkAll.TabIndex = 0
        '
        'tabpageColoumnSetting
        '
        Me.tabpageColoumnSetting.Controls.Add(Me.gdAssgProp)
        Me.tabpageColoumnSetting.Controls.Add(Me.gdAvailProp)
        Me.tabpageColoumnSetting.Controls.Add(Me.gdDefCol)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdRemoveProperty)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdAddProperty)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdDown)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdUp)
        Me.tabpageColoumnSetting.Controls.Add(Me.grpColoumnSetting)
        Me.tabpageColoumnSetting.Name = "tabpageColoumnSetting"
        Me.tabpageColoumnSetting.Size = New System.Drawing.Size(418, 309)
        Me.tabpageColoumnSetting.Text = "&Fields"
        '
        'gdAssgProp
        '
        '
        'gdAssgProp.EmbeddedNavigator
        '
        Me.gdAssgProp.EmbeddedNavigator.Name = ""
        Me.gdAssgProp.Location = New System.Drawing.Point(218, 40)
        Me.gdAssgProp.MainView = Me.gvAssgProp
        Me.gdAssgProp.Name = "gdAssgProp"
        Me.gdAssgProp.Size = New System.Drawing.Size(160, 265)
        Me.gdAssgProp.TabIndex = 47
        Me.gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAssgProp})
        '
        'gvAssgProp
        '
        Me.gvAssgProp.GridControl = Me.gdAssgProp
        Me.gvAssgProp.Name = "gvAssgProp"
        Me.gvAssgProp.OptionsBehavior.Editable = False
        Me.gvAssgProp.OptionsCustomization.AllowSort = False
        Me.gvAssgProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAssgProp.OptionsView.ShowFilterPanel = False
        Me.gvAssgProp.OptionsView.ShowGroupPanel = False
        Me.gvAssgProp.OptionsView.ShowHorzLines = False
        Me.gvAssgProp.OptionsView.ShowIndicator = False
        Me.gvAssgProp.OptionsView.ShowVertLines = False
        '
        'gdAvailProp
        '
        '
        'gdAvailProp.EmbeddedNavigator
        '
        Me.gdAvailProp.EmbeddedNavigator.Name = ""
        Me.gdAvailProp.Location = New System.Drawing.Point(5, 170)
        Me.gdAvailProp.MainView = Me.gvAvailProp
        Me.gdAvailProp.Name = "gdAvailProp"
        Me.gdAvailProp.Size = New System.Drawing.Size(160, 135)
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
        Me.gvAvailProp.OptionsView.ShowFilterPanel = False
        Me.gvAvailProp.OptionsView.ShowGroupPanel = False
        Me.gvAvailProp.OptionsView.ShowHorzLines = False
        Me.gvAvailProp.OptionsView.ShowIndicator = False
        Me.gvAvailProp.OptionsView.ShowVertLines = False
        '
        'gdDefCol
        '
        '
        'gdDefCol.EmbeddedNavigator
        '
        Me.gdDefCol.EmbeddedNavigator.Name = ""
        Me.gdDefCol.Location = New System.Drawing.Point(5, 40)
        Me.gdDefCol.MainView = Me.gvDefCol
        Me.gdDefCol.Name = "gdDefCol"
        Me.gdDefCol.Size = New System.Drawing.Size(160, 125)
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
        Me.gvDefCol.OptionsView.ShowFilterPanel = False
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
        Me.cmdRemoveProperty.Location = New System.Drawing.Point(173, 170)
        Me.cmdRemoveProperty.Name = "cmdRemoveProperty"
        Me.cmdRemoveProperty.Size = New System.Drawing.Size(36, 25)
        Me.cmdRemoveProperty.TabIndex = 43
        Me.cmdRemoveProperty.Text = "<"
        '
        'cmdAddProperty
        '
        Me.cmdAddProperty.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAddProperty.Appearance.Options.UseForeColor = True
        Me.cmdAddProperty.Location = New System.Drawing.Point(173, 139)
        Me.cmdAddProperty.Name = "cmdAddProperty"
        Me.cmdAddProperty.Size = New System.Drawing.Size(36, 25)
        Me.cmdAddProperty.TabIndex = 41
        Me.cmdAddProperty.Text = ">"
        '
        'cmdDown
        '
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(384, 170)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(24, 32)
        Me.cmdDown.TabIndex = 40
        Me.cmdDown.ToolTip = "Move Down"
        '
        'cmdUp
        '
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.Location = New System.Drawing.Point(383, 133)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(24, 32)
        Me.cmdUp.TabIndex = 39
        Me.cmdUp.ToolTip = "Move Up"
        '
        'grpColoumnSetting
        '
        Me.grpColoumnSetting.Location = New System.Drawing.Point(3, 4)
        Me.grpColoumnSetting.Name = "grpColoumnSetting"
        Me.grpColoumnSetting.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpColoumnSetting.Properties.Appearance.Options.UseBackColor = True
        Me.grpColoumnSetting.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Inherit  from parent folder"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Customize fields")})
        Me.grpColoumnSetting.Size = New System.Drawing.Size(375, 30)
        Me.grpColoumnSetting.TabIndex = 1
        '
        'grp
        '
        Me.grp.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.grp.Appearance.BackColor2 = System.Drawing.Color.WhiteSmoke
        Me.grp.Appearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.grp.Appearance.ForeColor = System.Drawing.Color.Black
        Me.grp.Appearance.Options.UseBackColor = True
        Me.grp.Appearance.Options.UseBorderColor = True
        Me.grp.Appearance.Options.UseFont = True
        Me.grp.Appearance.Options.UseForeColor = True
        Me.grp.Appearance.Options.UseTextOptions = True
        Me.grp.Controls.Add(Me.cmdAdvance)
        Me.grp.Controls.Add(Me.cmdSave)
        Me.grp.Controls.Add(Me.CmdCancel)
        Me.grp.Controls.Add(Me.lblIcon)
        Me.grp.Controls.Add(Me.cmbIcon)
        Me.grp.Controls.Add(Me.lblName)
        Me.grp.Controls.Add(Me.lblDescription)
        Me.grp.Controls.Add(Me.txtName)
        Me.grp.Controls.Add(Me.txtDesc)
        Me.grp.Location = New System.Drawing.Point(6, 8)
        Me.grp.Name = "grp"
        Me.grp.ShowCaption = False
        Me.grp.Size = New System.Drawing.Size(422, 104)
        Me.grp.TabIndex = 0
        Me.grp.TabStop = True
        '
        'cmdAdvance
        '
        Me.cmdAdvance.ImageAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.cmdAdvance.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdAdvance.Location = New System.Drawing.Point(4, 72)
        Me.cmdAdvance.Name = "cmdAdvance"
        Me.cmdAdvance.Size = New System.Drawing.Size(81, 25)
        Me.cmdAdvance.TabIndex = 3
        Me.cmdAdvance.Text = "&Advanced"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(255, 71)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.TabIndex = 4
        Me.cmdSave.Text = "&Save"
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(335, 71)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.CmdCancel.TabIndex = 5
        Me.CmdCancel.Text = "&Close"
        '
        'lblIcon
        '
        Me.lblIcon.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblIcon.ForeColor = System.Drawing.Color.Black
        Me.lblIcon.Location = New System.Drawing.Point(304, 12)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(32, 16)
        Me.lblIcon.TabIndex = 23
        Me.lblIcon.Text = "Icon:"
        '
        'cmbIcon
        '
        Me.cmbIcon.EditValue = "ImageComboBoxEdit1"
        Me.cmbIcon.Location = New System.Drawing.Point(345, 12)
        Me.cmbIcon.Name = "cmbIcon"
        Me.cmbIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIcon.Size = New System.Drawing.Size(63, 20)
        Me.cmbIcon.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblName.ForeColor = System.Drawing.Color.Black
        Me.lblName.Location = New System.Drawing.Point(4, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(80, 16)
        Me.lblName.TabIndex = 19
        Me.lblName.Text = "Cabinet Name: "
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblDescription.ForeColor = System.Drawing.Color.Black
        Me.lblDescription.Location = New System.Drawing.Point(4, 41)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(64, 16)
        Me.lblDescription.TabIndex = 22
        Me.lblDescription.Text = "Description:"
        '
        'txtName
        '
        Me.txtName.EditValue = ""
        Me.txtName.Location = New System.Drawing.Point(91, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 50
        Me.txtName.Size = New System.Drawing.Size(203, 20)
        Me.txtName.TabIndex = 0
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(91, 41)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 500
        Me.txtDesc.Size = New System.Drawing.Size(317, 20)
        Me.txtDesc.TabIndex = 2
        '
        'imgDIcon
        '
        Me.imgDIcon.ImageStream = CType(resources.GetObject("imgDIcon.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'frmNewCabinetFolder
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(434, 461)
        Me.Controls.Add(Me.grp)
        Me.Controls.Add(Me.tabbctrlNew)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewCabinetFolder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmNewCabinetFolder"
        CType(Me.tabbctrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabbctrlNew.ResumeLayout(False)
        Me.tabpagProf.ResumeLayout(False)
        CType(Me.pictIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageSec.ResumeLayout(False)
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSecurity.ResumeLayout(False)
        CType(Me.clboxRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabctrlUG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabctrlUG.ResumeLayout(False)
        Me.tabUser.ResumeLayout(False)
        CType(Me.ilbxUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGroup.ResumeLayout(False)
        CType(Me.ilbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageAud.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.tabpageColoumnSetting.ResumeLayout(False)
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpColoumnSetting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp.ResumeLayout(False)
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
