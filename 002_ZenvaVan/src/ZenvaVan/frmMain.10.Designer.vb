Namespace ZenvaVan
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'picEditTask
        '
        Me.picEditTask.Location = New System.Drawing.Point(28, 2)
        Me.picEditTask.Name = "picEditTask"
        Me.picEditTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picEditTask.Properties.Appearance.Options.UseBackColor = True
        Me.picEditTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picEditTask.Properties.ShowMenu = False
        Me.picEditTask.Size = New System.Drawing.Size(18, 18)
        Me.picEditTask.TabIndex = 6
        Me.picEditTask.ToolTip = "Edit Task"
        '
        'picNewTask
        '
        Me.picNewTask.EditValue = resources.GetObject("picNewTask.EditValue")
        Me.picNewTask.Location = New System.Drawing.Point(4, 2)
        Me.picNewTask.Name = "picNewTask"
        Me.picNewTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picNewTask.Properties.Appearance.Options.UseBackColor = True
        Me.picNewTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picNewTask.Properties.ShowMenu = False
        Me.picNewTask.Size = New System.Drawing.Size(18, 18)
        Me.picNewTask.TabIndex = 5
        Me.picNewTask.ToolTip = "New Task"
        '
        'picTaskPriority
        '
        Me.picTaskPriority.EditValue = resources.GetObject("picTaskPriority.EditValue")
        Me.picTaskPriority.Location = New System.Drawing.Point(76, 2)
        Me.picTaskPriority.Name = "picTaskPriority"
        Me.picTaskPriority.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picTaskPriority.Properties.Appearance.Options.UseBackColor = True
        Me.picTaskPriority.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picTaskPriority.Properties.ShowMenu = False
        Me.picTaskPriority.Size = New System.Drawing.Size(18, 18)
        Me.picTaskPriority.TabIndex = 8
        Me.picTaskPriority.ToolTip = "High Priority"
        '
        'pnlWFInfo
        '
        Me.pnlWFInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlWFInfo.Controls.Add(Me.grpWF)
        Me.pnlWFInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWFInfo.Location = New System.Drawing.Point(0, 3)
        Me.pnlWFInfo.Name = "pnlWFInfo"
        Me.pnlWFInfo.Size = New System.Drawing.Size(219, 531)
        Me.pnlWFInfo.TabIndex = 10
        '
        'grpWF
        '
        Me.grpWF.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpWF.Controls.Add(Me.pnlTreeWF)
        Me.grpWF.Controls.Add(Me.spiltLocationSection)
        Me.grpWF.Controls.Add(Me.pnlFilingProfile)
        Me.grpWF.Controls.Add(Me.pnlSpacerBelowprofile)
        Me.grpWF.Controls.Add(Me.pnlWFOthers)
        Me.grpWF.Controls.Add(Me.pnlApplyImport)
        Me.grpWF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpWF.Location = New System.Drawing.Point(0, 0)
        Me.grpWF.Name = "grpWF"
        Me.grpWF.ShowCaption = False
        Me.grpWF.Size = New System.Drawing.Size(219, 531)
        Me.grpWF.TabIndex = 3
        Me.grpWF.Text = "File Watch Folder"
        '
        'pnlTreeWF
        '
        Me.pnlTreeWF.Controls.Add(Me.txtBorderAboveSection)
        Me.pnlTreeWF.Controls.Add(Me.trvFillingLoc)
        Me.pnlTreeWF.Controls.Add(Me.pnllblfilling_locWF)
        Me.pnlTreeWF.Controls.Add(Me.Label5)
        Me.pnlTreeWF.Controls.Add(Me.lkpBatSection)
        Me.pnlTreeWF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTreeWF.Location = New System.Drawing.Point(0, 0)
        Me.pnlTreeWF.Name = "pnlTreeWF"
        Me.pnlTreeWF.Padding = New System.Windows.Forms.Padding(0, 0, 0, 30)
        Me.pnlTreeWF.Size = New System.Drawing.Size(219, 258)
        Me.pnlTreeWF.TabIndex = 24
        '
        'txtBorderAboveSection
        '
        Me.txtBorderAboveSection.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtBorderAboveSection.Location = New System.Drawing.Point(2, 225)
        Me.txtBorderAboveSection.Name = "txtBorderAboveSection"
        Me.txtBorderAboveSection.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtBorderAboveSection.Properties.Appearance.Options.UseBackColor = True
        Me.txtBorderAboveSection.Properties.AutoHeight = False
        Me.txtBorderAboveSection.Properties.MaxLength = 150
        Me.txtBorderAboveSection.Size = New System.Drawing.Size(215, 1)
        Me.txtBorderAboveSection.TabIndex = 24
        '
        'trvFillingLoc
        '
        Me.trvFillingLoc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.trvFillingLoc.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Folder1, Me.Path1, Me.Notes1, Me.SEID1, Me.OWNERID1, Me.ICONID1})
        Me.trvFillingLoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvFillingLoc.Location = New System.Drawing.Point(2, 22)
        Me.trvFillingLoc.Name = "trvFillingLoc"
        Me.trvFillingLoc.OptionsBehavior.Editable = False
        Me.trvFillingLoc.OptionsView.AutoWidth = False
        Me.trvFillingLoc.OptionsView.ShowColumns = False
        Me.trvFillingLoc.OptionsView.ShowHorzLines = False
        Me.trvFillingLoc.OptionsView.ShowIndicator = False
        Me.trvFillingLoc.OptionsView.ShowVertLines = False
        Me.trvFillingLoc.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.trvFillingLoc.Size = New System.Drawing.Size(215, 204)
        Me.trvFillingLoc.TabIndex = 3
        '
        'Folder1
        '
        Me.Folder1.Caption = "Folders"
        Me.Folder1.FieldName = "Folder"
        Me.Folder1.Name = "Folder1"
        Me.Folder1.Visible = True
        Me.Folder1.VisibleIndex = 0
        '
        'Path1
        '
        Me.Path1.Caption = "Path"
        Me.Path1.FieldName = "Path"
        Me.Path1.Name = "Path1"
        Me.Path1.Visible = True
        Me.Path1.VisibleIndex = 1
        '
        'Notes1
        '
        Me.Notes1.Caption = "Notes"
        Me.Notes1.FieldName = "Notes"
        Me.Notes1.Name = "Notes1"
        Me.Notes1.Visible = True
        Me.Notes1.VisibleIndex = 2
        '
        'SEID1
        '
        Me.SEID1.Caption = "SEID"
        Me.SEID1.FieldName = "SEID"
        Me.SEID1.Name = "SEID1"
        Me.SEID1.Visible = True
        Me.SEID1.VisibleIndex = 3
        '
        'OWNERID1
        '
        Me.OWNERID1.Caption = "OWNERID"
        Me.OWNERID1.FieldName = "OWNERID"
        Me.OWNERID1.Name = "OWNERID1"
        Me.OWNERID1.Visible = True
        Me.OWNERID1.VisibleIndex = 4
        '
        'ICONID1
        '
        Me.ICONID1.Caption = "ICONID"
        Me.ICONID1.FieldName = "ICONID"
        Me.ICONID1.Name = "ICONID1"
        Me.ICONID1.Visible = True
        Me.ICONID1.VisibleIndex = 5
        '
        'pnllblfilling_locWF
        '
        Me.pnllblfilling_locWF.Controls.Add(Me.Label7)
        Me.pnllblfilling_locWF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnllblfilling_locWF.Location = New System.Drawing.Point(2, 2)
        Me.pnllblfilling_locWF.Name = "pnllblfilling_locWF"
        Me.pnllblfilling_locWF.Size = New System.Drawing.Size(215, 20)
        Me.pnllblfilling_locWF.TabIndex = 22
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Appearance.Options.UseBackColor = True
        Me.Label7.Appearance.Options.UseFont = True
        Me.Label7.Location = New System.Drawing.Point(8, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Import Location:"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(6, 241)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Section:"
        '
        'lkpBatSection
        '
        Me.lkpBatSection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lkpBatSection.Location = New System.Drawing.Point(47, 238)
        Me.lkpBatSection.Name = "lkpBatSection"
        Me.lkpBatSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkpBatSection.Properties.NullText = ""
        Me.lkpBatSection.Properties.ShowFooter = False
        Me.lkpBatSection.Properties.ShowHeader = False
        Me.lkpBatSection.Properties.ShowLines = False
        Me.lkpBatSection.Size = New System.Drawing.Size(166, 20)
        Me.lkpBatSection.TabIndex = 20
        '
        'spiltLocationSection
        '
        Me.spiltLocationSection.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spiltLocationSection.Location = New System.Drawing.Point(0, 258)
        Me.spiltLocationSection.LookAndFeel.SkinName = "Seven Classic"
        Me.spiltLocationSection.LookAndFeel.UseDefaultLookAndFeel = False
        Me.spiltLocationSection.Margin = New System.Windows.Forms.Padding(0)
        Me.spiltLocationSection.Name = "spiltLocationSection"
        Me.spiltLocationSection.Size = New System.Drawing.Size(219, 5)
        Me.spiltLocationSection.TabIndex = 26
        Me.spiltLocationSection.TabStop = False
        '
        'pnlFilingProfile
        '
        Me.pnlFilingProfile.Controls.Add(Me.ProfPropWF)
        Me.pnlFilingProfile.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFilingProfile.Location = New System.Drawing.Point(0, 263)
        Me.pnlFilingProfile.Name = "pnlFilingProfile"
        Me.pnlFilingProfile.Size = New System.Drawing.Size(219, 140)
        Me.pnlFilingProfile.TabIndex = 25
        '
        'ProfPropWF
        '
        Me.ProfPropWF.AllowEdit = False
        Me.ProfPropWF.blnFoldrProf = False
        Me.ProfPropWF.Default_ProfileID = ""
        Me.ProfPropWF.Desc = Nothing
        Me.ProfPropWF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfPropWF.FileName = Nothing
        Me.ProfPropWF.FilenamePath = Nothing
        Me.ProfPropWF.FolderPath = Nothing
        Me.ProfPropWF.GridBorerStyle = False
        Me.ProfPropWF.Location = New System.Drawing.Point(2, 2)
        Me.ProfPropWF.Name = "ProfPropWF"
        Me.ProfPropWF.OCR = 0
        Me.ProfPropWF.Padding = New System.Windows.Forms.Padding(2, 3, 2, 2)
        Me.ProfPropWF.ProfileId = ""
        Me.ProfPropWF.RightPanelProfile = False
        Me.ProfPropWF.Sectionid = Nothing
        Me.ProfPropWF.Show_lkpProfile = True
        Me.ProfPropWF.Size = New System.Drawing.Size(215, 136)
        Me.ProfPropWF.TabIndex = 21
        '
        'pnlSpacerBelowprofile
        '
        Me.pnlSpacerBelowprofile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlSpacerBelowprofile.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSpacerBelowprofile.Location = New System.Drawing.Point(0, 403)
        Me.pnlSpacerBelowprofile.Name = "pnlSpacerBelowprofile"
        Me.pnlSpacerBelowprofile.Size = New System.Drawing.Size(219, 5)
        Me.pnlSpacerBelowprofile.TabIndex = 27
        '
        'pnlWFOthers
        '
        Me.pnlWFOthers.Controls.Add(Me.txtflnmwf)
        Me.pnlWFOthers.Controls.Add(Me.LabelControl1)
        Me.pnlWFOthers.Controls.Add(Me.txtBatDesc)
        Me.pnlWFOthers.Controls.Add(Me.Label6)
        Me.pnlWFOthers.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlWFOthers.Location = New System.Drawing.Point(0, 408)
        Me.pnlWFOthers.Name = "pnlWFOthers"
        Me.pnlWFOthers.Size = New System.Drawing.Size(219, 60)
        Me.pnlWFOthers.TabIndex = 23
        '
        'txtflnmwf
        '
        Me.txtflnmwf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtflnmwf.Location = New System.Drawing.Point(65, 5)
        Me.txtflnmwf.Name = "txtflnmwf"
        Me.txtflnmwf.Properties.MaxLength = 150
        Me.txtflnmwf.Size = New System.Drawing.Size(148, 20)
        Me.txtflnmwf.TabIndex = 23
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl1.Location = New System.Drawing.Point(6, 9)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl1.TabIndex = 22
        Me.LabelControl1.Text = "File Name:"
        '
        'txtBatDesc
        '
        Me.txtBatDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBatDesc.Location = New System.Drawing.Point(65, 31)
        Me.txtBatDesc.Name = "txtBatDesc"
        Me.txtBatDesc.Properties.MaxLength = 500
        Me.txtBatDesc.Size = New System.Drawing.Size(148, 20)
        Me.txtBatDesc.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(6, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Description:"
        '
        'pnlApplyImport
        '
        Me.pnlApplyImport.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlApplyImport.Controls.Add(Me.btnFilling)
        Me.pnlApplyImport.Controls.Add(Me.hypapplytoselectedwf)
        Me.pnlApplyImport.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlApplyImport.Location = New System.Drawing.Point(0, 468)
        Me.pnlApplyImport.Name = "pnlApplyImport"
        Me.pnlApplyImport.Size = New System.Drawing.Size(219, 63)
        Me.pnlApplyImport.TabIndex = 28
        '
        'btnFilling
        '
        Me.btnFilling.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnFilling.Location = New System.Drawing.Point(143, 37)
        Me.btnFilling.Name = "btnFilling"
        Me.btnFilling.Size = New System.Drawing.Size(73, 21)
        Me.btnFilling.TabIndex = 18
        Me.btnFilling.Text = "Import"
        '
        'hypapplytoselectedwf
        '
        Me.hypapplytoselectedwf.EditValue = "Apply to selected items & subfolders"
        Me.hypapplytoselectedwf.Location = New System.Drawing.Point(6, 10)
        Me.hypapplytoselectedwf.MenuManager = Me.barMain
        Me.hypapplytoselectedwf.Name = "hypapplytoselectedwf"
        Me.hypapplytoselectedwf.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypapplytoselectedwf.Properties.Appearance.Options.UseBackColor = True
        Me.hypapplytoselectedwf.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hypapplytoselectedwf.Size = New System.Drawing.Size(204, 18)
        Me.hypapplytoselectedwf.TabIndex = 21
        '
        'TabInfo
        '
        Me.TabInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabInfo.ClosePageButtonShowMode = DevExpress.XtraTab.ClosePageButtonShowMode.InActiveTabPageHeader
        Me.TabInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabInfo.HeaderButtons = CType(((DevExpress.XtraTab.TabButtons.Prev Or DevExpress.XtraTab.TabButtons.[Next]) _
                    Or DevExpress.XtraTab.TabButtons.Close), DevExpress.XtraTab.TabButtons)
        Me.TabInfo.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.Never
        Me.TabInfo.Images = Me.imgMenu
        Me.TabInfo.Location = New System.Drawing.Point(0, 0)
        Me.TabInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.TabInfo.MultiLine = DevExpress.Utils.DefaultBoolean.[False]
        Me.TabInfo.Name = "TabInfo"
        Me.TabInfo.SelectedTabPage = Me.tpGeneral
        Me.TabInfo.Size = New System.Drawing.Size(594, 149)
        Me.TabInfo.TabIndex = 0
        Me.TabInfo.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGeneral, Me.tpVersion, Me.tpRelation, Me.tpSecurity, Me.tpAuditTrail, Me.tpShortcuts})
        '
        'tpGeneral
        '
        Me.tpGeneral.AutoScroll = True
        Me.tpGeneral.Controls.Add(Me.grpGenImage)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(586, 118)
        Me.tpGeneral.Text = "General"
        '
        'grpGenImage
        '
        Me.grpGenImage.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.grpGenImage.AppearanceCaption.Options.UseFont = True
        Me.grpGenImage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpGenImage.Controls.Add(Me.pnlGenRight)
        Me.grpGenImage.Controls.Add(Me.grpImage)
        Me.grpGenImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpGenImage.Location = New System.Drawing.Point(0, 0)
        Me.grpGenImage.Name = "grpGenImage"
        Me.grpGenImage.ShowCaption = False
        Me.grpGenImage.Size = New System.Drawing.Size(586, 118)
        Me.grpGenImage.TabIndex = 101
        '
        'pnlGenRight
        '
        Me.pnlGenRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlGenRight.Controls.Add(Me.lblVernote)
        Me.pnlGenRight.Controls.Add(Me.vgdFlag)
        Me.pnlGenRight.Controls.Add(Me.txtCheckOutBy)
        Me.pnlGenRight.Controls.Add(Me.txtVerNote)
        Me.pnlGenRight.Controls.Add(Me.lblCheckout)
        Me.pnlGenRight.Controls.Add(Me.lblFlags)
        Me.pnlGenRight.Controls.Add(Me.txtVer)
        Me.pnlGenRight.Controls.Add(Me.txtDescp)
        Me.pnlGenRight.Controls.Add(Me.txtOwner)
        Me.pnlGenRight.Controls.Add(Me.lblDesc)
        Me.pnlGenRight.Controls.Add(Me.txtTarget)
        Me.pnlGenRight.Controls.Add(Me.Label3)
        Me.pnlGenRight.Controls.Add(Me.lblversion)
        Me.pnlGenRight.Controls.Add(Me.lbltarget)
        Me.pnlGenRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGenRight.Location = New System.Drawing.Point(125, 0)
        Me.pnlGenRight.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.pnlGenRight.Name = "pnlGenRight"
        Me.pnlGenRight.Size = New System.Drawing.Size(461, 118)
        Me.pnlGenRight.TabIndex = 211
        '
        'lblVernote
        '
        Me.lblVernote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblVernote.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.lblVernote.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.lblVernote.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVernote.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblVernote.Appearance.Options.UseBackColor = True
        Me.lblVernote.Appearance.Options.UseBorderColor = True
        Me.lblVernote.Appearance.Options.UseFont = True
        Me.lblVernote.Appearance.Options.UseForeColor = True
        Me.lblVernote.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblVernote.Location = New System.Drawing.Point(71, 69)
        Me.lblVernote.Name = "lblVernote"
        Me.lblVernote.Size = New System.Drawing.Size(60, 13)
        Me.lblVernote.TabIndex = 217
        Me.lblVernote.Text = "Ver. Notes:"
        '
        'vgdFlag
        '
        Me.vgdFlag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vgdFlag.Appearance.Empty.BackColor = System.Drawing.Color.Transparent
        Me.vgdFlag.Appearance.Empty.Options.UseBackColor = True
        Me.vgdFlag.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.vgdFlag.Appearance.FocusedCell.Options.UseBackColor = True
        Me.vgdFlag.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.vgdFlag.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.vgdFlag.Location = New System.Drawing.Point(51, 8)
        Me.vgdFlag.Name = "vgdFlag"
        Me.vgdFlag.OptionsBehavior.Editable = False
        Me.vgdFlag.OptionsBehavior.ResizeHeaderPanel = False
        Me.vgdFlag.OptionsBehavior.ResizeRowHeaders = False
        Me.vgdFlag.OptionsView.ShowFocusedFrame = False
        Me.vgdFlag.OptionsView.ShowHorzLines = False
        Me.vgdFlag.OptionsView.ShowRows = False
        Me.vgdFlag.OptionsView.ShowVertLines = False
        Me.vgdFlag.RecordWidth = 200
        Me.vgdFlag.RowHeaderWidth = 15
        Me.vgdFlag.Size = New System.Drawing.Size(140, 20)
        Me.vgdFlag.TabIndex = 114
        '
        'txtCheckOutBy
        '
        Me.txtCheckOutBy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCheckOutBy.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtCheckOutBy.Appearance.Options.UseBackColor = True
        Me.txtCheckOutBy.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtCheckOutBy.Location = New System.Drawing.Point(292, 8)
        Me.txtCheckOutBy.Name = "txtCheckOutBy"
        Me.txtCheckOutBy.Size = New System.Drawing.Size(32, 13)
        Me.txtCheckOutBy.TabIndex = 113
        Me.txtCheckOutBy.Text = "c/o val"
        Me.txtCheckOutBy.Visible = False
        '
        'txtVerNote
        '
        Me.txtVerNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtVerNote.Appearance.Options.UseBackColor = True
        Me.txtVerNote.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtVerNote.Location = New System.Drawing.Point(137, 69)
        Me.txtVerNote.Name = "txtVerNote"
        Me.txtVerNote.Size = New System.Drawing.Size(82, 13)
        Me.txtVerNote.TabIndex = 111
        Me.txtVerNote.Text = "Version notes val"
        '
        'lblCheckout
        '
        Me.lblCheckout.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckout.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckout.Appearance.Options.UseBackColor = True
        Me.lblCheckout.Appearance.Options.UseFont = True
        Me.lblCheckout.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblCheckout.Location = New System.Drawing.Point(209, 8)
        Me.lblCheckout.Name = "lblCheckout"
        Me.lblCheckout.Size = New System.Drawing.Size(77, 13)
        Me.lblCheckout.TabIndex = 112
        Me.lblCheckout.Text = "Check Out By:"
        Me.lblCheckout.Visible = False
        '
        'lblFlags
        '
        Me.lblFlags.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblFlags.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFlags.Appearance.Options.UseBackColor = True
        Me.lblFlags.Appearance.Options.UseFont = True
        Me.lblFlags.Location = New System.Drawing.Point(6, 12)
        Me.lblFlags.Name = "lblFlags"
        Me.lblFlags.Size = New System.Drawing.Size(26, 13)
        Me.lblFlags.TabIndex = 110
        Me.lblFlags.Text = "Flag:"
        '
        'txtVer
        '
        Me.txtVer.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtVer.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.txtVer.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.txtVer.Appearance.ForeColor = System.Drawing.Color.Black
        Me.txtVer.Appearance.Options.UseBackColor = True
        Me.txtVer.Appearance.Options.UseBorderColor = True
        Me.txtVer.Appearance.Options.UseForeColor = True
        Me.txtVer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtVer.Location = New System.Drawing.Point(51, 69)
        Me.txtVer.Name = "txtVer"
        Me.txtVer.Size = New System.Drawing.Size(0, 13)
        Me.txtVer.TabIndex = 103
        '
        'txtDescp
        '
        Me.txtDescp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtDescp.Appearance.Options.UseBackColor = True
        Me.txtDescp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDescp.Location = New System.Drawing.Point(51, 40)
        Me.txtDescp.Name = "txtDescp"
        Me.txtDescp.Size = New System.Drawing.Size(39, 13)
        Me.txtDescp.TabIndex = 215
        Me.txtDescp.Text = "desc Val"
        '
        'txtOwner
        '
        Me.txtOwner.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtOwner.Appearance.Options.UseBackColor = True
        Me.txtOwner.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtOwner.Location = New System.Drawing.Point(387, 6)
        Me.txtOwner.Name = "txtOwner"
        Me.txtOwner.Size = New System.Drawing.Size(47, 13)
        Me.txtOwner.TabIndex = 104
        Me.txtOwner.Text = "owner val"
        Me.txtOwner.Visible = False
        '
        'lblDesc
        '
        Me.lblDesc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Appearance.Options.UseBackColor = True
        Me.lblDesc.Appearance.Options.UseFont = True
        Me.lblDesc.Location = New System.Drawing.Point(6, 40)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(30, 13)
        Me.lblDesc.TabIndex = 216
        Me.lblDesc.Text = "Desc:"
        '
        'txtTarget
        '
        Me.txtTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTarget.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtTarget.Appearance.Options.UseBackColor = True
        Me.txtTarget.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtTarget.Location = New System.Drawing.Point(50, 97)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(47, 13)
        Me.txtTarget.TabIndex = 108
        Me.txtTarget.Text = "target val"
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Appearance.Options.UseFont = True
        Me.Label3.Location = New System.Drawing.Point(342, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 107
        Me.Label3.Text = "Owner:"
        Me.Label3.Visible = False
        '
        'lblversion
        '
        Me.lblversion.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblversion.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblversion.Appearance.Options.UseBackColor = True
        Me.lblversion.Appearance.Options.UseFont = True
        Me.lblversion.Location = New System.Drawing.Point(6, 69)
        Me.lblversion.Name = "lblversion"
        Me.lblversion.Size = New System.Drawing.Size(37, 13)
        Me.lblversion.TabIndex = 106
        Me.lblversion.Text = "Ver. #:"
        '
        'lbltarget
        '
        Me.lbltarget.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lbltarget.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltarget.Appearance.Options.UseBackColor = True
        Me.lbltarget.Appearance.Options.UseFont = True
        Me.lbltarget.Location = New System.Drawing.Point(5, 96)
        Me.lbltarget.Name = "lbltarget"
        Me.lbltarget.Size = New System.Drawing.Size(41, 13)
        Me.lbltarget.TabIndex = 105
        Me.lbltarget.Text = "Target:"
        '
        'grpImage
        '
        Me.grpImage.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.grpImage.AppearanceCaption.Options.UseFont = True
        Me.grpImage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpImage.Controls.Add(Me.txtsize)
        Me.grpImage.Controls.Add(Me.lblsize)
        Me.grpImage.Controls.Add(Me.txtCreated)
        Me.grpImage.Controls.Add(Me.lblcreated)
        Me.grpImage.Controls.Add(Me.txtmodifd)
        Me.grpImage.Controls.Add(Me.lblModifd)
        Me.grpImage.Controls.Add(Me.pnlPrevNext)
        Me.grpImage.Controls.Add(Me.pnlImagePreview)
        Me.grpImage.Controls.Add(Me.pictbtmpanel)
        Me.grpImage.Dock = System.Windows.Forms.DockStyle.Left
        Me.grpImage.Location = New System.Drawing.Point(0, 0)
        Me.grpImage.Margin = New System.Windows.Forms.Padding(3, 3, 6, 3)
        Me.grpImage.Name = "grpImage"
        Me.grpImage.Padding = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.grpImage.ShowCaption = False
        Me.grpImage.Size = New System.Drawing.Size(125, 118)
        Me.grpImage.TabIndex = 100
        Me.grpImage.Text = "Image Preview"
        '
        'txtsize
        '
        Me.txtsize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtsize.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtsize.Appearance.Options.UseBackColor = True
        Me.txtsize.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtsize.Location = New System.Drawing.Point(37, 96)
        Me.txtsize.Name = "txtsize"
        Me.txtsize.Size = New System.Drawing.Size(36, 13)
        Me.txtsize.TabIndex = 221
        Me.txtsize.Text = "Size val"
        Me.txtsize.Visible = False
        '
        'lblsize
        '
        Me.lblsize.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblsize.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsize.Appearance.Options.UseBackColor = True
        Me.lblsize.Appearance.Options.UseFont = True
        Me.lblsize.Location = New System.Drawing.Point(5, 96)
        Me.lblsize.Name = "lblsize"
        Me.lblsize.Size = New System.Drawing.Size(26, 13)
        Me.lblsize.TabIndex = 222
        Me.lblsize.Text = "Size:"
        Me.lblsize.Visible = False
        '
        'txtCreated
        '
        Me.txtCreated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCreated.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtCreated.Appearance.Options.UseBackColor = True
        Me.txtCreated.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtCreated.Location = New System.Drawing.Point(4, 26)
        Me.txtCreated.Name = "txtCreated"
        Me.txtCreated.Size = New System.Drawing.Size(51, 13)
        Me.txtCreated.TabIndex = 219
        Me.txtCreated.Text = "C.date.val"
        Me.txtCreated.Visible = False
        '
        'lblcreated
        '
        Me.lblcreated.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblcreated.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcreated.Appearance.Options.UseBackColor = True
        Me.lblcreated.Appearance.Options.UseFont = True
        Me.lblcreated.Location = New System.Drawing.Point(4, 11)
        Me.lblcreated.Name = "lblcreated"
        Me.lblcreated.Size = New System.Drawing.Size(48, 13)
        Me.lblcreated.TabIndex = 220
        Me.lblcreated.Text = "Created:"
        Me.lblcreated.Visible = False
        '
        'txtmodifd
        '
        Me.txtmodifd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtmodifd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtmodifd.Appearance.Options.UseBackColor = True
        Me.txtmodifd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtmodifd.Location = New System.Drawing.Point(5, 68)
        Me.txtmodifd.Name = "txtmodifd"
        Me.txtmodifd.Size = New System.Drawing.Size(52, 13)
        Me.txtmodifd.TabIndex = 217
        Me.txtmodifd.Text = "m.Date val"
        Me.txtmodifd.Visible = False
        '
        'lblModifd
        '
        Me.lblModifd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblModifd.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModifd.Appearance.Options.UseBackColor = True
        Me.lblModifd.Appearance.Options.UseFont = True
        Me.lblModifd.Location = New System.Drawing.Point(5, 53)
        Me.lblModifd.Name = "lblModifd"
        Me.lblModifd.Size = New System.Drawing.Size(51, 13)
        Me.lblModifd.TabIndex = 218
        Me.lblModifd.Text = "Modified:"
        Me.lblModifd.Visible = False
        '
        'pnlPrevNext
        '
        Me.pnlPrevNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPrevNext.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlPrevNext.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlPrevNext.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlPrevNext.Appearance.Options.UseBackColor = True
        Me.pnlPrevNext.Appearance.Options.UseBorderColor = True
        Me.pnlPrevNext.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlPrevNext.Controls.Add(Me.cmdPrevPg)
        Me.pnlPrevNext.Controls.Add(Me.cmdNextPg)
        Me.pnlPrevNext.Location = New System.Drawing.Point(42, 96)
        Me.pnlPrevNext.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlPrevNext.Name = "pnlPrevNext"
        Me.pnlPrevNext.Size = New System.Drawing.Size(40, 18)
    End Sub

End Class
End Namespace
