Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()        
        '
        'gpUser
        '
        Me.gpUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gpUser.Location = New System.Drawing.Point(10, 10)
        Me.gpUser.Name = "gpUser"
        Me.gpUser.Padding = New System.Windows.Forms.Padding(5, 5, 5, 35)
        Me.gpUser.Size = New System.Drawing.Size(510, 469)
        Me.gpUser.TabIndex = 0
        Me.gpUser.Text = "Connected Users"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(406, 441)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(97, 21)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "&Clear Connection"
        '
        'gdUserList
        '
        Me.gdUserList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdUserList.Location = New System.Drawing.Point(7, 27)
        Me.gdUserList.MainView = Me.gvUserList
        Me.gdUserList.Name = "gdUserList"
        Me.gdUserList.Size = New System.Drawing.Size(496, 405)
        Me.gdUserList.TabIndex = 0
        Me.gdUserList.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUserList})
        '
        'gvUserList
        '
        Me.gvUserList.GridControl = Me.gdUserList
        Me.gvUserList.Name = "gvUserList"
        Me.gvUserList.OptionsBehavior.Editable = False
        Me.gvUserList.OptionsCustomization.AllowColumnMoving = False
        Me.gvUserList.OptionsCustomization.AllowFilter = False
        Me.gvUserList.OptionsCustomization.AllowGroup = False
        Me.gvUserList.OptionsCustomization.AllowSort = False
        Me.gvUserList.OptionsFilter.AllowColumnMRUFilterList = False
        Me.gvUserList.OptionsMenu.EnableColumnMenu = False
        Me.gvUserList.OptionsMenu.EnableFooterMenu = False
        Me.gvUserList.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvUserList.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvUserList.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvUserList.OptionsView.ShowGroupPanel = False
        Me.gvUserList.OptionsView.ShowIndicator = False
        Me.gvUserList.OptionsView.ShowVertLines = False
        '
        'tpLicence
        '
        Me.tpLicence.Controls.Add(Me.pnlKeys)
        Me.tpLicence.Controls.Add(Me.grpOCRLiceseInfo)
        Me.tpLicence.Controls.Add(Me.grpLicenceinfo)
        Me.tpLicence.Name = "tpLicence"
        Me.tpLicence.Padding = New System.Windows.Forms.Padding(10)
        Me.tpLicence.Size = New System.Drawing.Size(530, 489)
        Me.tpLicence.Tag = "LICENCE"
        Me.tpLicence.Text = "&Licensing"
        '
        'pnlKeys
        '
        Me.pnlKeys.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlKeys.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pnlKeys.AppearanceCaption.Options.UseFont = True
        Me.pnlKeys.Controls.Add(Me.PanelControl7)
        Me.pnlKeys.Controls.Add(Me.hplnkPurchase)
        Me.pnlKeys.Controls.Add(Me.cmdActivate)
        Me.pnlKeys.Location = New System.Drawing.Point(10, 107)
        Me.pnlKeys.Name = "pnlKeys"
        Me.pnlKeys.Padding = New System.Windows.Forms.Padding(5, 5, 5, 35)
        Me.pnlKeys.Size = New System.Drawing.Size(511, 271)
        Me.pnlKeys.TabIndex = 44
        Me.pnlKeys.Text = "Activation Keys"
        '
        'PanelControl7
        '
        Me.PanelControl7.Controls.Add(Me.gcLicense)
        Me.PanelControl7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl7.Location = New System.Drawing.Point(7, 27)
        Me.PanelControl7.Name = "PanelControl7"
        Me.PanelControl7.Size = New System.Drawing.Size(497, 207)
        Me.PanelControl7.TabIndex = 1
        '
        'gcLicense
        '
        Me.gcLicense.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcLicense.Location = New System.Drawing.Point(2, 2)
        Me.gcLicense.MainView = Me.gvLicense
        Me.gcLicense.MenuManager = Me.bmGuard
        Me.gcLicense.Name = "gcLicense"
        Me.gcLicense.Size = New System.Drawing.Size(493, 203)
        Me.gcLicense.TabIndex = 0
        Me.gcLicense.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvLicense})
        '
        'gvLicense
        '
        Me.gvLicense.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvLicense.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvLicense.GridControl = Me.gcLicense
        Me.gvLicense.Name = "gvLicense"
        Me.gvLicense.OptionsBehavior.Editable = False
        Me.gvLicense.OptionsCustomization.AllowColumnMoving = False
        Me.gvLicense.OptionsCustomization.AllowColumnResizing = False
        Me.gvLicense.OptionsCustomization.AllowFilter = False
        Me.gvLicense.OptionsCustomization.AllowGroup = False
        Me.gvLicense.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvLicense.OptionsMenu.EnableColumnMenu = False
        Me.gvLicense.OptionsMenu.EnableFooterMenu = False
        Me.gvLicense.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvLicense.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvLicense.OptionsView.ShowGroupPanel = False
        Me.gvLicense.OptionsView.ShowIndicator = False
        Me.gvLicense.OptionsView.ShowVertLines = False
        '
        'hplnkPurchase
        '
        Me.hplnkPurchase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.hplnkPurchase.EditValue = "Get Activation Keys..."
        Me.hplnkPurchase.Location = New System.Drawing.Point(10, 243)
        Me.hplnkPurchase.Name = "hplnkPurchase"
        Me.hplnkPurchase.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hplnkPurchase.Properties.Appearance.Options.UseBackColor = True
        Me.hplnkPurchase.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hplnkPurchase.Size = New System.Drawing.Size(170, 18)
        Me.hplnkPurchase.TabIndex = 43
        '
        'cmdActivate
        '
        Me.cmdActivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdActivate.Location = New System.Drawing.Point(428, 245)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.Padding = New System.Windows.Forms.Padding(5)
        Me.cmdActivate.Size = New System.Drawing.Size(73, 21)
        Me.cmdActivate.TabIndex = 3
        Me.cmdActivate.Tag = "1"
        Me.cmdActivate.Text = "&Add Key..."
        '
        'grpOCRLiceseInfo
        '
        Me.grpOCRLiceseInfo.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpOCRLiceseInfo.AppearanceCaption.Options.UseFont = True
        Me.grpOCRLiceseInfo.Controls.Add(Me.hplnkOCRPurchase)
        Me.grpOCRLiceseInfo.Controls.Add(Me.lblOCRKey_Page)
        Me.grpOCRLiceseInfo.Controls.Add(Me.lblOCRPageRemaning)
        Me.grpOCRLiceseInfo.Controls.Add(Me.lblOCRLicenseKey)
        Me.grpOCRLiceseInfo.Controls.Add(Me.cmdOCRActivate)
        Me.grpOCRLiceseInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpOCRLiceseInfo.Location = New System.Drawing.Point(10, 414)
        Me.grpOCRLiceseInfo.Name = "grpOCRLiceseInfo"
        Me.grpOCRLiceseInfo.Size = New System.Drawing.Size(510, 65)
        Me.grpOCRLiceseInfo.TabIndex = 4
        Me.grpOCRLiceseInfo.Text = "OCR License"
        Me.grpOCRLiceseInfo.Visible = False
        '
        'hplnkOCRPurchase
        '
        Me.hplnkOCRPurchase.EditValue = "Get OCR Activation Key..."
        Me.hplnkOCRPurchase.Location = New System.Drawing.Point(5, 43)
        Me.hplnkOCRPurchase.Name = "hplnkOCRPurchase"
        Me.hplnkOCRPurchase.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hplnkOCRPurchase.Properties.Appearance.Options.UseBackColor = True
        Me.hplnkOCRPurchase.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hplnkOCRPurchase.Size = New System.Drawing.Size(141, 18)
        Me.hplnkOCRPurchase.TabIndex = 44
        '
        'lblOCRKey_Page
        '
        Me.lblOCRKey_Page.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOCRKey_Page.Location = New System.Drawing.Point(145, 24)
        Me.lblOCRKey_Page.Name = "lblOCRKey_Page"
        Me.lblOCRKey_Page.Size = New System.Drawing.Size(169, 19)
        Me.lblOCRKey_Page.TabIndex = 7
        '
        'lblOCRPageRemaning
        '
        Me.lblOCRPageRemaning.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOCRPageRemaning.Location = New System.Drawing.Point(7, 24)
        Me.lblOCRPageRemaning.Name = "lblOCRPageRemaning"
        Me.lblOCRPageRemaning.Size = New System.Drawing.Size(144, 16)
        Me.lblOCRPageRemaning.TabIndex = 6
        Me.lblOCRPageRemaning.Text = "Trial Pages Remaining:"
        '
        'lblOCRLicenseKey
        '
        Me.lblOCRLicenseKey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOCRLicenseKey.Location = New System.Drawing.Point(7, 24)
        Me.lblOCRLicenseKey.Name = "lblOCRLicenseKey"
        Me.lblOCRLicenseKey.Size = New System.Drawing.Size(100, 16)
        Me.lblOCRLicenseKey.TabIndex = 5
        Me.lblOCRLicenseKey.Text = "License Key:"
        '
        'cmdOCRActivate
        '
        Me.cmdOCRActivate.Location = New System.Drawing.Point(427, 39)
        Me.cmdOCRActivate.Name = "cmdOCRActivate"
        Me.cmdOCRActivate.Size = New System.Drawing.Size(73, 21)
        Me.cmdOCRActivate.TabIndex = 4
        Me.cmdOCRActivate.Tag = "1"
        Me.cmdOCRActivate.Text = "Activate &OCR"
        '
        'grpLicenceinfo
        '
        Me.grpLicenceinfo.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpLicenceinfo.AppearanceCaption.Options.UseFont = True
        Me.grpLicenceinfo.Controls.Add(Me.lblkey)
        Me.grpLicenceinfo.Controls.Add(Me.lblUserLogin)
        Me.grpLicenceinfo.Controls.Add(Me.lblUser)
        Me.grpLicenceinfo.Controls.Add(Me.lblLicense)
        Me.grpLicenceinfo.Controls.Add(Me.lblInUse)
        Me.grpLicenceinfo.Controls.Add(Me.lblTotalUser)
        Me.grpLicenceinfo.Controls.Add(Me.lbllicenseTo)
        Me.grpLicenceinfo.Controls.Add(Me.lblLicenseKey)
        Me.grpLicenceinfo.Controls.Add(Me.lblDaysRemaing)
        Me.grpLicenceinfo.Controls.Add(Me.lblDays)
        Me.grpLicenceinfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpLicenceinfo.Location = New System.Drawing.Point(10, 10)
        Me.grpLicenceinfo.Name = "grpLicenceinfo"
        Me.grpLicenceinfo.Size = New System.Drawing.Size(510, 73)
        Me.grpLicenceinfo.TabIndex = 1
        Me.grpLicenceinfo.Text = "License Information"
        '
        'lblkey
        '
        Me.lblkey.AutoSize = True
        Me.lblkey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblkey.Location = New System.Drawing.Point(145, 24)
        Me.lblkey.Name = "lblkey"
        Me.lblkey.Size = New System.Drawing.Size(79, 13)
        Me.lblkey.TabIndex = 42
        Me.lblkey.Text = "Unregistered  -"
        '
        'lblUserLogin
        '
        Me.lblUserLogin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLogin.Location = New System.Drawing.Point(145, 97)
        Me.lblUserLogin.Name = "lblUserLogin"
        Me.lblUserLogin.Size = New System.Drawing.Size(159, 16)
        Me.lblUserLogin.TabIndex = 8
        Me.lblUserLogin.Visible = False
        '
        'lblUser
        '
        Me.lblUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Location = New System.Drawing.Point(145, 73)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(159, 16)
        Me.lblUser.TabIndex = 7
        Me.lblUser.Visible = False
        '
        'lblLicense
        '
        Me.lblLicense.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.Location = New System.Drawing.Point(145, 49)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(339, 16)
        Me.lblLicense.TabIndex = 6
        Me.lblLicense.Text = "Melranex Pro Trial"
        '
        'lblInUse
        '
        Me.lblInUse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInUse.Location = New System.Drawing.Point(7, 97)
        Me.lblInUse.Name = "lblInUse"
        Me.lblInUse.Size = New System.Drawing.Size(144, 16)
        Me.lblInUse.TabIndex = 4
        Me.lblInUse.Text = "In Use (Login created):"
        Me.lblInUse.Visible = False
        '
        'lblTotalUser
        '
        Me.lblTotalUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalUser.Location = New System.Drawing.Point(7, 73)
        Me.lblTotalUser.Name = "lblTotalUser"
        Me.lblTotalUser.Size = New System.Drawing.Size(136, 16)
        Me.lblTotalUser.TabIndex = 3
        Me.lblTotalUser.Text = "Total Licensed Users:"
        Me.lblTotalUser.Visible = False
        '
        'lbllicenseTo
        '
        Me.lbllicenseTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllicenseTo.Location = New System.Drawing.Point(7, 49)
        Me.lbllicenseTo.Name = "lbllicenseTo"
        Me.lbllicenseTo.Size = New System.Drawing.Size(100, 16)
        Me.lbllicenseTo.TabIndex = 2
        Me.lbllicenseTo.Text = "Licensed To:"
        '
        'lblLicenseKey
        '
        Me.lblLicenseKey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseKey.Location = New System.Drawing.Point(7, 25)
        Me.lblLicenseKey.Name = "lblLicenseKey"
        Me.lblLicenseKey.Size = New System.Drawing.Size(100, 16)
        Me.lblLicenseKey.TabIndex = 1
        Me.lblLicenseKey.Text = "License Key:"
        '
        'lblDaysRemaing
        '
        Me.lblDaysRemaing.AutoSize = True
        Me.lblDaysRemaing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysRemaing.ForeColor = System.Drawing.Color.Black
        Me.lblDaysRemaing.Location = New System.Drawing.Point(248, 24)
        Me.lblDaysRemaing.Name = "lblDaysRemaing"
        Me.lblDaysRemaing.Size = New System.Drawing.Size(83, 13)
        Me.lblDaysRemaing.TabIndex = 2
        Me.lblDaysRemaing.Text = "Days Remaining"
        '
        'lblDays
        '
        Me.lblDays.AutoSize = True
        Me.lblDays.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDays.ForeColor = System.Drawing.Color.Black
        Me.lblDays.Location = New System.Drawing.Point(228, 24)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(19, 13)
        Me.lblDays.TabIndex = 3
        Me.lblDays.Text = "30"
        '
        'tpOthers
        '
        Me.tpOthers.Controls.Add(Me.chkStartupLogin)
        Me.tpOthers.Controls.Add(Me.SimpleButton8)
        Me.tpOthers.Controls.Add(Me.SimpleButton7)
        Me.tpOthers.Controls.Add(Me.SimpleButton6)
        Me.tpOthers.Controls.Add(Me.btnADSetting)
        Me.tpOthers.Controls.Add(Me.SimpleButton5)
        Me.tpOthers.Controls.Add(Me.SimpleButton4)
        Me.tpOthers.Controls.Add(Me.Services)
        Me.tpOthers.Name = "tpOthers"
        Me.tpOthers.Padding = New System.Windows.Forms.Padding(5)
        Me.tpOthers.Size = New System.Drawing.Size(530, 489)
        Me.tpOthers.Tag = "OTHER"
        Me.tpOthers.Text = "&Others"
        '
        'chkStartupLogin
        '
        Me.chkStartupLogin.Controls.Add(Me.grpStartUp)
        Me.chkStartupLogin.Controls.Add(Me.grpThemes)
        Me.chkStartupLogin.Controls.Add(Me.gcFilePurge)
        Me.chkStartupLogin.Controls.Add(Me.grpReIdx)
        Me.chkStartupLogin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkStartupLogin.Location = New System.Drawing.Point(5, 5)
        Me.chkStartupLogin.Name = "chkStartupLogin"
        Me.chkStartupLogin.Padding = New System.Windows.Forms.Padding(10)
        Me.chkStartupLogin.Size = New System.Drawing.Size(520, 479)
        Me.chkStartupLogin.TabIndex = 14
        '
        'grpStartUp
        '
        Me.grpStartUp.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpStartUp.AppearanceCaption.Options.UseFont = True
        Me.grpStartUp.Controls.Add(Me.Label2)
        Me.grpStartUp.Controls.Add(Me.rdoExit)
        Me.grpStartUp.Controls.Add(Me.chkStartup)
        Me.grpStartUp.Location = New System.Drawing.Point(12, 289)
        Me.grpStartUp.Name = "grpStartUp"
        Me.grpStartUp.Size = New System.Drawing.Size(497, 57)
        Me.grpStartUp.TabIndex = 8
        Me.grpStartUp.Text = "Startup Options"
        Me.grpStartUp.Visible = False
        '
        'Label2
        '
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(10, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 19)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "On closing (X) this window:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label2.Visible = False
        '
        'rdoExit
        '
        Me.rdoExit.Location = New System.Drawing.Point(28, 78)
        Me.rdoExit.MenuManager = Me.bmGuard
        Me.rdoExit.Name = "rdoExit"
        Me.rdoExit.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoExit.Properties.Appearance.Options.UseBackColor = True
        Me.rdoExit.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoExit.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "minimize to system tray"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "exit the application")})
        Me.rdoExit.Size = New System.Drawing.Size(290, 28)
        Me.rdoExit.TabIndex = 8
        Me.rdoExit.Visible = False
        '
        'chkStartup
        '
        Me.chkStartup.Location = New System.Drawing.Point(9, 29)
        Me.chkStartup.MenuManager = Me.bmGuard
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.Properties.Caption = "Start Melranex Server Manager on Windows startup"
        Me.chkStartup.Size = New System.Drawing.Size(330, 18)
        Me.chkStartup.TabIndex = 7
        '
        'grpThemes
        '
        Me.grpThemes.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpThemes.AppearanceCaption.Options.UseFont = True
        Me.grpThemes.Controls.Add(Me.PopupContainerControlThemes)
        Me.grpThemes.Controls.Add(Me.popUpConThemes)
        Me.grpThemes.Controls.Add(Me.lblTheme)
        Me.grpThemes.Location = New System.Drawing.Point(12, 222)
        Me.grpThemes.Name = "grpThemes"
        Me.grpThemes.Size = New System.Drawing.Size(497, 60)
        Me.grpThemes.TabIndex = 6
        Me.grpThemes.Text = "Visual Themes"
        Me.grpThemes.Visible = False
        '
        'PopupContainerControlThemes
        '
        Me.PopupContainerControlThemes.Controls.Add(Me.gdThemes)
        Me.PopupContainerControlThemes.Location = New System.Drawing.Point(337, 25)
        Me.PopupContainerControlThemes.Name = "PopupContainerControlThemes"
        Me.PopupContainerControlThemes.Size = New System.Drawing.Size(200, 250)
        Me.PopupContainerControlThemes.TabIndex = 27
        '
        'gdThemes
        '
        Me.gdThemes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdThemes.Location = New System.Drawing.Point(0, 0)
        Me.gdThemes.MainView = Me.gvThemes
        Me.gdThemes.Name = "gdThemes"
        Me.gdThemes.Size = New System.Drawing.Size(200, 250)
        Me.gdThemes.TabIndex = 20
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
        'popUpConThemes
        '
        Me.popUpConThemes.Location = New System.Drawing.Point(118, 29)
        Me.popUpConThemes.Name = "popUpConThemes"
        Me.popUpConThemes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.popUpConThemes.Properties.PopupControl = Me.PopupContainerControlThemes
        Me.popUpConThemes.Size = New System.Drawing.Size(200, 20)
        Me.popUpConThemes.TabIndex = 26
        '
        'lblTheme
        '
        Me.lblTheme.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTheme.Appearance.Options.UseBackColor = True
        Me.lblTheme.Appearance.Options.UseTextOptions = True
        Me.lblTheme.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblTheme.Location = New System.Drawing.Point(13, 33)
        Me.lblTheme.Name = "lblTheme"
        Me.lblTheme.Size = New System.Drawing.Size(66, 13)
        Me.lblTheme.TabIndex = 25
        Me.lblTheme.Text = "Visual Theme:"
        '
        'gcFilePurge
        '
        Me.gcFilePurge.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcFilePurge.AppearanceCaption.Options.UseFont = True
        Me.gcFilePurge.Controls.Add(Me.lblFilePurge)
        Me.gcFilePurge.Controls.Add(Me.btnFilePurge)
        Me.gcFilePurge.Location = New System.Drawing.Point(12, 130)
        Me.gcFilePurge.Name = "gcFilePurge"
        Me.gcFilePurge.Size = New System.Drawing.Size(497, 86)
        Me.gcFilePurge.TabIndex = 5
        Me.gcFilePurge.Text = "Purge Documents"
        '
        'lblFilePurge
        '
        Me.lblFilePurge.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFilePurge.Location = New System.Drawing.Point(8, 32)
        Me.lblFilePurge.Name = "lblFilePurge"
        Me.lblFilePurge.Size = New System.Drawing.Size(483, 21)
        Me.lblFilePurge.TabIndex = 6
        Me.lblFilePurge.Text = "Purge all files before a specified created or modified date. Use this option care" & _
            "fully."
        '
        'btnFilePurge
        '
        Me.btnFilePurge.Location = New System.Drawing.Point(418, 56)
        Me.btnFilePurge.Name = "btnFilePurge"
        Me.btnFilePurge.Size = New System.Drawing.Size(73, 21)
        Me.btnFilePurge.TabIndex = 1
        Me.btnFilePurge.Text = "&File Purge"
        '
        'grpReIdx
        '
        Me.grpReIdx.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpReIdx.AppearanceCaption.Options.UseFont = True
        Me.grpReIdx.Controls.Add(Me.lnkIndex)
        Me.grpReIdx.Controls.Add(Me.btnIndex)
        Me.grpReIdx.Controls.Add(Me.lblReIndexing)
        Me.grpReIdx.Controls.Add(Me.chkDocIndex)
        Me.grpReIdx.Controls.Add(Me.lblIndex)
        Me.grpReIdx.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpReIdx.Location = New System.Drawing.Point(12, 12)
        Me.grpReIdx.Name = "grpReIdx"
        Me.grpReIdx.Size = New System.Drawing.Size(496, 105)
        Me.grpReIdx.TabIndex = 1
        Me.grpReIdx.Text = "Indexing Options"
        '
        'lnkIndex
        '
        Me.lnkIndex.EditValue = "Indexing Troubleshooting"
        Me.lnkIndex.Location = New System.Drawing.Point(367, 21)
        Me.lnkIndex.MenuManager = Me.bmGuard
        Me.lnkIndex.Name = "lnkIndex"
        Me.lnkIndex.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkIndex.Properties.Appearance.Options.UseBackColor = True
        Me.lnkIndex.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkIndex.Size = New System.Drawing.Size(128, 18)
        Me.lnkIndex.TabIndex = 6
        '
        'btnIndex
        '
        Me.btnIndex.Location = New System.Drawing.Point(411, 73)
        Me.btnIndex.Name = "btnIndex"
        Me.btnIndex.Size = New System.Drawing.Size(80, 21)
        Me.btnIndex.TabIndex = 1
        Me.btnIndex.Text = "&Rebuild Index"
        '
        'lblReIndexing
        '
        Me.lblReIndexing.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblReIndexing.Location = New System.Drawing.Point(8, 46)
        Me.lblReIndexing.Name = "lblReIndexing"
        Me.lblReIndexing.Size = New System.Drawing.Size(120, 16)
        Me.lblReIndexing.TabIndex = 5
        Me.lblReIndexing.Text = "Reindexing Option:"
        '
        'chkDocIndex
        '
        Me.chkDocIndex.Location = New System.Drawing.Point(8, 24)
        Me.chkDocIndex.Name = "chkDocIndex"
        Me.chkDocIndex.Properties.Caption = "Disable indexing process"
        Me.chkDocIndex.Size = New System.Drawing.Size(208, 18)
        Me.chkDocIndex.TabIndex = 0
        '
        'lblIndex
        '
        Me.lblIndex.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIndex.Location = New System.Drawing.Point(10, 62)
        Me.lblIndex.Name = "lblIndex"
        Me.lblIndex.Size = New System.Drawing.Size(379, 32)
        Me.lblIndex.TabIndex = 2
        Me.lblIndex.Text = "This option can be used to re-index all the documents in the repository if you ex" & _
            "perience unexpected search results"
        '
        'SimpleButton8
        '
        Me.SimpleButton8.Location = New System.Drawing.Point(560, 322)
        Me.SimpleButton8.Name = "SimpleButton8"
        Me.SimpleButton8.Size = New System.Drawing.Size(87, 29)
        Me.SimpleButton8.TabIndex = 12
        Me.SimpleButton8.Text = "Check User"
        '
        'SimpleButton7
        '
        Me.SimpleButton7.Location = New System.Drawing.Point(568, 272)
        Me.SimpleButton7.Name = "SimpleButton7"
        Me.SimpleButton7.Size = New System.Drawing.Size(78, 33)
        Me.SimpleButton7.TabIndex = 11
        Me.SimpleButton7.Text = "ValidateUser2"
        '
        'SimpleButton6
        '
        Me.SimpleButton6.Location = New System.Drawing.Point(569, 226)
        Me.SimpleButton6.Name = "SimpleButton6"
        Me.SimpleButton6.Size = New System.Drawing.Size(77, 33)
        Me.SimpleButton6.TabIndex = 10
        Me.SimpleButton6.Text = "ValidateUser"
        '
        'btnADSetting
        '
        Me.btnADSetting.Location = New System.Drawing.Point(560, 180)
        Me.btnADSetting.Name = "btnADSetting"
        Me.btnADSetting.Size = New System.Drawing.Size(87, 29)
        Me.btnADSetting.TabIndex = 9
        Me.btnADSetting.Text = "AD Setting"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.Location = New System.Drawing.Point(563, 125)
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(87, 29)
        Me.SimpleButton5.TabIndex = 8
        Me.SimpleButton5.Text = "changeRecovery"
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Location = New System.Drawing.Point(563, 70)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(87, 29)
        Me.SimpleButton4.TabIndex = 7
        Me.SimpleButton4.Text = "Uninstall Service"
        '
        'Services
        '
        Me.Services.Location = New System.Drawing.Point(563, 18)
        Me.Services.Name = "Services"
        Me.Services.Size = New System.Drawing.Size(87, 29)
        Me.Services.TabIndex = 6
        Me.Services.Text = "Install Service"
        '
        'tpWatchFolder
        '
        Me.tpWatchFolder.Controls.Add(Me.cmdDelWatchFolder)
        Me.tpWatchFolder.Controls.Add(Me.cmdEditWatchFolder)
        Me.tpWatchFolder.Controls.Add(Me.cmdNewWatchFolder)
        Me.tpWatchFolder.Controls.Add(Me.gdSWF)
        Me.tpWatchFolder.Name = "tpWatchFolder"
        Me.tpWatchFolder.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.tpWatchFolder.Size = New System.Drawing.Size(530, 489)
        Me.tpWatchFolder.Tag = "WF"
        Me.tpWatchFolder.Text = "Watch Folders"
        '
        'cmdDelWatchFolder
        '
        Me.cmdDelWatchFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelWatchFolder.Location = New System.Drawing.Point(448, 420)
        Me.cmdDelWatchFolder.Name = "cmdDelWatchFolder"
        Me.cmdDelWatchFolder.Size = New System.Drawing.Size(73, 21)
        Me.cmdDelWatchFolder.TabIndex = 14
        Me.cmdDelWatchFolder.Text = "Delete"
        '
        'cmdEditWatchFolder
        '
        Me.cmdEditWatchFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditWatchFolder.Location = New System.Drawing.Point(365, 420)
        Me.cmdEditWatchFolder.Name = "cmdEditWatchFolder"
        Me.cmdEditWatchFolder.Size = New System.Drawing.Size(73, 21)
        Me.cmdEditWatchFolder.TabIndex = 13
        Me.cmdEditWatchFolder.Text = "Edit"
        '
        'cmdNewWatchFolder
        '
        Me.cmdNewWatchFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNewWatchFolder.Location = New System.Drawing.Point(280, 420)
        Me.cmdNewWatchFolder.Name = "cmdNewWatchFolder"
        Me.cmdNewWatchFolder.Size = New System.Drawing.Size(73, 21)
        Me.cmdNewWatchFolder.TabIndex = 12
        Me.cmdNewWatchFolder.Text = "New"
        '
        'gdSWF
        '
        Me.gdSWF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdSWF.Location = New System.Drawing.Point(10, 10)
        Me.gdSWF.MainView = Me.gvSWF
        Me.gdSWF.Name = "gdSWF"
        Me.gdSWF.Size = New System.Drawing.Size(510, 444)
        Me.gdSWF.TabIndex = 11
        Me.gdSWF.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSWF})
        '
        'gvSWF
        '
        Me.gvSWF.Appearance.SelectedRow.BackColor = System.Drawing.Color.Navy
        Me.gvSWF.Appearance.SelectedRow.Options.UseBackColor = True
        Me.gvSWF.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvSWF.GridControl = Me.gdSWF
        Me.gvSWF.Name = "gvSWF"
        Me.gvSWF.OptionsBehavior.Editable = False
        Me.gvSWF.OptionsCustomization.AllowColumnMoving = False
        Me.gvSWF.OptionsCustomization.AllowFilter = False
        Me.gvSWF.OptionsCustomization.AllowSort = False
        Me.gvSWF.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvSWF.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvSWF.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSWF.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvSWF.OptionsView.ShowGroupPanel = False
        Me.gvSWF.OptionsView.ShowIndicator = False
        '
        'tpOCR
        '
        Me.tpOCR.Controls.Add(Me.gcSummary)
        Me.tpOCR.Controls.Add(Me.PanelControl3)
        Me.tpOCR.Controls.Add(Me.PanelControl2)
        Me.tpOCR.Controls.Add(Me.pnlOCR1)
        Me.tpOCR.Name = "tpOCR"
        Me.tpOCR.Padding = New System.Windows.Forms.Padding(10)
        Me.tpOCR.Size = New System.Drawing.Size(530, 489)
        Me.tpOCR.Tag = "OCR"
        Me.tpOCR.Text = "OCR"
        '
        'gcSummary
        '
        Me.gcSummary.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcSummary.AppearanceCaption.Options.UseFont = True
        Me.gcSummary.Controls.Add(Me.hleNotmarkedOCR)
        Me.gcSummary.Controls.Add(Me.hleFailedOCR)
        Me.gcSummary.Controls.Add(Me.hlePendingOCR)
        Me.gcSummary.Controls.Add(Me.hleFileOCRed)
        Me.gcSummary.Controls.Add(Me.lblNotmarkedOCR)
        Me.gcSummary.Controls.Add(Me.lblFailedOCR)
        Me.gcSummary.Controls.Add(Me.lblPendingOCR)
        Me.gcSummary.Controls.Add(Me.lblFileOCRed)
        Me.gcSummary.Controls.Add(Me.lblP44)
        Me.gcSummary.Controls.Add(Me.lblP43)
        Me.gcSummary.Controls.Add(Me.lblP42)
        Me.gcSummary.Controls.Add(Me.lblP41)
        Me.gcSummary.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gcSummary.Location = New System.Drawing.Point(10, 317)
        Me.gcSummary.Name = "gcSummary"
        Me.gcSummary.Size = New System.Drawing.Size(510, 162)
        Me.gcSummary.TabIndex = 3
        Me.gcSummary.Text = "Melranex OCR Summary"
        '
        'hleNotmarkedOCR
        '
        Me.hleNotmarkedOCR.EditValue = "List..."
        Me.hleNotmarkedOCR.Location = New System.Drawing.Point(160, 121)
        Me.hleNotmarkedOCR.MenuManager = Me.bmGuard
        Me.hleNotmarkedOCR.Name = "hleNotmarkedOCR"
        Me.hleNotmarkedOCR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hleNotmarkedOCR.Properties.Appearance.Options.UseBackColor = True
        Me.hleNotmarkedOCR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hleNotmarkedOCR.Size = New System.Drawing.Size(45, 18)
        Me.hleNotmarkedOCR.TabIndex = 11
        '
        'hleFailedOCR
        '
        Me.hleFailedOCR.EditValue = "List..."
        Me.hleFailedOCR.Location = New System.Drawing.Point(140, 91)
        Me.hleFailedOCR.MenuManager = Me.bmGuard
        Me.hleFailedOCR.Name = "hleFailedOCR"
        Me.hleFailedOCR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hleFailedOCR.Properties.Appearance.Options.UseBackColor = True
        Me.hleFailedOCR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hleFailedOCR.Size = New System.Drawing.Size(47, 18)
        Me.hleFailedOCR.TabIndex = 10
        '
        'hlePendingOCR
        '
        Me.hlePendingOCR.EditValue = "List..."
        Me.hlePendingOCR.Location = New System.Drawing.Point(171, 61)
        Me.hlePendingOCR.MenuManager = Me.bmGuard
        Me.hlePendingOCR.Name = "hlePendingOCR"
        Me.hlePendingOCR.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hlePendingOCR.Properties.Appearance.Options.UseBackColor = True
        Me.hlePendingOCR.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hlePendingOCR.Size = New System.Drawing.Size(45, 18)
        Me.hlePendingOCR.TabIndex = 9
        '
        'hleFileOCRed
        '
        Me.hleFileOCRed.EditValue = "List..."
        Me.hleFileOCRed.Location = New System.Drawing.Point(140, 31)
        Me.hleFileOCRed.MenuManager = Me.bmGuard
        Me.hleFileOCRed.Name = "hleFileOCRed"
        Me.hleFileOCRed.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hleFileOCRed.Properties.Appearance.Options.UseBackColor = True
        Me.hleFileOCRed.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hleFileOCRed.Size = New System.Drawing.Size(47, 18)
        Me.hleFileOCRed.TabIndex = 8
        '
        'lblNotmarkedOCR
        '
        Me.lblNotmarkedOCR.Location = New System.Drawing.Point(119, 127)
        Me.lblNotmarkedOCR.Name = "lblNotmarkedOCR"
        Me.lblNotmarkedOCR.Size = New System.Drawing.Size(6, 13)
        Me.lblNotmarkedOCR.TabIndex = 7
        Me.lblNotmarkedOCR.Text = "0"
        '
        'lblFailedOCR
        '
        Me.lblFailedOCR.Location = New System.Drawing.Point(89, 96)
        Me.lblFailedOCR.Name = "lblFailedOCR"
        Me.lblFailedOCR.Size = New System.Drawing.Size(6, 13)
        Me.lblFailedOCR.TabIndex = 6
        Me.lblFailedOCR.Text = "0"
        '
        'lblPendingOCR
        '
        Me.lblPendingOCR.Location = New System.Drawing.Point(126, 65)
        Me.lblPendingOCR.Name = "lblPendingOCR"
        Me.lblPendingOCR.Size = New System.Drawing.Size(6, 13)
        Me.lblPendingOCR.TabIndex = 5
        Me.lblPendingOCR.Text = "0"
        '
        'lblFileOCRed
        '
        Me.lblFileOCRed.Location = New System.Drawing.Point(81, 34)
        Me.lblFileOCRed.Name = "lblFileOCRed"
        Me.lblFileOCRed.Size = New System.Drawing.Size(6, 13)
        Me.lblFileOCRed.TabIndex = 4
        Me.lblFileOCRed.Text = "0"
        '
        'lblP44
        '
        Me.lblP44.Location = New System.Drawing.Point(13, 127)
        Me.lblP44.Name = "lblP44"
        Me.lblP44.Size = New System.Drawing.Size(101, 13)
        Me.lblP44.TabIndex = 3
        Me.lblP44.Text = "Not marked for OCR:"
        '
        'lblP43
        '
        Me.lblP43.Location = New System.Drawing.Point(13, 96)
        Me.lblP43.Name = "lblP43"
    End Sub
End Class
