Namespace ZenvaVan
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCabinetFolder))
        '
        'chkScannedE
        '
        Me.chkScannedE.Margin = New System.Windows.Forms.Padding(2)
        Me.chkScannedE.Name = "chkScannedE"
        Me.chkScannedE.Properties.Caption = "Scanned"
        Me.chkScannedE.Size = New System.Drawing.Size(84, 19)
        Me.chkScannedE.TabIndex = 62
        Me.chkScannedE.Visible = False
        '
        'chkSubsettingsEmail
        '
        Me.chkSubsettingsEmail.Location = New System.Drawing.Point(10, 379)
        Me.chkSubsettingsEmail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSubsettingsEmail.Name = "chkSubsettingsEmail"
        Me.chkSubsettingsEmail.Properties.Caption = "Inherit these values for subfolders && files"
        Me.chkSubsettingsEmail.Size = New System.Drawing.Size(230, 19)
        Me.chkSubsettingsEmail.TabIndex = 66
        '
        'tabSection
        '
        Me.tabSection.Controls.Add(Me.LabelControl5)
        Me.tabSection.Controls.Add(Me.PanelControl1)
        Me.tabSection.Margin = New System.Windows.Forms.Padding(2)
        Me.tabSection.Name = "tabSection"
        Me.tabSection.Size = New System.Drawing.Size(427, 409)
        Me.tabSection.Tag = "7"
        Me.tabSection.Text = "Sections"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl5.Location = New System.Drawing.Point(13, 7)
        Me.LabelControl5.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(404, 30)
        Me.LabelControl5.TabIndex = 88
        Me.LabelControl5.Text = "Folder sections allow you to further classify contents of a folder into different " & _
            "sections."
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.RdoSectype)
        Me.PanelControl1.Controls.Add(Me.PanelControl2)
        Me.PanelControl1.Controls.Add(Me.grpSection)
        Me.PanelControl1.Location = New System.Drawing.Point(9, 25)
        Me.PanelControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(408, 378)
        Me.PanelControl1.TabIndex = 87
        '
        'RdoSectype
        '
        Me.RdoSectype.EditValue = 0
        Me.RdoSectype.Location = New System.Drawing.Point(1, 13)
        Me.RdoSectype.Margin = New System.Windows.Forms.Padding(2)
        Me.RdoSectype.Name = "RdoSectype"
        Me.RdoSectype.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RdoSectype.Properties.Appearance.Options.UseBackColor = True
        Me.RdoSectype.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RdoSectype.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Apply these sections to the current folder"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Apply these sections to all folders immediately under this folder")})
        Me.RdoSectype.Size = New System.Drawing.Size(405, 40)
        Me.RdoSectype.TabIndex = 0
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.Controls.Add(Me.LabelControl6)
        Me.PanelControl2.Location = New System.Drawing.Point(2, 296)
        Me.PanelControl2.Margin = New System.Windows.Forms.Padding(2)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(404, 76)
        Me.PanelControl2.TabIndex = 1
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl6.Appearance.Options.UseBackColor = True
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl6.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelControl6.Location = New System.Drawing.Point(2, 2)
        Me.LabelControl6.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Padding = New System.Windows.Forms.Padding(3)
        Me.LabelControl6.Size = New System.Drawing.Size(400, 72)
        Me.LabelControl6.TabIndex = 0
        Me.LabelControl6.Text = resources.GetString("LabelControl6.Text")
        '
        'grpSection
        '
        Me.grpSection.Controls.Add(Me.cmdDownSec)
        Me.grpSection.Controls.Add(Me.cmdUpSec)
        Me.grpSection.Controls.Add(Me.cmdEditSection)
        Me.grpSection.Controls.Add(Me.cmdRemoveSection)
        Me.grpSection.Controls.Add(Me.gdSection)
        Me.grpSection.Controls.Add(Me.cmdAddSection)
        Me.grpSection.Location = New System.Drawing.Point(2, 56)
        Me.grpSection.Margin = New System.Windows.Forms.Padding(2)
        Me.grpSection.Name = "grpSection"
        Me.grpSection.ShowCaption = False
        Me.grpSection.Size = New System.Drawing.Size(404, 231)
        Me.grpSection.TabIndex = 1
        Me.grpSection.Text = "Create Section"
        '
        'cmdDownSec
        '
        Me.cmdDownSec.Image = CType(resources.GetObject("cmdDownSec.Image"), System.Drawing.Image)
        Me.cmdDownSec.Location = New System.Drawing.Point(373, 118)
        Me.cmdDownSec.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdDownSec.Name = "cmdDownSec"
        Me.cmdDownSec.Size = New System.Drawing.Size(23, 30)
        Me.cmdDownSec.TabIndex = 29
        Me.cmdDownSec.ToolTip = "Move Down"
        '
        'cmdUpSec
        '
        Me.cmdUpSec.Image = CType(resources.GetObject("cmdUpSec.Image"), System.Drawing.Image)
        Me.cmdUpSec.Location = New System.Drawing.Point(373, 82)
        Me.cmdUpSec.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdUpSec.Name = "cmdUpSec"
        Me.cmdUpSec.Size = New System.Drawing.Size(23, 29)
        Me.cmdUpSec.TabIndex = 28
        Me.cmdUpSec.ToolTip = "Move Up"
        '
        'cmdEditSection
        '
        Me.cmdEditSection.Location = New System.Drawing.Point(248, 202)
        Me.cmdEditSection.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdEditSection.Name = "cmdEditSection"
        Me.cmdEditSection.Size = New System.Drawing.Size(58, 21)
        Me.cmdEditSection.TabIndex = 9
        Me.cmdEditSection.Text = "&Edit"
        '
        'cmdRemoveSection
        '
        Me.cmdRemoveSection.Location = New System.Drawing.Point(311, 202)
        Me.cmdRemoveSection.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdRemoveSection.Name = "cmdRemoveSection"
        Me.cmdRemoveSection.Size = New System.Drawing.Size(58, 21)
        Me.cmdRemoveSection.TabIndex = 7
        Me.cmdRemoveSection.Text = "&Remove"
        '
        'gdSection
        '
        Me.gdSection.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(2)
        Me.gdSection.Location = New System.Drawing.Point(6, 5)
        Me.gdSection.MainView = Me.gvSection
        Me.gdSection.Margin = New System.Windows.Forms.Padding(2)
        Me.gdSection.Name = "gdSection"
        Me.gdSection.Size = New System.Drawing.Size(361, 189)
        Me.gdSection.TabIndex = 6
        Me.gdSection.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSection, Me.GridView2})
        '
        'gvSection
        '
        Me.gvSection.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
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
        'cmdAddSection
        '
        Me.cmdAddSection.Location = New System.Drawing.Point(185, 202)
        Me.cmdAddSection.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdAddSection.Name = "cmdAddSection"
        Me.cmdAddSection.Size = New System.Drawing.Size(58, 21)
        Me.cmdAddSection.TabIndex = 5
        Me.cmdAddSection.Text = "A&dd"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(38, 442)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(161, 26)
        Me.LabelControl2.TabIndex = 109
        Me.LabelControl2.Text = "Please check the appropriate tab above to edit values"
        Me.LabelControl2.Visible = False
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(280, 450)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'CmdApply
        '
        Me.CmdApply.Location = New System.Drawing.Point(357, 450)
        Me.CmdApply.Margin = New System.Windows.Forms.Padding(2)
        Me.CmdApply.Name = "CmdApply"
        Me.CmdApply.Size = New System.Drawing.Size(73, 21)
        Me.CmdApply.TabIndex = 3
        Me.CmdApply.Text = "&Apply"
        '
        'imglist
        '
        Me.imglist.ImageStream = CType(resources.GetObject("imglist.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "GridColumn1"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOK.Location = New System.Drawing.Point(203, 450)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 21)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&OK"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(9, 442)
        Me.LabelControl7.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl7.TabIndex = 110
        Me.LabelControl7.Text = "Note:"
        Me.LabelControl7.Visible = False
        '
        'frmEditCabinetFolder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(440, 476)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CmdApply)
        Me.Controls.Add(Me.tabctrlNew)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditCabinetFolder"
        Me.Padding = New System.Windows.Forms.Padding(3, 3, 3, 35)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmEditCabinetFolder"
        CType(Me.tabctrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabctrlNew.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageGeneral.ResumeLayout(False)
        Me.tabPageGeneral.PerformLayout()
        CType(Me.txtVer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSectionAssign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSectionAssign.ResumeLayout(False)
        Me.grpSectionAssign.PerformLayout()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypChangeIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hkLinkTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpagProf.ResumeLayout(False)
        Me.tabpagProf.PerformLayout()
        CType(Me.pbxDeletePT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoProfileOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProperty.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.tabpageSec.ResumeLayout(False)
        Me.tabpageSec.PerformLayout()
        CType(Me.pbxDeleteST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOwner.ResumeLayout(False)
        Me.pnlOwner.PerformLayout()
        CType(Me.HypChangeOwnership.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypChangeOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoSecurityOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageAud.ResumeLayout(False)
        Me.tabpageAud.PerformLayout()
        CType(Me.pbxDeleteAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAuditSub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAuditSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAuditSetting.ResumeLayout(False)
        Me.pnlAuditSetting.PerformLayout()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverWrite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkSubsettingsAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoAuditOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabColumnChoser.ResumeLayout(False)
        Me.tabColumnChoser.PerformLayout()
        CType(Me.grpDefProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefProp.ResumeLayout(False)
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAssgProp.ResumeLayout(False)
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubFolderCustomize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEmailAlert.ResumeLayout(False)
        Me.tabEmailAlert.PerformLayout()
        CType(Me.pnlAlert1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlert1.ResumeLayout(False)
        Me.pnlAlert1.PerformLayout()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailAlertName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlert.ResumeLayout(False)
        Me.pnlAlert.PerformLayout()
        CType(Me.chkNotesE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverwriteE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuditE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersionE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkScannedE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingsEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSection.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.RdoSectype.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.grpSection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSection.ResumeLayout(False)
        CType(Me.gdSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
