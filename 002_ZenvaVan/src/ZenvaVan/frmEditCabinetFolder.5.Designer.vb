Namespace ZenvaVan
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCabinetFolder))
        chkProfile.Size = New System.Drawing.Size(174, 19)
        chkProfile.TabIndex = 11
        chkMoved2Trash.Location = New System.Drawing.Point(214, 150)
        chkMoved2Trash.Margin = New System.Windows.Forms.Padding(2)
        chkMoved2Trash.Name = "chkMoved2Trash"
        chkMoved2Trash.Properties.Caption = "Delete"
        chkMoved2Trash.Size = New System.Drawing.Size(122, 19)
        chkMoved2Trash.TabIndex = 12
        chkCheckedout.Location = New System.Drawing.Point(58, 266)
        chkCheckedout.Margin = New System.Windows.Forms.Padding(2)
        chkCheckedout.Name = "chkCheckedout"
        chkCheckedout.Properties.Caption = "Check Out"
        chkCheckedout.Size = New System.Drawing.Size(108, 19)
        chkCheckedout.TabIndex = 7
        chkMove.Location = New System.Drawing.Point(58, 208)
        chkMove.Margin = New System.Windows.Forms.Padding(2)
        chkMove.Name = "chkMove"
        chkMove.Properties.Caption = "Move"
        chkMove.Size = New System.Drawing.Size(108, 19)
        chkMove.TabIndex = 5
        chkCopy.Location = New System.Drawing.Point(58, 121)
        chkCopy.Margin = New System.Windows.Forms.Padding(2)
        chkCopy.Name = "chkCopy"
        chkCopy.Properties.Caption = "Copy"
        chkCopy.Size = New System.Drawing.Size(108, 19)
        chkCopy.TabIndex = 2
        chkCheckedin.Location = New System.Drawing.Point(58, 237)
        chkCheckedin.Margin = New System.Windows.Forms.Padding(2)
        chkCheckedin.Name = "chkCheckedin"
        chkCheckedin.Properties.Caption = "Check In"
        chkCheckedin.Size = New System.Drawing.Size(108, 19)
        chkCheckedin.TabIndex = 6
        chkChangedOwner.Location = New System.Drawing.Point(238, 386)
        chkChangedOwner.Margin = New System.Windows.Forms.Padding(2)
        chkChangedOwner.Name = "chkChangedOwner"
        chkChangedOwner.Properties.Caption = "Owner Change"
        chkChangedOwner.Size = New System.Drawing.Size(57, 19)
        chkChangedOwner.TabIndex = 13
        chkChangedOwner.Visible = False
        chkSecurity.Location = New System.Drawing.Point(299, 386)
        chkSecurity.Margin = New System.Windows.Forms.Padding(2)
        chkSecurity.Name = "chkSecurity"
        chkSecurity.Properties.Caption = "Security Change"
        chkSecurity.Size = New System.Drawing.Size(54, 19)
        chkSecurity.TabIndex = 12
        chkSecurity.Visible = False
        chkAdd.Location = New System.Drawing.Point(58, 92)
        chkAdd.Margin = New System.Windows.Forms.Padding(2)
        chkAdd.Name = "chkAdd"
        chkAdd.Properties.Caption = "Import or Scan"
        chkAdd.Properties.Tag = "I"
        chkAdd.Size = New System.Drawing.Size(108, 19)
        chkAdd.TabIndex = 1
        chkAll.Location = New System.Drawing.Point(30, 37)
        chkAll.Margin = New System.Windows.Forms.Padding(2)
        chkAll.Name = "chkAll"
        chkAll.Properties.Caption = "Select all events/flags"
        chkAll.Size = New System.Drawing.Size(136, 19)
        chkAll.TabIndex = 0
        chkSubsettingsAudit.Location = New System.Drawing.Point(8, 384)
        chkSubsettingsAudit.Margin = New System.Windows.Forms.Padding(2)
        chkSubsettingsAudit.Name = "chkSubsettingsAudit"
        chkSubsettingsAudit.Properties.Caption = "Inherit these values for subfolders && files"
        chkSubsettingsAudit.Size = New System.Drawing.Size(226, 19)
        chkSubsettingsAudit.TabIndex = 17
        lblATTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblATTitle.Appearance.Options.UseFont = True
        lblATTitle.Location = New System.Drawing.Point(20, 13)
        lblATTitle.Margin = New System.Windows.Forms.Padding(2)
        lblATTitle.Name = "lblATTitle"
        lblATTitle.Size = New System.Drawing.Size(76, 13)
        lblATTitle.TabIndex = 42
        lblATTitle.Text = "Audit Template:"
        lblATTitle.Visible = False
        rdoAuditOption.Location = New System.Drawing.Point(9, 7)
        rdoAuditOption.Margin = New System.Windows.Forms.Padding(2)
        rdoAuditOption.Name = "rdoAuditOption"
        rdoAuditOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        rdoAuditOption.Properties.Appearance.Options.UseBackColor = True
        rdoAuditOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "From Parent"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Customize"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "From Template")})
        rdoAuditOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        rdoAuditOption.Size = New System.Drawing.Size(408, 22)
        rdoAuditOption.TabIndex = 48
        tabColumnChoser.Controls.Add(grpDefProp)
        tabColumnChoser.Controls.Add(grpAssgProp)
        tabColumnChoser.Controls.Add(chkSubFolderCustomize)
        tabColumnChoser.Controls.Add(cmdRemoveAll)
        tabColumnChoser.Controls.Add(cmdRemoveProperty)
        tabColumnChoser.Controls.Add(cmdAddAll)
        tabColumnChoser.Controls.Add(cmdAddProperty)
        tabColumnChoser.Controls.Add(cmdDown)
        tabColumnChoser.Controls.Add(cmdUp)
        tabColumnChoser.Controls.Add(ChkPropertyDisplay)
        tabColumnChoser.Margin = New System.Windows.Forms.Padding(2)
        tabColumnChoser.Name = "tabColumnChoser"
        tabColumnChoser.Size = New System.Drawing.Size(427, 409)
        tabColumnChoser.Tag = "5"
        tabColumnChoser.Text = "&Columns"
        grpDefProp.Appearance.BackColor = System.Drawing.Color.Transparent
        grpDefProp.Appearance.Options.UseBackColor = True
        grpDefProp.Controls.Add(Me.gdAvailProp)
        grpDefProp.Controls.Add(Me.gdDefCol)
        grpDefProp.Location = New System.Drawing.Point(13, 26)
        grpDefProp.Margin = New System.Windows.Forms.Padding(2)
        grpDefProp.Name = "grpDefProp"
        grpDefProp.ShowCaption = False
        grpDefProp.Size = New System.Drawing.Size(161, 360)
        grpDefProp.TabIndex = 40
        grpDefProp.Text = "GroupControl1"
        gdAvailProp.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(2)
        gdAvailProp.Location = New System.Drawing.Point(8, 180)
        gdAvailProp.MainView = gvAvailProp
        gdAvailProp.Margin = New System.Windows.Forms.Padding(2)
        gdAvailProp.Name = "gdAvailProp"
        gdAvailProp.Size = New System.Drawing.Size(149, 174)
        gdAvailProp.TabIndex = 37
        gdAvailProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gvAvailProp})
        gvAvailProp.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        gvAvailProp.GridControl = gdAvailProp
        gvAvailProp.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        gvAvailProp.Name = "gvAvailProp"
        gvAvailProp.OptionsBehavior.Editable = False
        gvAvailProp.OptionsCustomization.AllowColumnMoving = False
        gvAvailProp.OptionsCustomization.AllowFilter = False
        gvAvailProp.OptionsMenu.EnableColumnMenu = False
        gvAvailProp.OptionsMenu.EnableFooterMenu = False
        gvAvailProp.OptionsMenu.EnableGroupPanelMenu = False
        gvAvailProp.OptionsSelection.EnableAppearanceFocusedCell = False
        gvAvailProp.OptionsView.ColumnAutoWidth = False
        gvAvailProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        gvAvailProp.OptionsView.ShowGroupPanel = False
        gvAvailProp.OptionsView.ShowHorzLines = False
        gvAvailProp.OptionsView.ShowIndicator = False
        gvAvailProp.OptionsView.ShowVertLines = False
        gdDefCol.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(2)
        gdDefCol.Location = New System.Drawing.Point(6, 5)
        gdDefCol.MainView = gvDefCol
        gdDefCol.Margin = New System.Windows.Forms.Padding(2)
        gdDefCol.Name = "gdDefCol"
        gdDefCol.Size = New System.Drawing.Size(150, 163)
        gdDefCol.TabIndex = 36
        gdDefCol.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gvDefCol})
        gvDefCol.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {GridColumn2})
        gvDefCol.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        gvDefCol.GridControl = gdDefCol
        gvDefCol.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        gvDefCol.Name = "gvDefCol"
        gvDefCol.OptionsBehavior.Editable = False
        gvDefCol.OptionsCustomization.AllowColumnMoving = False
        gvDefCol.OptionsCustomization.AllowFilter = False
        gvDefCol.OptionsLayout.Columns.AddNewColumns = False
        gvDefCol.OptionsMenu.EnableColumnMenu = False
        gvDefCol.OptionsMenu.EnableFooterMenu = False
        gvDefCol.OptionsMenu.EnableGroupPanelMenu = False
        gvDefCol.OptionsSelection.EnableAppearanceFocusedCell = False
        gvDefCol.OptionsView.ColumnAutoWidth = False
        gvDefCol.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        gvDefCol.OptionsView.ShowGroupPanel = False
        gvDefCol.OptionsView.ShowHorzLines = False
        gvDefCol.OptionsView.ShowIndicator = False
        gvDefCol.OptionsView.ShowVertLines = False
        GridColumn2.Caption = "GridColumn2"
        GridColumn2.Name = "GridColumn2"
        GridColumn2.Width = 193
        grpAssgProp.Appearance.BackColor = System.Drawing.Color.Transparent
        grpAssgProp.Appearance.Options.UseBackColor = True
        grpAssgProp.Controls.Add(Me.gdAssgProp)
        grpAssgProp.Location = New System.Drawing.Point(224, 26)
        grpAssgProp.Margin = New System.Windows.Forms.Padding(2)
        grpAssgProp.Name = "grpAssgProp"
        grpAssgProp.ShowCaption = False
        grpAssgProp.Size = New System.Drawing.Size(161, 360)
        grpAssgProp.TabIndex = 39
        grpAssgProp.Text = "GroupControl1"
        gdAssgProp.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(2)
        gdAssgProp.Location = New System.Drawing.Point(6, 7)
        gdAssgProp.MainView = gvAssgProp
        gdAssgProp.Margin = New System.Windows.Forms.Padding(2)
        gdAssgProp.Name = "gdAssgProp"
        gdAssgProp.Size = New System.Drawing.Size(150, 345)
        gdAssgProp.TabIndex = 38
        gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gvAssgProp})
        gvAssgProp.GridControl = gdAssgProp
        gvAssgProp.Name = "gvAssgProp"
        gvAssgProp.OptionsBehavior.Editable = False
        gvAssgProp.OptionsCustomization.AllowColumnMoving = False
        gvAssgProp.OptionsCustomization.AllowFilter = False
        gvAssgProp.OptionsCustomization.AllowSort = False
        gvAssgProp.OptionsSelection.EnableAppearanceFocusedCell = False
        gvAssgProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        gvAssgProp.OptionsView.ShowGroupPanel = False
        gvAssgProp.OptionsView.ShowHorzLines = False
        gvAssgProp.OptionsView.ShowIndicator = False
        gvAssgProp.OptionsView.ShowVertLines = False
        chkSubFolderCustomize.Location = New System.Drawing.Point(10, 390)
        chkSubFolderCustomize.Margin = New System.Windows.Forms.Padding(2)
        chkSubFolderCustomize.Name = "chkSubFolderCustomize"
        chkSubFolderCustomize.Properties.Caption = "Apply to subfolders"
        chkSubFolderCustomize.Size = New System.Drawing.Size(177, 19)
        chkSubFolderCustomize.TabIndex = 34
        cmdRemoveAll.Appearance.ForeColor = System.Drawing.Color.Black
        cmdRemoveAll.Appearance.Options.UseForeColor = True
        cmdRemoveAll.Location = New System.Drawing.Point(181, 252)
        cmdRemoveAll.Margin = New System.Windows.Forms.Padding(2)
        cmdRemoveAll.Name = "cmdRemoveAll"
        cmdRemoveAll.Size = New System.Drawing.Size(34, 23)
        cmdRemoveAll.TabIndex = 31
        cmdRemoveAll.Text = "<<"
        cmdRemoveAll.Visible = False
        cmdRemoveProperty.Appearance.ForeColor = System.Drawing.Color.Black
        cmdRemoveProperty.Appearance.Options.UseForeColor = True
        cmdRemoveProperty.Location = New System.Drawing.Point(181, 205)
        cmdRemoveProperty.Margin = New System.Windows.Forms.Padding(2)
        cmdRemoveProperty.Name = "cmdRemoveProperty"
        cmdRemoveProperty.Size = New System.Drawing.Size(34, 23)
        cmdRemoveProperty.TabIndex = 30
        cmdRemoveProperty.Text = "<"
        cmdAddAll.Appearance.ForeColor = System.Drawing.Color.Black
        cmdAddAll.Appearance.Options.UseForeColor = True
        cmdAddAll.Location = New System.Drawing.Point(181, 98)
        cmdAddAll.Margin = New System.Windows.Forms.Padding(2)
        cmdAddAll.Name = "cmdAddAll"
        cmdAddAll.Size = New System.Drawing.Size(34, 23)
        cmdAddAll.TabIndex = 29
        cmdAddAll.Text = ">>"
        cmdAddAll.Visible = False
        cmdAddProperty.Appearance.ForeColor = System.Drawing.Color.Black
        cmdAddProperty.Appearance.Options.UseForeColor = True
        cmdAddProperty.Location = New System.Drawing.Point(181, 177)
        cmdAddProperty.Margin = New System.Windows.Forms.Padding(2)
        cmdAddProperty.Name = "cmdAddProperty"
        cmdAddProperty.Size = New System.Drawing.Size(34, 22)
        cmdAddProperty.TabIndex = 28
        cmdAddProperty.Text = ">"
        cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        cmdDown.Location = New System.Drawing.Point(393, 209)
        cmdDown.Margin = New System.Windows.Forms.Padding(2)
        cmdDown.Name = "cmdDown"
        cmdDown.Size = New System.Drawing.Size(22, 29)
        cmdDown.TabIndex = 27
        cmdDown.ToolTip = "Move Down"
        cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        cmdUp.Location = New System.Drawing.Point(393, 172)
        cmdUp.Margin = New System.Windows.Forms.Padding(2)
        cmdUp.Name = "cmdUp"
        cmdUp.Size = New System.Drawing.Size(22, 29)
        cmdUp.TabIndex = 26
        cmdUp.ToolTip = "Move Up"
        ChkPropertyDisplay.AutoSize = True
        ChkPropertyDisplay.Location = New System.Drawing.Point(15, 6)
        ChkPropertyDisplay.Margin = New System.Windows.Forms.Padding(2)
        ChkPropertyDisplay.Name = "ChkPropertyDisplay"
        ChkPropertyDisplay.Size = New System.Drawing.Size(118, 17)
        ChkPropertyDisplay.TabIndex = 23
        ChkPropertyDisplay.Text = "Customize Columns"
        ChkPropertyDisplay.UseVisualStyleBackColor = True
        tabEmailAlert.Controls.Add(Me.btnEditAlert)
        tabEmailAlert.Controls.Add(Me.pnlAlert1)
        tabEmailAlert.Controls.Add(Me.cmdDelAlert)
        tabEmailAlert.Controls.Add(Me.txtEmailAlertName)
        tabEmailAlert.Controls.Add(Me.Label4)
        tabEmailAlert.Controls.Add(Me.pnlAlert)
        tabEmailAlert.Controls.Add(Me.chkScannedE)
        tabEmailAlert.Controls.Add(Me.chkSubsettingsEmail)
        tabEmailAlert.Controls.Add(Me.chkChangedOwnerE)
        tabEmailAlert.Controls.Add(Me.chkSecurityE)
        tabEmailAlert.Margin = New System.Windows.Forms.Padding(2)
        tabEmailAlert.Name = "tabEmailAlert"
        tabEmailAlert.Size = New System.Drawing.Size(427, 409)
        tabEmailAlert.Tag = "6"
        tabEmailAlert.Text = "Alerts"
        btnEditAlert.Enabled = False
        btnEditAlert.Image = CType(resources.GetObject("btnEditAlert.Image"), System.Drawing.Image)
        btnEditAlert.Location = New System.Drawing.Point(390, 16)
        btnEditAlert.Margin = New System.Windows.Forms.Padding(2)
        btnEditAlert.Name = "btnEditAlert"
        btnEditAlert.Size = New System.Drawing.Size(23, 21)
        btnEditAlert.TabIndex = 88
        btnEditAlert.ToolTip = "Edit Alert"
        pnlAlert1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        pnlAlert1.Controls.Add(Me.cmbNotifyType)
        pnlAlert1.Controls.Add(Me.Label5)
        pnlAlert1.Controls.Add(Me.cmbDay)
        pnlAlert1.Controls.Add(Me.lblAt)
        pnlAlert1.Controls.Add(Me.cmbAlertTime)
        pnlAlert1.Location = New System.Drawing.Point(9, 38)
        pnlAlert1.Name = "pnlAlert1"
        pnlAlert1.Size = New System.Drawing.Size(408, 49)
        pnlAlert1.TabIndex = 87
        cmbNotifyType.Location = New System.Drawing.Point(93, 3)
        cmbNotifyType.Margin = New System.Windows.Forms.Padding(2)
        cmbNotifyType.Name = "cmbNotifyType"
        cmbNotifyType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cmbNotifyType.Properties.Items.AddRange(New Object() {"Immediate", "Daily", "Weekly", "Monthly"})
        cmbNotifyType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        cmbNotifyType.Size = New System.Drawing.Size(98, 20)
        cmbNotifyType.TabIndex = 79
        Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Label5.Appearance.ForeColor = System.Drawing.Color.Black
        Label5.Appearance.Options.UseBackColor = True
        Label5.Appearance.Options.UseForeColor = True
        Label5.Location = New System.Drawing.Point(4, 4)
        Label5.Margin = New System.Windows.Forms.Padding(2)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(82, 13)
        Label5.TabIndex = 78
        Label5.Text = "Email Frequency:"
        cmbDay.Location = New System.Drawing.Point(197, 3)
        cmbDay.Margin = New System.Windows.Forms.Padding(2)
        cmbDay.Name = "cmbDay"
        cmbDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cmbDay.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        cmbDay.Size = New System.Drawing.Size(62, 20)
        cmbDay.TabIndex = 80
        cmbDay.Visible = False
        lblAt.Appearance.BackColor = System.Drawing.Color.Transparent
        lblAt.Appearance.ForeColor = System.Drawing.Color.Black
        lblAt.Appearance.Options.UseBackColor = True
        lblAt.Appearance.Options.UseForeColor = True
        lblAt.Location = New System.Drawing.Point(70, 29)
        lblAt.Margin = New System.Windows.Forms.Padding(2)
        lblAt.Name = "lblAt"
        lblAt.Size = New System.Drawing.Size(14, 13)
        lblAt.TabIndex = 83
        lblAt.Text = "at:"
        lblAt.Visible = False
        cmbAlertTime.EditValue = New Date(2009, 12, 22, 0, 0, 0, 0)
        cmbAlertTime.Location = New System.Drawing.Point(93, 27)
        cmbAlertTime.Margin = New System.Windows.Forms.Padding(2)
        cmbAlertTime.Name = "cmbAlertTime"
        cmbAlertTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        cmbAlertTime.Properties.Mask.EditMask = "t"
        cmbAlertTime.Size = New System.Drawing.Size(70, 20)
        cmbAlertTime.TabIndex = 84
        cmbAlertTime.Visible = False
        cmdDelAlert.Enabled = False
        cmdDelAlert.Image = CType(resources.GetObject("cmdDelAlert.Image"), System.Drawing.Image)
        cmdDelAlert.Location = New System.Drawing.Point(363, 16)
        cmdDelAlert.Margin = New System.Windows.Forms.Padding(2)
        cmdDelAlert.Name = "cmdDelAlert"
        cmdDelAlert.Size = New System.Drawing.Size(23, 21)
        cmdDelAlert.TabIndex = 85
        cmdDelAlert.ToolTip = "Delete Alert"
        txtEmailAlertName.EditValue = ""
        txtEmailAlertName.Location = New System.Drawing.Point(102, 17)
        txtEmailAlertName.Margin = New System.Windows.Forms.Padding(2)
        txtEmailAlertName.Name = "txtEmailAlertName"
        txtEmailAlertName.Properties.MaxLength = 249
        txtEmailAlertName.Size = New System.Drawing.Size(255, 20)
        txtEmailAlertName.TabIndex = 76
        Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Label4.Appearance.ForeColor = System.Drawing.Color.Black
        Label4.Appearance.Options.UseBackColor = True
        Label4.Appearance.Options.UseForeColor = True
        Label4.Location = New System.Drawing.Point(14, 19)
        Label4.Margin = New System.Windows.Forms.Padding(2)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(84, 13)
        Label4.TabIndex = 77
        Label4.Text = "Email Alert Name:"
        pnlAlert.Appearance.BackColor = System.Drawing.Color.Transparent
        pnlAlert.Appearance.Options.UseBackColor = True
        pnlAlert.Controls.Add(Me.chkNotesE)
        pnlAlert.Controls.Add(Me.chkPrintE)
        pnlAlert.Controls.Add(Me.chkOverwriteE)
        pnlAlert.Controls.Add(Me.chkExportE)
        pnlAlert.Controls.Add(Me.chkAuditE)
        pnlAlert.Controls.Add(Me.chkVersionE)
        pnlAlert.Controls.Add(Me.Label7)
        pnlAlert.Controls.Add(Me.chkViewE)
        pnlAlert.Controls.Add(Me.chkRouteE)
        pnlAlert.Controls.Add(Me.chkRestoreE)
        pnlAlert.Controls.Add(Me.chkRenameE)
        pnlAlert.Controls.Add(Me.chkPerDeletedE)
        pnlAlert.Controls.Add(Me.chkProfileE)
        pnlAlert.Controls.Add(Me.chkMoved2TrashE)
        pnlAlert.Controls.Add(Me.chkCheckedoutE)
        pnlAlert.Controls.Add(Me.chkMoveE)
        pnlAlert.Controls.Add(Me.chkCopyE)
        pnlAlert.Controls.Add(Me.chkCheckedInE)
        pnlAlert.Controls.Add(Me.chkAddE)
        pnlAlert.Controls.Add(Me.chkAllE)
        pnlAlert.Location = New System.Drawing.Point(9, 90)
        pnlAlert.Margin = New System.Windows.Forms.Padding(2)
        pnlAlert.Name = "pnlAlert"
        pnlAlert.Size = New System.Drawing.Size(408, 283)
        pnlAlert.TabIndex = 86
        chkNotesE.Location = New System.Drawing.Point(225, 222)
        chkNotesE.Margin = New System.Windows.Forms.Padding(2)
        chkNotesE.Name = "chkNotesE"
        chkNotesE.Properties.Caption = "Document Notes Change"
        chkNotesE.Size = New System.Drawing.Size(161, 19)
        chkNotesE.TabIndex = 16
        chkPrintE.Location = New System.Drawing.Point(225, 249)
        chkPrintE.Margin = New System.Windows.Forms.Padding(2)
        chkPrintE.Name = "chkPrintE"
        chkPrintE.Properties.Caption = "Print from Preview"
        chkPrintE.Size = New System.Drawing.Size(135, 19)
        chkPrintE.TabIndex = 17
        chkOverwriteE.Location = New System.Drawing.Point(225, 195)
        chkOverwriteE.Margin = New System.Windows.Forms.Padding(2)
        chkOverwriteE.Name = "chkOverwriteE"
        chkOverwriteE.Properties.Caption = "Overwrite"
        chkOverwriteE.Size = New System.Drawing.Size(95, 19)
        chkOverwriteE.TabIndex = 15
        chkExportE.Location = New System.Drawing.Point(56, 249)
        chkExportE.Margin = New System.Windows.Forms.Padding(2)
        chkExportE.Name = "chkExportE"
        chkExportE.Properties.Caption = "Export"
        chkExportE.Size = New System.Drawing.Size(72, 19)
        chkExportE.TabIndex = 8
        chkAuditE.Location = New System.Drawing.Point(225, 60)
        chkAuditE.Margin = New System.Windows.Forms.Padding(2)
        chkAuditE.Name = "chkAuditE"
        chkAuditE.Properties.Caption = "Audit Settings Change"
        chkAuditE.Size = New System.Drawing.Size(161, 19)
        chkAuditE.TabIndex = 10
        chkVersionE.Location = New System.Drawing.Point(225, 33)
        chkVersionE.Margin = New System.Windows.Forms.Padding(2)
        chkVersionE.Name = "chkVersionE"
        chkVersionE.Properties.Caption = "Version"
        chkVersionE.Size = New System.Drawing.Size(100, 19)
        chkVersionE.TabIndex = 9
        Label7.Appearance.BackColor = System.Drawing.Color.Black
        Label7.Appearance.Options.UseBackColor = True
        Label7.Location = New System.Drawing.Point(6, 62)
        Label7.Margin = New System.Windows.Forms.Padding(2)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(0, 13)
        Label7.TabIndex = 82
        chkViewE.Location = New System.Drawing.Point(56, 33)
        chkViewE.Margin = New System.Windows.Forms.Padding(2)
        chkViewE.Name = "chkViewE"
        chkViewE.Properties.Caption = "View"
        chkViewE.Size = New System.Drawing.Size(84, 19)
        chkViewE.TabIndex = 0
        chkRouteE.Location = New System.Drawing.Point(56, 114)
        chkRouteE.Margin = New System.Windows.Forms.Padding(2)
        chkRouteE.Name = "chkRouteE"
        chkRouteE.Properties.Caption = "Route"
        chkRouteE.Size = New System.Drawing.Size(84, 19)
        chkRouteE.TabIndex = 3
        chkRestoreE.Location = New System.Drawing.Point(225, 141)
        chkRestoreE.Margin = New System.Windows.Forms.Padding(2)
        chkRestoreE.Name = "chkRestoreE"
        chkRestoreE.Properties.Caption = "Restore from Recycle Bin"
        chkRestoreE.Size = New System.Drawing.Size(161, 19)
        chkRestoreE.TabIndex = 13
        chkRenameE.Location = New System.Drawing.Point(56, 141)
        chkRenameE.Margin = New System.Windows.Forms.Padding(2)
        chkRenameE.Name = "chkRenameE"
        chkRenameE.Properties.Caption = "Rename"
        chkRenameE.Size = New System.Drawing.Size(72, 19)
        chkRenameE.TabIndex = 4
        chkPerDeletedE.Location = New System.Drawing.Point(225, 168)
        chkPerDeletedE.Margin = New System.Windows.Forms.Padding(2)
        chkPerDeletedE.Name = "chkPerDeletedE"
        chkPerDeletedE.Properties.Caption = "Delete from Recycle Bin"
        chkPerDeletedE.Size = New System.Drawing.Size(161, 19)
        chkPerDeletedE.TabIndex = 14
        chkProfileE.Location = New System.Drawing.Point(225, 87)
        chkProfileE.Margin = New System.Windows.Forms.Padding(2)
        chkProfileE.Name = "chkProfileE"
        chkProfileE.Properties.Caption = "Profile or Index Value Change"
        chkProfileE.Size = New System.Drawing.Size(179, 19)
        chkProfileE.TabIndex = 11
        chkMoved2TrashE.Location = New System.Drawing.Point(225, 114)
        chkMoved2TrashE.Margin = New System.Windows.Forms.Padding(2)
        chkMoved2TrashE.Name = "chkMoved2TrashE"
        chkMoved2TrashE.Properties.Caption = "Delete"
        chkMoved2TrashE.Size = New System.Drawing.Size(122, 19)
        chkMoved2TrashE.TabIndex = 12
        chkCheckedoutE.Location = New System.Drawing.Point(56, 222)
        chkCheckedoutE.Margin = New System.Windows.Forms.Padding(2)
        chkCheckedoutE.Name = "chkCheckedoutE"
        chkCheckedoutE.Properties.Caption = "Check Out"
        chkCheckedoutE.Size = New System.Drawing.Size(107, 19)
        chkCheckedoutE.TabIndex = 7
        chkMoveE.Location = New System.Drawing.Point(56, 168)
        chkMoveE.Margin = New System.Windows.Forms.Padding(2)
        chkMoveE.Name = "chkMoveE"
        chkMoveE.Properties.Caption = "Move"
        chkMoveE.Size = New System.Drawing.Size(107, 19)
        chkMoveE.TabIndex = 5
        chkCopyE.Location = New System.Drawing.Point(56, 87)
        chkCopyE.Margin = New System.Windows.Forms.Padding(2)
        chkCopyE.Name = "chkCopyE"
        chkCopyE.Properties.Caption = "Copy"
        chkCopyE.Size = New System.Drawing.Size(107, 19)
        chkCopyE.TabIndex = 2
        chkCheckedInE.Location = New System.Drawing.Point(56, 195)
        chkCheckedInE.Margin = New System.Windows.Forms.Padding(2)
        chkCheckedInE.Name = "chkCheckedInE"
        chkCheckedInE.Properties.Caption = "Check In"
        chkCheckedInE.Size = New System.Drawing.Size(107, 19)
        chkCheckedInE.TabIndex = 6
        chkChangedOwnerE.Location = New System.Drawing.Point(295, 379)
        chkChangedOwnerE.Margin = New System.Windows.Forms.Padding(2)
        chkChangedOwnerE.Name = "chkChangedOwnerE"
        chkChangedOwnerE.Properties.Caption = "Owner Change"
        chkChangedOwnerE.Size = New System.Drawing.Size(53, 19)
        chkChangedOwnerE.TabIndex = 61
        chkChangedOwnerE.Visible = False
        chkSecurityE.Location = New System.Drawing.Point(350, 379)
        chkSecurityE.Margin = New System.Windows.Forms.Padding(2)
        chkSecurityE.Name = "chkSecurityE"
        chkSecurityE.Properties.Caption = "Security Change"
        chkSecurityE.Size = New System.Drawing.Size(56, 19)
        chkSecurityE.TabIndex = 60
        chkSecurityE.Visible = False
        chkAddE.Location = New System.Drawing.Point(56, 60)
        chkAddE.Margin = New System.Windows.Forms.Padding(2)
        chkAddE.Name = "chkAddE"
        chkAddE.Properties.Caption = "Import or Scan"
        chkAddE.Properties.Tag = "I"
        chkAddE.Size = New System.Drawing.Size(107, 19)
        chkAddE.TabIndex = 1
        chkAllE.Location = New System.Drawing.Point(16, 8)
        chkAllE.Margin = New System.Windows.Forms.Padding(2)
        chkAllE.Name = "chkAllE"
        chkAllE.Properties.Caption = "Select all events to be emailed"
        chkAllE.Size = New System.Drawing.Size(175, 19)
        chkAllE.TabIndex = 48
        chkScannedE.Location = New System.Drawing.Point(301, 101)
    End Sub

End Class
End Namespace
