Imports DevExpress.Utils, DevExpress.XtraBars
Partial Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvSetting))
        Me.lblADServerName.Enabled = False
        Me.lblADServerName.Location = New System.Drawing.Point(12, 68)
        Me.lblADServerName.Name = "lblADServerName"
        Me.lblADServerName.Size = New System.Drawing.Size(66, 13)
        Me.lblADServerName.TabIndex = 2
        Me.lblADServerName.Text = "Server Name:"
        Me.lblADPort.Enabled = False
        Me.lblADPort.Location = New System.Drawing.Point(12, 98)
        Me.lblADPort.Name = "lblADPort"
        Me.lblADPort.Size = New System.Drawing.Size(24, 13)
        Me.lblADPort.TabIndex = 3
        Me.lblADPort.Text = "Port:"
        Me.lblADUser.Enabled = False
        Me.lblADUser.Location = New System.Drawing.Point(12, 128)
        Me.lblADUser.Name = "lblADUser"
        Me.lblADUser.Size = New System.Drawing.Size(26, 13)
        Me.lblADUser.TabIndex = 4
        Me.lblADUser.Text = "User:"
        Me.lblADPwd.Enabled = False
        Me.lblADPwd.Location = New System.Drawing.Point(12, 158)
        Me.lblADPwd.Name = "lblADPwd"
        Me.lblADPwd.Size = New System.Drawing.Size(50, 13)
        Me.lblADPwd.TabIndex = 5
        Me.lblADPwd.Text = "Password:"
        Me.pnlLeft.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlLeft.Controls.Add(Me.trvleft)
        Me.pnlLeft.Controls.Add(Me.btnLogout)
        Me.pnlLeft.Controls.Add(Me.lblHelp)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(2, 2)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlLeft.Size = New System.Drawing.Size(162, 499)
        Me.pnlLeft.TabIndex = 45
        Me.trvleft.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.objects})
        Me.trvleft.Location = New System.Drawing.Point(2, 2)
        Me.trvleft.Name = "trvleft"
        Me.trvleft.BeginUnboundLoad()
        Me.trvleft.AppendNode(New Object() {"Services"}, -1, 51, 51, -1)
        Me.trvleft.AppendNode(New Object() {"Repository"}, -1, 50, 50, -1)
        Me.trvleft.AppendNode(New Object() {"Settings"}, 1, 48, 48, -1)
        Me.trvleft.AppendNode(New Object() {"Backup"}, 1, 34, 34, -1)
        Me.trvleft.AppendNode(New Object() {"Restore"}, 1, 35, 35, -1)
        Me.trvleft.AppendNode(New Object() {"Users/Groups"}, -1, 11, 11, -1)
        Me.trvleft.AppendNode(New Object() {"Users"}, 5, 16, 16, -1)
        Me.trvleft.AppendNode(New Object() {"Groups"}, 5, 11, 11, -1)
        Me.trvleft.AppendNode(New Object() {"AD Settings"}, 5, 36, 36, -1)
        Me.trvleft.AppendNode(New Object() {"Profiles/Indexes"}, -1, 27, 27, -1)
        Me.trvleft.AppendNode(New Object() {"Connected Users"}, -1, 10, 10, -1)
        Me.trvleft.AppendNode(New Object() {"Watch Folders"}, -1, 20, 20, -1)
        Me.trvleft.AppendNode(New Object() {"OCR"}, -1, 13, 13, -1)
        Me.trvleft.AppendNode(New Object() {"Alerts"}, -1, 19, 19, -1)
        Me.trvleft.AppendNode(New Object() {"Email Alerts"}, 13, 31, 31, -1)
        Me.trvleft.AppendNode(New Object() {"Email Setup"}, 13, 32, 32, -1)
        Me.trvleft.AppendNode(New Object() {"Audit Trail"}, -1, 45, 45, -1)
        Me.trvleft.AppendNode(New Object() {"Others"}, -1, 52, 52, -1)
        Me.trvleft.AppendNode(New Object() {"Licensing"}, -1, 49, 49, -1)
        Me.trvleft.AppendNode(New Object() {"About"}, -1, 46, 46, -1)
        Me.trvleft.EndUnboundLoad()
        Me.trvleft.OptionsBehavior.Editable = False
        Me.trvleft.OptionsBehavior.PopulateServiceColumns = True
        Me.trvleft.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.trvleft.OptionsView.ShowColumns = False
        Me.trvleft.OptionsView.ShowHorzLines = False
        Me.trvleft.OptionsView.ShowIndicator = False
        Me.trvleft.OptionsView.ShowVertLines = False
        Me.trvleft.SelectImageList = Me.imgFolder
        Me.trvleft.Size = New System.Drawing.Size(158, 497)
        Me.trvleft.TabIndex = 1
        Me.objects.MinWidth = 55
        Me.objects.Name = "objects"
        Me.objects.Visible = True
        Me.objects.VisibleIndex = 0
        Me.btnLogout.ImageIndex = 44
        Me.btnLogout.ImageList = Me.imgFolder
        Me.btnLogout.Location = New System.Drawing.Point(10, 472)
        Me.btnLogout.Name = "btnLogout"
        Me.btnLogout.Size = New System.Drawing.Size(64, 21)
        Me.btnLogout.TabIndex = 44
        Me.btnLogout.Text = "Logout"
        Me.btnLogout.Visible = False
        Me.lblHelp.Appearance.Image = CType(resources.GetObject("lblHelp.Appearance.Image"), System.Drawing.Image)
        Me.lblHelp.Appearance.Options.UseImage = True
        Me.lblHelp.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblHelp.Location = New System.Drawing.Point(111, 472)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(42, 20)
        Me.lblHelp.TabIndex = 46
        Me.lblHelp.Text = "Help"
        Me.lblHelp.Visible = False
        Me.ImageService.ImageSize = New System.Drawing.Size(10, 10)
        Me.ImageService.ImageStream = CType(resources.GetObject("ImageService.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageService.Images.SetKeyName(0, "play_10.gif")
        Me.ImageService.Images.SetKeyName(1, "play.png")
        Me.ImageService.Images.SetKeyName(2, "restart.png")
        Me.ImageService.Images.SetKeyName(3, "stop.png")
        Me.ImageService.Images.SetKeyName(4, "play.png")
        Me.ImageService.Images.SetKeyName(5, "stop.png")
        Me.ImageService.Images.SetKeyName(6, "play.png")
        Me.ImageService.Images.SetKeyName(7, "stop8x8.png")
        Me.ImageService.Images.SetKeyName(8, "REFRESH.png")
        Me.ImageService.Images.SetKeyName(9, "restartblue.png")
        Me.ImageService.Images.SetKeyName(10, "play_dis.png")
        Me.ImageService.Images.SetKeyName(11, "about_12x12.png")
        Me.ImageService.Images.SetKeyName(12, "stopDisabled8x8.png")
        Me.ImageService.Images.SetKeyName(13, "gear.gif")
        Me.lblBrstatus.Location = New System.Drawing.Point(159, 17)
        Me.lblBrstatus.Name = "lblBrstatus"
        Me.lblBrstatus.Size = New System.Drawing.Size(50, 13)
        Me.lblBrstatus.TabIndex = 3
        Me.lblBrstatus.Text = "lblBrstatus"
        Me.popGuardMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.popStartSer, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popStopSer), New DevExpress.XtraBars.LinkPersistInfo(Me.popRestartSer), New DevExpress.XtraBars.LinkPersistInfo(Me.popHelp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popLogOutIn), New DevExpress.XtraBars.LinkPersistInfo(Me.popExit)})
        Me.popGuardMenu.Manager = Me.bmGuard
        Me.popGuardMenu.Name = "popGuardMenu"
        Me.PanelControl13.Controls.Add(Me.TextEdit3)
        Me.PanelControl13.Controls.Add(Me.SimpleButton11)
        Me.PanelControl13.Controls.Add(Me.SimpleButton12)
        Me.PanelControl13.Controls.Add(Me.LabelControl24)
        Me.PanelControl13.Controls.Add(Me.LabelControl25)
        Me.PanelControl13.Location = New System.Drawing.Point(4, 7)
        Me.PanelControl13.Name = "PanelControl13"
        Me.PanelControl13.Size = New System.Drawing.Size(491, 87)
        Me.PanelControl13.TabIndex = 0
        Me.TextEdit3.Enabled = False
        Me.TextEdit3.Location = New System.Drawing.Point(69, 26)
        Me.TextEdit3.MenuManager = Me.bmGuard
        Me.TextEdit3.Name = "TextEdit3"
        Me.TextEdit3.Size = New System.Drawing.Size(339, 20)
        Me.TextEdit3.TabIndex = 4
        Me.SimpleButton11.Location = New System.Drawing.Point(362, 57)
        Me.SimpleButton11.Name = "SimpleButton11"
        Me.SimpleButton11.Size = New System.Drawing.Size(73, 21)
        Me.SimpleButton11.TabIndex = 3
        Me.SimpleButton11.Text = "Start Backup"
        Me.SimpleButton12.Location = New System.Drawing.Point(414, 23)
        Me.SimpleButton12.Name = "SimpleButton12"
        Me.SimpleButton12.Size = New System.Drawing.Size(25, 23)
        Me.SimpleButton12.TabIndex = 2
        Me.SimpleButton12.Text = "..."
        Me.LabelControl24.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl24.Location = New System.Drawing.Point(23, 29)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl24.TabIndex = 1
        Me.LabelControl24.Text = "Location:"
        Me.LabelControl25.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl25.Appearance.Options.UseFont = True
        Me.LabelControl25.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl25.Location = New System.Drawing.Point(19, 7)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(88, 13)
        Me.LabelControl25.TabIndex = 0
        Me.LabelControl25.Text = "Manual Backup:"
        Me.PanelControl14.Controls.Add(Me.SimpleButton13)
        Me.PanelControl14.Controls.Add(Me.SimpleButton14)
        Me.PanelControl14.Controls.Add(Me.SimpleButton15)
        Me.PanelControl14.Controls.Add(Me.SimpleButton16)
        Me.PanelControl14.Controls.Add(Me.LabelControl26)
        Me.PanelControl14.Controls.Add(Me.LabelControl27)
        Me.PanelControl14.Controls.Add(Me.SimpleButton17)
        Me.PanelControl14.Controls.Add(Me.TextEdit4)
        Me.PanelControl14.Controls.Add(Me.LabelControl28)
        Me.PanelControl14.Controls.Add(Me.LabelControl29)
        Me.PanelControl14.Controls.Add(Me.LabelControl30)
        Me.PanelControl14.Controls.Add(Me.LabelControl31)
        Me.PanelControl14.Location = New System.Drawing.Point(4, 100)
        Me.PanelControl14.Name = "PanelControl14"
        Me.PanelControl14.Size = New System.Drawing.Size(491, 128)
        Me.PanelControl14.TabIndex = 1
        Me.SimpleButton13.Enabled = False
        Me.SimpleButton13.Location = New System.Drawing.Point(414, 98)
        Me.SimpleButton13.Name = "SimpleButton13"
        Me.SimpleButton13.Size = New System.Drawing.Size(25, 23)
        Me.SimpleButton13.TabIndex = 14
        Me.SimpleButton13.Text = "X"
        Me.SimpleButton14.Enabled = False
        Me.SimpleButton14.Location = New System.Drawing.Point(414, 66)
        Me.SimpleButton14.Name = "SimpleButton14"
        Me.SimpleButton14.Size = New System.Drawing.Size(25, 23)
        Me.SimpleButton14.TabIndex = 13
        Me.SimpleButton14.Text = "X"
        Me.SimpleButton15.Location = New System.Drawing.Point(127, 98)
        Me.SimpleButton15.Name = "SimpleButton15"
        Me.SimpleButton15.Size = New System.Drawing.Size(37, 23)
        Me.SimpleButton15.TabIndex = 10
        Me.SimpleButton15.Text = "Set..."
        Me.SimpleButton16.Location = New System.Drawing.Point(127, 66)
        Me.SimpleButton16.Name = "SimpleButton16"
        Me.SimpleButton16.Size = New System.Drawing.Size(37, 23)
        Me.SimpleButton16.TabIndex = 9
        Me.SimpleButton16.Text = "Set..."
        Me.LabelControl26.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl26.Location = New System.Drawing.Point(23, 98)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(98, 13)
        Me.LabelControl26.TabIndex = 8
        Me.LabelControl26.Text = "Incremental Backup:"
        Me.LabelControl27.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl27.Location = New System.Drawing.Point(23, 68)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl27.TabIndex = 7
        Me.LabelControl27.Text = "Full Backup:"
        Me.SimpleButton17.Location = New System.Drawing.Point(414, 23)
        Me.SimpleButton17.Name = "SimpleButton17"
        Me.SimpleButton17.Size = New System.Drawing.Size(25, 23)
        Me.SimpleButton17.TabIndex = 6
        Me.SimpleButton17.Text = "..."
        Me.TextEdit4.Location = New System.Drawing.Point(69, 25)
        Me.TextEdit4.MenuManager = Me.bmGuard
        Me.TextEdit4.Name = "TextEdit4"
        Me.TextEdit4.Size = New System.Drawing.Size(339, 20)
        Me.TextEdit4.TabIndex = 5
        Me.LabelControl28.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl28.Location = New System.Drawing.Point(22, 28)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl28.TabIndex = 3
        Me.LabelControl28.Text = "Location:"
        Me.LabelControl29.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl29.Appearance.Options.UseFont = True
        Me.LabelControl29.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl29.Location = New System.Drawing.Point(18, 6)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(98, 13)
        Me.LabelControl29.TabIndex = 2
        Me.LabelControl29.Text = "Schedule Backup:"
        Me.LabelControl30.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl30.Enabled = False
        Me.LabelControl30.Location = New System.Drawing.Point(255, 67)
        Me.LabelControl30.Name = "LabelControl30"
        Me.LabelControl30.Size = New System.Drawing.Size(22, 13)
        Me.LabelControl30.TabIndex = 11
        Me.LabelControl30.Text = "Main"
        Me.LabelControl31.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl31.Enabled = False
        Me.LabelControl31.Location = New System.Drawing.Point(254, 102)
        Me.LabelControl31.Name = "LabelControl31"
        Me.LabelControl31.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl31.TabIndex = 12
        Me.LabelControl31.Text = "Incremental"

        Me.ImageService1.ImageStream = CType(resources.GetObject("ImageService1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageService1.Images.SetKeyName(0, "1280986967_package_settings.png")
        Me.ImageService1.Images.SetKeyName(1, "1280987009_advancedsettings.png")
        Me.ImageService1.Images.SetKeyName(2, "advancedsettings1.png")
        Me.ImageService1.Images.SetKeyName(3, "advancedsettings.png")
        Me.ImageService1.Images.SetKeyName(4, "advancedsettings.png")
        Me.ImageService1.Images.SetKeyName(5, "audit_trail.png")
        Me.ImageService1.Images.SetKeyName(6, "play.png")
        Me.ImageService1.Images.SetKeyName(7, "stop.png")
        Me.ImageService1.Images.SetKeyName(8, "play_dis.png")
        Me.ImageService1.Images.SetKeyName(9, "refresh_16 (2).png")
        Me.ImageService1.Images.SetKeyName(10, "REFRESH.png")
        Me.ImageService1.Images.SetKeyName(11, "login_red.png")
        Me.ImageService1.Images.SetKeyName(12, "help1.png")
        Me.ImageService1.Images.SetKeyName(13, "stopDisabled_16x16.png")
        Me.ImageService1.Images.SetKeyName(14, "help1.png")
        Me.ImageService1.Images.SetKeyName(15, "stop_16.png")
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(706, 503)
        Me.Controls.Add(Me.pnlServerManager)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.LookAndFeel.SkinName = "iMaginary"
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.bmGuard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlServerManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlServerManager.ResumeLayout(False)
        CType(Me.pnlright, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlright.ResumeLayout(False)
        CType(Me.tcServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcServer.ResumeLayout(False)
        Me.tpService.ResumeLayout(False)
        CType(Me.GrpService, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpService.ResumeLayout(False)
        CType(Me.gcServices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvServices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlNetworkNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNetworkNote.ResumeLayout(False)
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.peInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hlnkLogOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbServerStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbServerStop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOther, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOther.ResumeLayout(False)
        CType(Me.hlDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRepository.ResumeLayout(False)
        CType(Me.gcDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcDatabase.ResumeLayout(False)
        Me.gcDatabase.PerformLayout()
        CType(Me.txtDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl9.ResumeLayout(False)
        CType(Me.gcRExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcRExport.ResumeLayout(False)
        Me.gcRExport.PerformLayout()
        CType(Me.ceRealtime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcDocLoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcDocLoc.ResumeLayout(False)
        Me.gcDocLoc.PerformLayout()
        CType(Me.txtRepository.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxOptimization, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxOptimization.ResumeLayout(False)
        CType(Me.cmbOptInterval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxOptimize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcExport.ResumeLayout(False)
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnArchive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpUsers.ResumeLayout(False)
        CType(Me.tcUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcUsers.ResumeLayout(False)
        Me.tpAllUsers.ResumeLayout(False)
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpADUsers.ResumeLayout(False)
        CType(Me.gdADUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvADUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpProfile.ResumeLayout(False)
        CType(Me.tcProfileProperty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcProfileProperty.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage3.ResumeLayout(False)
        CType(Me.gdProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpClient.ResumeLayout(False)
        CType(Me.gpUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpUser.ResumeLayout(False)
        CType(Me.gdUserList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUserList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpLicence.ResumeLayout(False)
        CType(Me.pnlKeys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKeys.ResumeLayout(False)
        CType(Me.PanelControl7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl7.ResumeLayout(False)
        CType(Me.gcLicense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvLicense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hplnkPurchase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOCRLiceseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOCRLiceseInfo.ResumeLayout(False)
        CType(Me.hplnkOCRPurchase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLicenceinfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLicenceinfo.ResumeLayout(False)
        Me.grpLicenceinfo.PerformLayout()
        Me.tpOthers.ResumeLayout(False)
        CType(Me.chkStartupLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.chkStartupLogin.ResumeLayout(False)
        CType(Me.grpStartUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStartUp.ResumeLayout(False)
        CType(Me.rdoExit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStartup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpThemes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpThemes.ResumeLayout(False)
        Me.grpThemes.PerformLayout()
        CType(Me.PopupContainerControlThemes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControlThemes.ResumeLayout(False)
        CType(Me.gdThemes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvThemes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popUpConThemes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcFilePurge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcFilePurge.ResumeLayout(False)
        CType(Me.grpReIdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReIdx.ResumeLayout(False)
        CType(Me.lnkIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWatchFolder.ResumeLayout(False)
        CType(Me.gdSWF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSWF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOCR.ResumeLayout(False)
        CType(Me.gcSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcSummary.ResumeLayout(False)
        Me.gcSummary.PerformLayout()
        CType(Me.hleNotmarkedOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hleFailedOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hlePendingOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hleFileOCRed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.ceOCRPDF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.pnlP21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlP21.ResumeLayout(False)
        Me.pnlP21.PerformLayout()
        CType(Me.teFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spCPU.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.teTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgOCRProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgOCRService.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOCR1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOCR1.ResumeLayout(False)
        Me.pnlOCR1.PerformLayout()
        Me.tpBackupRestore.ResumeLayout(False)
        Me.tpBackupRestore.PerformLayout()
        CType(Me.pnlOwn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOwn.ResumeLayout(False)
        CType(Me.grpManualBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpManualBackup.ResumeLayout(False)
        Me.grpManualBackup.PerformLayout()
        CType(Me.txtBackupLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSechBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSechBackup.ResumeLayout(False)
        Me.grpSechBackup.PerformLayout()
        CType(Me.txtBackupSchLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUser.ResumeLayout(False)
        Me.pnlUser.PerformLayout()
        CType(Me.PanelControl11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl11.ResumeLayout(False)
        Me.tpRestore.ResumeLayout(False)
        CType(Me.pnlRestoremain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRestoremain.ResumeLayout(False)
        CType(Me.pnlRestoreMesssage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRestoreMesssage.ResumeLayout(False)
        CType(Me.grpRestore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRestore.ResumeLayout(False)
        Me.grpRestore.PerformLayout()
        CType(Me.cmbIncRestoreFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFullRestoreFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRestoreLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAbout.ResumeLayout(False)
        CType(Me.grpAbout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAbout.ResumeLayout(False)
        Me.tpEmailAlerts.ResumeLayout(False)
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        Me.PanelControl4.PerformLayout()
        CType(Me.grpbroadcast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpbroadcast.ResumeLayout(False)
        CType(Me.txtEmailCheckFreq.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableEmailAlerts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpServerEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpServerEmail.ResumeLayout(False)
        Me.grpServerEmail.PerformLayout()
        CType(Me.txtExpDocCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertServiceDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertSchdBkpFailure.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlertSchdBkp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpClientEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpClientEmail.ResumeLayout(False)
        CType(Me.chkClientSideAlert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEmailSetup.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl10.ResumeLayout(False)
        Me.PanelControl10.PerformLayout()
        CType(Me.txtSenderName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSender.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnabledSSL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSMTPPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSMTPUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPortNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSMTPName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAuditTrail.ResumeLayout(False)
        CType(Me.pnlAuditmain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAuditmain.ResumeLayout(False)
        CType(Me.pnlAuditNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAuditNote.ResumeLayout(False)
        CType(Me.pnlAudit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAudit.ResumeLayout(False)
        CType(Me.PanelControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl8.ResumeLayout(False)
        CType(Me.cmbAuditUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocsLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEvents.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailto.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTrailto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpGroups.ResumeLayout(False)
        CType(Me.gdGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpADSetting.ResumeLayout(False)
        CType(Me.pnlADSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlADSetting.ResumeLayout(False)
        CType(Me.grpEnableAD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEnableAD.ResumeLayout(False)
        CType(Me.chkEnableAD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpADSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpADSetting.ResumeLayout(False)
        Me.grpADSetting.PerformLayout()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlLeft.PerformLayout()
        CType(Me.trvleft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageService, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popGuardMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl13.ResumeLayout(False)
        Me.PanelControl13.PerformLayout()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl14.ResumeLayout(False)
        Me.PanelControl14.PerformLayout()
        CType(Me.TextEdit4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageService1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
