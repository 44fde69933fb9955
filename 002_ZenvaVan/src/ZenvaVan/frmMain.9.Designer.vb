Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.DockPanelTree.Size = New System.Drawing.Size(200, 538)
        Me.DockPanelTree.TabIndex = 7
        Me.pnlTreeMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTreeMain.Controls.Add(Me.pnlTreeSub)
        Me.pnlTreeMain.Controls.Add(Me.pnSplitSearchFolder)
        Me.pnlTreeMain.Controls.Add(Me.pnlTreeTop)
        Me.pnlTreeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTreeMain.Location = New System.Drawing.Point(0, 3)
        Me.pnlTreeMain.Name = "pnlTreeMain"
        Me.pnlTreeMain.Size = New System.Drawing.Size(200, 531)
        Me.pnlTreeMain.TabIndex = 3
        '
        'pnlTreeSub
        '
        Me.pnlTreeSub.Controls.Add(Me.trvExplorer)
        Me.pnlTreeSub.Controls.Add(Me.trvTask)
        Me.pnlTreeSub.Controls.Add(Me.trvSearch)
        Me.pnlTreeSub.Controls.Add(Me.pnlSpiltSearchBottom)
        Me.pnlTreeSub.Controls.Add(Me.pnlsearchBottom)
        Me.pnlTreeSub.Controls.Add(Me.AxVSPDFEditmain)
        Me.pnlTreeSub.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTreeSub.Location = New System.Drawing.Point(0, 28)
        Me.pnlTreeSub.Name = "pnlTreeSub"
        Me.pnlTreeSub.Size = New System.Drawing.Size(200, 503)
        Me.pnlTreeSub.TabIndex = 6
        '
        'trvExplorer
        '
        Me.trvExplorer.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.trvExplorer.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.trvExplorer.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.trvExplorer.Appearance.HideSelectionRow.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.trvExplorer.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.trvExplorer.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Folder, Me.Path, Me.Notes, Me.SEID, Me.OWNERID, Me.ICONID})
        Me.trvExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvExplorer.Location = New System.Drawing.Point(0, 0)
        Me.trvExplorer.Name = "trvExplorer"
        Me.trvExplorer.OptionsBehavior.DragNodes = True
        Me.trvExplorer.OptionsMenu.EnableColumnMenu = False
        Me.trvExplorer.OptionsMenu.EnableFooterMenu = False
        Me.trvExplorer.OptionsSelection.InvertSelection = True
        Me.trvExplorer.OptionsView.AutoWidth = False
        Me.trvExplorer.OptionsView.ShowColumns = False
        Me.trvExplorer.OptionsView.ShowHorzLines = False
        Me.trvExplorer.OptionsView.ShowIndicator = False
        Me.trvExplorer.OptionsView.ShowVertLines = False
        Me.trvExplorer.Size = New System.Drawing.Size(200, 348)
        Me.trvExplorer.TabIndex = 0
        '
        'Folder
        '
        Me.Folder.Caption = "Folders"
        Me.Folder.FieldName = "Folder"
        Me.Folder.Name = "Folder"
        Me.Folder.OptionsColumn.AllowEdit = False
        Me.Folder.OptionsColumn.AllowMove = False
        Me.Folder.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.Folder.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.Folder.Visible = True
        Me.Folder.VisibleIndex = 0
        Me.Folder.Width = 111
        '
        'Path
        '
        Me.Path.Caption = "Path"
        Me.Path.FieldName = "Path"
        Me.Path.Name = "Path"
        '
        'Notes
        '
        Me.Notes.Caption = "Notes"
        Me.Notes.FieldName = "Notes"
        Me.Notes.Name = "Notes"
        '
        'SEID
        '
        Me.SEID.Caption = "SEID"
        Me.SEID.FieldName = "SEID"
        Me.SEID.Name = "SEID"
        '
        'OWNERID
        '
        Me.OWNERID.Caption = "OWNERID"
        Me.OWNERID.FieldName = "OWNERID"
        Me.OWNERID.Name = "OWNERID"
        '
        'ICONID
        '
        Me.ICONID.FieldName = "ICONID"
        Me.ICONID.Name = "ICONID"
        '
        'trvTask
        '
        Me.trvTask.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvColTask})
        Me.trvTask.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvTask.Location = New System.Drawing.Point(0, 0)
        Me.trvTask.Name = "trvTask"
        Me.trvTask.BeginUnboundLoad()
        Me.trvTask.AppendNode(New Object() {"Task In"}, -1)
        Me.trvTask.AppendNode(New Object() {"Task Out"}, -1)
        Me.trvTask.AppendNode(New Object() {"Personal"}, -1)
        Me.trvTask.EndUnboundLoad()
        Me.trvTask.OptionsMenu.EnableColumnMenu = False
        Me.trvTask.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.trvTask.OptionsView.ShowColumns = False
        Me.trvTask.OptionsView.ShowHorzLines = False
        Me.trvTask.OptionsView.ShowIndentAsRowStyle = True
        Me.trvTask.OptionsView.ShowIndicator = False
        Me.trvTask.OptionsView.ShowVertLines = False
        Me.trvTask.RowHeight = 50
        Me.trvTask.Size = New System.Drawing.Size(200, 348)
        Me.trvTask.TabIndex = 4
        Me.trvTask.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.None
        '
        'trvColTask
        '
        Me.trvColTask.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trvColTask.AppearanceCell.Options.UseFont = True
        Me.trvColTask.Caption = "Tasks"
        Me.trvColTask.FieldName = "Tasks"
        Me.trvColTask.MinWidth = 28
        Me.trvColTask.Name = "trvColTask"
        Me.trvColTask.OptionsColumn.AllowEdit = False
        Me.trvColTask.OptionsColumn.AllowMove = False
        Me.trvColTask.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.trvColTask.Visible = True
        Me.trvColTask.VisibleIndex = 0
        '
        'trvSearch
        '
        Me.trvSearch.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvColSearch, Me.trvSOwner, Me.trvSecurity})
        Me.trvSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvSearch.Location = New System.Drawing.Point(0, 0)
        Me.trvSearch.Name = "trvSearch"
        Me.trvSearch.BeginUnboundLoad()
        Me.trvSearch.AppendNode(New Object() {"Saved Search", Nothing, Nothing}, -1, -1, -1, 13)
        Me.trvSearch.EndUnboundLoad()
        Me.trvSearch.OptionsMenu.EnableColumnMenu = False
        Me.trvSearch.OptionsSelection.InvertSelection = True
        Me.trvSearch.OptionsView.ShowColumns = False
        Me.trvSearch.OptionsView.ShowHorzLines = False
        Me.trvSearch.OptionsView.ShowIndicator = False
        Me.trvSearch.OptionsView.ShowVertLines = False
        Me.trvSearch.Size = New System.Drawing.Size(200, 348)
        Me.trvSearch.StateImageList = Me.imglstMain
        Me.trvSearch.TabIndex = 4
        '
        'trvColSearch
        '
        Me.trvColSearch.Caption = "Search"
        Me.trvColSearch.FieldName = "TreeListColumn2"
        Me.trvColSearch.MinWidth = 53
        Me.trvColSearch.Name = "trvColSearch"
        Me.trvColSearch.OptionsColumn.AllowEdit = False
        Me.trvColSearch.OptionsColumn.AllowMove = False
        Me.trvColSearch.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.trvColSearch.OptionsColumn.AllowSort = False
        Me.trvColSearch.Visible = True
        Me.trvColSearch.VisibleIndex = 0
        Me.trvColSearch.Width = 93
        '
        'trvSOwner
        '
        Me.trvSOwner.Caption = "trvSecurity"
        Me.trvSOwner.FieldName = "trvSOwner"
        Me.trvSOwner.Name = "trvSOwner"
        '
        'trvSecurity
        '
        Me.trvSecurity.Caption = "trvSecurity"
        Me.trvSecurity.FieldName = "trvSecurity"
        Me.trvSecurity.Name = "trvSecurity"
        '
        'imglstMain
        '
        Me.imglstMain.ImageStream = CType(resources.GetObject("imglstMain.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstMain.Images.SetKeyName(0, "FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(1, "FolderOpen.png")
        Me.imglstMain.Images.SetKeyName(2, "doc_repositery2_16.png")
        Me.imglstMain.Images.SetKeyName(3, "desktop_16.png")
        Me.imglstMain.Images.SetKeyName(4, "drive_floppy_16.png")
        Me.imglstMain.Images.SetKeyName(5, "my_computer_16.png")
        Me.imglstMain.Images.SetKeyName(6, "mynetwork_16.png")
        Me.imglstMain.Images.SetKeyName(7, "upfolder_16.png")
        Me.imglstMain.Images.SetKeyName(8, "entirenetwork_16.png")
        Me.imglstMain.Images.SetKeyName(9, "microsoft_windows_network_16.png")
        Me.imglstMain.Images.SetKeyName(10, "entirenetwork_16.png")
        Me.imglstMain.Images.SetKeyName(11, "workgroup_16.png")
        Me.imglstMain.Images.SetKeyName(12, "My Documents.PNG")
        Me.imglstMain.Images.SetKeyName(13, "SaveSearch.png")
        Me.imglstMain.Images.SetKeyName(14, "redlock_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(15, "redlock_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(16, "shared_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(17, "shared_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(18, "repository2.png")
        Me.imglstMain.Images.SetKeyName(19, "greenlock_FolderClosed_16.png")
        Me.imglstMain.Images.SetKeyName(20, "greenock_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(21, "doc_repositery_16.png")
        Me.imglstMain.Images.SetKeyName(22, "drive_removable_16.png")
        Me.imglstMain.Images.SetKeyName(23, "server_watch_folder_16x16 (2).png")
        Me.imglstMain.Images.SetKeyName(24, "local_folder.png")
        Me.imglstMain.Images.SetKeyName(25, "MyDocuments.png")
        Me.imglstMain.Images.SetKeyName(26, "watch_folder.png")
        Me.imglstMain.Images.SetKeyName(27, "savesearchlock1.png")
        '
        'pnlSpiltSearchBottom
        '
        Me.pnlSpiltSearchBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlSpiltSearchBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSpiltSearchBottom.Location = New System.Drawing.Point(0, 348)
        Me.pnlSpiltSearchBottom.Name = "pnlSpiltSearchBottom"
        Me.pnlSpiltSearchBottom.Size = New System.Drawing.Size(200, 5)
        Me.pnlSpiltSearchBottom.TabIndex = 28
        Me.pnlSpiltSearchBottom.Visible = False
        '
        'pnlsearchBottom
        '
        Me.pnlsearchBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlsearchBottom.Controls.Add(Me.grpSearch)
        Me.pnlsearchBottom.Controls.Add(Me.grpAfterSearch)
        Me.pnlsearchBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlsearchBottom.Location = New System.Drawing.Point(0, 353)
        Me.pnlsearchBottom.Name = "pnlsearchBottom"
        Me.pnlsearchBottom.Size = New System.Drawing.Size(200, 150)
        Me.pnlsearchBottom.TabIndex = 6
        Me.pnlsearchBottom.Visible = False
        '
        'grpSearch
        '
        Me.grpSearch.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpSearch.AppearanceCaption.Options.UseFont = True
        Me.grpSearch.Controls.Add(Me.picSearch)
        Me.grpSearch.Controls.Add(Me.pnlSearchMiddle)
        Me.grpSearch.Controls.Add(Me.pnlButton)
        Me.grpSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSearch.Location = New System.Drawing.Point(0, 0)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(200, 150)
        Me.grpSearch.TabIndex = 1
        Me.grpSearch.Text = "Search"
        '
        'picSearch
        '
        Me.picSearch.BackColor = System.Drawing.Color.Transparent
        Me.picSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picSearch.Image = CType(resources.GetObject("picSearch.Image"), System.Drawing.Image)
        Me.picSearch.Location = New System.Drawing.Point(2, 22)
        Me.picSearch.Name = "picSearch"
        Me.picSearch.Size = New System.Drawing.Size(196, 73)
        Me.picSearch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSearch.TabIndex = 19
        Me.picSearch.TabStop = False
        '
        'pnlSearchMiddle
        '
        Me.pnlSearchMiddle.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlSearchMiddle.Controls.Add(Me.lblSerching)
        Me.pnlSearchMiddle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSearchMiddle.Location = New System.Drawing.Point(2, 95)
        Me.pnlSearchMiddle.Name = "pnlSearchMiddle"
        Me.pnlSearchMiddle.Size = New System.Drawing.Size(196, 22)
        Me.pnlSearchMiddle.TabIndex = 211
        '
        'lblSerching
        '
        Me.lblSerching.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSerching.Appearance.Options.UseFont = True
        Me.lblSerching.Appearance.Options.UseTextOptions = True
        Me.lblSerching.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblSerching.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblSerching.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSerching.Location = New System.Drawing.Point(0, 0)
        Me.lblSerching.Name = "lblSerching"
        Me.lblSerching.Size = New System.Drawing.Size(196, 22)
        Me.lblSerching.TabIndex = 0
        Me.lblSerching.Text = "Searching..."
        '
        'pnlButton
        '
        Me.pnlButton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlButton.Controls.Add(Me.cmdStop)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(2, 117)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(196, 31)
        Me.pnlButton.TabIndex = 210
        '
        'cmdStop
        '
        Me.cmdStop.Image = CType(resources.GetObject("cmdStop.Image"), System.Drawing.Image)
        Me.cmdStop.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.cmdStop.Location = New System.Drawing.Point(63, 4)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(64, 21)
        Me.cmdStop.TabIndex = 0
        Me.cmdStop.Text = "&STOP"
        '
        'grpAfterSearch
        '
        Me.grpAfterSearch.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpAfterSearch.AppearanceCaption.Options.UseFont = True
        Me.grpAfterSearch.Controls.Add(Me.pnlsrchsavesrch)
        Me.grpAfterSearch.Controls.Add(Me.pnlsrchRefinsrch)
        Me.grpAfterSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAfterSearch.Location = New System.Drawing.Point(0, 0)
        Me.grpAfterSearch.Name = "grpAfterSearch"
        Me.grpAfterSearch.Size = New System.Drawing.Size(200, 150)
        Me.grpAfterSearch.TabIndex = 212
        Me.grpAfterSearch.Text = "Search Result Options"
        '
        'pnlsrchsavesrch
        '
        Me.pnlsrchsavesrch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlsrchsavesrch.Controls.Add(Me.cmdSaveSearch)
        Me.pnlsrchsavesrch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlsrchsavesrch.Location = New System.Drawing.Point(2, 22)
        Me.pnlsrchsavesrch.Name = "pnlsrchsavesrch"
        Me.pnlsrchsavesrch.Size = New System.Drawing.Size(196, 68)
        Me.pnlsrchsavesrch.TabIndex = 0
        '
        'cmdSaveSearch
        '
        Me.cmdSaveSearch.ImageIndex = 53
        Me.cmdSaveSearch.ImageList = Me.imgMenu
        Me.cmdSaveSearch.Location = New System.Drawing.Point(50, 17)
        Me.cmdSaveSearch.Name = "cmdSaveSearch"
        Me.cmdSaveSearch.Size = New System.Drawing.Size(96, 30)
        Me.cmdSaveSearch.TabIndex = 0
        Me.cmdSaveSearch.Text = "&Save Search"
        '
        'pnlsrchRefinsrch
        '
        Me.pnlsrchRefinsrch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlsrchRefinsrch.Controls.Add(Me.cmdRefineSrch)
        Me.pnlsrchRefinsrch.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlsrchRefinsrch.Location = New System.Drawing.Point(2, 90)
        Me.pnlsrchRefinsrch.Name = "pnlsrchRefinsrch"
        Me.pnlsrchRefinsrch.Size = New System.Drawing.Size(196, 58)
        Me.pnlsrchRefinsrch.TabIndex = 1
        '
        'cmdRefineSrch
        '
        Me.cmdRefineSrch.ImageIndex = 52
        Me.cmdRefineSrch.ImageList = Me.imgMenu
        Me.cmdRefineSrch.Location = New System.Drawing.Point(50, 15)
        Me.cmdRefineSrch.Name = "cmdRefineSrch"
        Me.cmdRefineSrch.Size = New System.Drawing.Size(96, 30)
        Me.cmdRefineSrch.TabIndex = 1
        Me.cmdRefineSrch.Text = " &Refine Search"
        '
        'AxVSPDFEditmain
        '
        Me.AxVSPDFEditmain.Location = New System.Drawing.Point(0, 0)
        Me.AxVSPDFEditmain.Name = "AxVSPDFEditmain"
        Me.AxVSPDFEditmain.OcxState = CType(resources.GetObject("AxVSPDFEditmain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVSPDFEditmain.Size = New System.Drawing.Size(54, 34)
        Me.AxVSPDFEditmain.TabIndex = 7
        Me.AxVSPDFEditmain.Visible = False
        '
        'pnSplitSearchFolder
        '
        Me.pnSplitSearchFolder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnSplitSearchFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnSplitSearchFolder.Location = New System.Drawing.Point(0, 25)
        Me.pnSplitSearchFolder.Name = "pnSplitSearchFolder"
        Me.pnSplitSearchFolder.Size = New System.Drawing.Size(200, 3)
        Me.pnSplitSearchFolder.TabIndex = 213
        '
        'pnlTreeTop
        '
        Me.pnlTreeTop.Controls.Add(Me.TrvTop)
        Me.pnlTreeTop.Controls.Add(Me.mruSrchFldr)
        Me.pnlTreeTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTreeTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTreeTop.Name = "pnlTreeTop"
        Me.pnlTreeTop.Size = New System.Drawing.Size(200, 25)
        Me.pnlTreeTop.TabIndex = 212
        '
        'TrvTop
        '
        Me.TrvTop.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Fname, Me.Fpath, Me.FolID})
        Me.TrvTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TrvTop.Location = New System.Drawing.Point(2, 20)
        Me.TrvTop.Name = "TrvTop"
        Me.TrvTop.OptionsBehavior.Editable = False
        Me.TrvTop.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TrvTop.OptionsView.ShowButtons = False
        Me.TrvTop.OptionsView.ShowHorzLines = False
        Me.TrvTop.OptionsView.ShowIndicator = False
        Me.TrvTop.OptionsView.ShowRoot = False
        Me.TrvTop.OptionsView.ShowVertLines = False
        Me.TrvTop.Size = New System.Drawing.Size(196, 3)
        Me.TrvTop.TabIndex = 2
        Me.TrvTop.ToolTipController = Me.ToolTipTreeTop
        Me.TrvTop.Visible = False
        '
        'Fname
        '
        Me.Fname.Caption = "Name"
        Me.Fname.FieldName = "Name"
        Me.Fname.Name = "Fname"
        Me.Fname.Visible = True
        Me.Fname.VisibleIndex = 0
        Me.Fname.Width = 123
        '
        'Fpath
        '
        Me.Fpath.Caption = "Path"
        Me.Fpath.FieldName = "Fpath"
        Me.Fpath.Name = "Fpath"
        Me.Fpath.Visible = True
        Me.Fpath.VisibleIndex = 1
        Me.Fpath.Width = 60
        '
        'FolID
        '
        Me.FolID.Caption = "Folder Id"
        Me.FolID.FieldName = "FolID"
        Me.FolID.Name = "FolID"
        '
        'mruSrchFldr
        '
        Me.mruSrchFldr.Dock = System.Windows.Forms.DockStyle.Top
        Me.mruSrchFldr.EditValue = "Folder Search"
        Me.mruSrchFldr.Location = New System.Drawing.Point(2, 2)
        Me.mruSrchFldr.Name = "mruSrchFldr"
        Me.mruSrchFldr.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mruSrchFldr.Properties.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.mruSrchFldr.Properties.Appearance.Options.UseFont = True
        Me.mruSrchFldr.Properties.Appearance.Options.UseForeColor = True
        Me.mruSrchFldr.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.mruSrchFldr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Ok", -1, True, True, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, My.Resources.Resources.search, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), SerializableAppearanceObject1, "", "Search", Nothing, False), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", Nothing, Nothing, True)})
        Me.mruSrchFldr.Properties.NullText = "Folder Search"
        Me.mruSrchFldr.Properties.PopupSizeable = True
        Me.mruSrchFldr.Size = New System.Drawing.Size(196, 18)
        Me.mruSrchFldr.TabIndex = 1
        Me.mruSrchFldr.ToolTip = "Search for Folders"
        '
        'DockPanelProfile
        '
        Me.DockPanelProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.DockPanelProfile.Controls.Add(Me.pnlProfile)
        Me.DockPanelProfile.Controls.Add(Me.pnlWFInfo)
        Me.DockPanelProfile.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockPanelProfile.Location = New System.Drawing.Point(808, 94)
        Me.DockPanelProfile.Name = "DockPanelProfile"
        Me.DockPanelProfile.Padding = New System.Windows.Forms.Padding(0, 3, 1, 4)
        Me.DockPanelProfile.Size = New System.Drawing.Size(220, 538)
        Me.DockPanelProfile.TabIndex = 8
        '
        'pnlProfile
        '
        Me.pnlProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProfile.Controls.Add(Me.pnlNotes)
        Me.pnlProfile.Controls.Add(Me.spiltNotesTasks)
        Me.pnlProfile.Controls.Add(Me.SpiltpropertyNotes)
        Me.pnlProfile.Controls.Add(Me.pnlProperty)
        Me.pnlProfile.Controls.Add(Me.pnlTask)
        Me.pnlProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProfile.Location = New System.Drawing.Point(0, 3)
        Me.pnlProfile.Name = "pnlProfile"
        Me.pnlProfile.Size = New System.Drawing.Size(219, 531)
        Me.pnlProfile.TabIndex = 6
        '
        'pnlNotes
        '
        Me.pnlNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlNotes.Controls.Add(Me.DocNoteWindow)
        Me.pnlNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNotes.Location = New System.Drawing.Point(0, 201)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Size = New System.Drawing.Size(219, 176)
        Me.pnlNotes.TabIndex = 36
        '
        'DocNoteWindow
        '
        Me.DocNoteWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocNoteWindow.EnableEditButton = False
        Me.DocNoteWindow.FileFolderId = Nothing
        Me.DocNoteWindow.IsMainForm = True
        Me.DocNoteWindow.Location = New System.Drawing.Point(0, 0)
        Me.DocNoteWindow.MinimumSize = New System.Drawing.Size(197, 120)
        Me.DocNoteWindow.Name = "DocNoteWindow"
        Me.DocNoteWindow.Notes = Nothing
        Me.DocNoteWindow.OWNERID = Nothing
        Me.DocNoteWindow.SecurityID = Nothing
        Me.DocNoteWindow.Size = New System.Drawing.Size(219, 176)
        Me.DocNoteWindow.TabIndex = 2
        '
        'spiltNotesTasks
        '
        Me.spiltNotesTasks.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.spiltNotesTasks.Location = New System.Drawing.Point(0, 377)
        Me.spiltNotesTasks.LookAndFeel.SkinName = "Seven Classic"
        Me.spiltNotesTasks.LookAndFeel.UseDefaultLookAndFeel = False
        Me.spiltNotesTasks.Name = "spiltNotesTasks"
        Me.spiltNotesTasks.Size = New System.Drawing.Size(219, 5)
        Me.spiltNotesTasks.TabIndex = 35
        Me.spiltNotesTasks.TabStop = False
        '
        'SpiltpropertyNotes
        '
        Me.SpiltpropertyNotes.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.SpiltpropertyNotes.Dock = System.Windows.Forms.DockStyle.Top
        Me.SpiltpropertyNotes.Location = New System.Drawing.Point(0, 196)
        Me.SpiltpropertyNotes.LookAndFeel.SkinName = "Seven Classic"
        Me.SpiltpropertyNotes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SpiltpropertyNotes.Name = "SpiltpropertyNotes"
        Me.SpiltpropertyNotes.Size = New System.Drawing.Size(219, 5)
        Me.SpiltpropertyNotes.TabIndex = 34
        Me.SpiltpropertyNotes.TabStop = False
        '
        'pnlProperty
        '
        Me.pnlProperty.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProperty.Controls.Add(Me.grpProfile)
        Me.pnlProperty.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlProperty.Location = New System.Drawing.Point(0, 0)
        Me.pnlProperty.Name = "pnlProperty"
        Me.pnlProperty.Size = New System.Drawing.Size(219, 196)
        Me.pnlProperty.TabIndex = 0
        '
        'grpProfile
        '
        Me.grpProfile.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpProfile.AppearanceCaption.Options.UseFont = True
        Me.grpProfile.AppearanceCaption.Options.UseTextOptions = True
        Me.grpProfile.AppearanceCaption.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.grpProfile.AppearanceCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grpProfile.Controls.Add(Me.cmdcancelprof)
        Me.grpProfile.Controls.Add(Me.cmdsaveprof)
        Me.grpProfile.Controls.Add(Me.ProfPropRightPanel)
        Me.grpProfile.Controls.Add(Me.pnlDcomentProfiles)
        Me.grpProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpProfile.Location = New System.Drawing.Point(0, 0)
        Me.grpProfile.Name = "grpProfile"
        Me.grpProfile.Size = New System.Drawing.Size(219, 196)
        Me.grpProfile.TabIndex = 0
        Me.grpProfile.Text = "Profiles"
        '
        'cmdcancelprof
        '
        Me.cmdcancelprof.Enabled = False
        Me.cmdcancelprof.Image = CType(resources.GetObject("cmdcancelprof.Image"), System.Drawing.Image)
        Me.cmdcancelprof.Location = New System.Drawing.Point(79, 2)
        Me.cmdcancelprof.Name = "cmdcancelprof"
        Me.cmdcancelprof.Size = New System.Drawing.Size(65, 20)
        Me.cmdcancelprof.TabIndex = 31
        Me.cmdcancelprof.Text = "Cancel"
        Me.cmdcancelprof.ToolTip = "Cancel"
        Me.cmdcancelprof.Visible = False
        '
        'cmdsaveprof
        '
        Me.cmdsaveprof.Enabled = False
        Me.cmdsaveprof.Image = CType(resources.GetObject("cmdsaveprof.Image"), System.Drawing.Image)
        Me.cmdsaveprof.Location = New System.Drawing.Point(11, 2)
        Me.cmdsaveprof.Name = "cmdsaveprof"
        Me.cmdsaveprof.Size = New System.Drawing.Size(62, 20)
        Me.cmdsaveprof.TabIndex = 32
        Me.cmdsaveprof.Text = "Save"
        Me.cmdsaveprof.ToolTip = "Save Profile"
        Me.cmdsaveprof.Visible = False
        '
        'ProfPropRightPanel
        '
        Me.ProfPropRightPanel.AllowEdit = False
        Me.ProfPropRightPanel.blnFoldrProf = True
        Me.ProfPropRightPanel.Default_ProfileID = Nothing
        Me.ProfPropRightPanel.Desc = Nothing
        Me.ProfPropRightPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfPropRightPanel.FileName = Nothing
        Me.ProfPropRightPanel.FilenamePath = Nothing
        Me.ProfPropRightPanel.FolderPath = Nothing
        Me.ProfPropRightPanel.GridBorerStyle = False
        Me.ProfPropRightPanel.Location = New System.Drawing.Point(2, 24)
        Me.ProfPropRightPanel.Name = "ProfPropRightPanel"
        Me.ProfPropRightPanel.OCR = 0
        Me.ProfPropRightPanel.ProfileId = Nothing
        Me.ProfPropRightPanel.RightPanelProfile = True
        Me.ProfPropRightPanel.Sectionid = Nothing
        Me.ProfPropRightPanel.Show_lkpProfile = False
        Me.ProfPropRightPanel.Size = New System.Drawing.Size(215, 170)
        Me.ProfPropRightPanel.TabIndex = 31
        '
        'pnlDcomentProfiles
        '
        Me.pnlDcomentProfiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDcomentProfiles.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDcomentProfiles.Appearance.Options.UseBackColor = True
        Me.pnlDcomentProfiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDcomentProfiles.Controls.Add(Me.cmdEditProfile)
        Me.pnlDcomentProfiles.Controls.Add(Me.cmdProfile)
        Me.pnlDcomentProfiles.Location = New System.Drawing.Point(179, 0)
        Me.pnlDcomentProfiles.Name = "pnlDcomentProfiles"
        Me.pnlDcomentProfiles.Size = New System.Drawing.Size(40, 20)
        Me.pnlDcomentProfiles.TabIndex = 29
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.AllowFocus = False
        Me.cmdEditProfile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditProfile.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.cmdEditProfile.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdEditProfile.Appearance.Options.UseBackColor = True
        Me.cmdEditProfile.Appearance.Options.UseFont = True
        Me.cmdEditProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdEditProfile.Image = CType(resources.GetObject("cmdEditProfile.Image"), System.Drawing.Image)
        Me.cmdEditProfile.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdEditProfile.Location = New System.Drawing.Point(2, 2)
        Me.cmdEditProfile.Name = "cmdEditProfile"
        Me.cmdEditProfile.Size = New System.Drawing.Size(16, 16)
        Me.cmdEditProfile.TabIndex = 32
        Me.cmdEditProfile.ToolTip = "Edit Profile"
        '
        'cmdProfile
        '
        Me.cmdProfile.AllowFocus = False
        Me.cmdProfile.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdProfile.Appearance.Options.UseFont = True
        Me.cmdProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdProfile.Image = CType(resources.GetObject("cmdProfile.Image"), System.Drawing.Image)
        Me.cmdProfile.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdProfile.Location = New System.Drawing.Point(20, 2)
        Me.cmdProfile.Name = "cmdProfile"
        Me.cmdProfile.Size = New System.Drawing.Size(16, 16)
        Me.cmdProfile.TabIndex = 31
        Me.cmdProfile.ToolTip = "Close"
        '
        'pnlTask
        '
        Me.pnlTask.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTask.Controls.Add(Me.grpTasks)
        Me.pnlTask.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTask.Location = New System.Drawing.Point(0, 382)
        Me.pnlTask.Name = "pnlTask"
        Me.pnlTask.Size = New System.Drawing.Size(219, 149)
        Me.pnlTask.TabIndex = 1
        '
        'grpTasks
        '
        Me.grpTasks.Appearance.Options.UseTextOptions = True
        Me.grpTasks.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.grpTasks.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.grpTasks.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.grpTasks.AppearanceCaption.Options.UseFont = True
        Me.grpTasks.Controls.Add(Me.pnlDocumentTasks)
        Me.grpTasks.Controls.Add(Me.gdTasks)
        Me.grpTasks.Controls.Add(Me.pnlTaskIcon)
        Me.grpTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpTasks.Location = New System.Drawing.Point(0, 0)
        Me.grpTasks.Name = "grpTasks"
        Me.grpTasks.Size = New System.Drawing.Size(219, 149)
        Me.grpTasks.TabIndex = 2
        Me.grpTasks.Text = "Document Tasks"
        '
        'pnlDocumentTasks
        '
        Me.pnlDocumentTasks.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDocumentTasks.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDocumentTasks.Appearance.Options.UseBackColor = True
        Me.pnlDocumentTasks.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocumentTasks.Controls.Add(Me.lblTaskClose)
        Me.pnlDocumentTasks.Controls.Add(Me.cmdTask)
        Me.pnlDocumentTasks.Location = New System.Drawing.Point(199, 1)
        Me.pnlDocumentTasks.Name = "pnlDocumentTasks"
        Me.pnlDocumentTasks.Size = New System.Drawing.Size(18, 18)
        Me.pnlDocumentTasks.TabIndex = 29
        '
        'lblTaskClose
        '
        Me.lblTaskClose.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTaskClose.Appearance.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaskClose.Appearance.Options.UseBackColor = True
        Me.lblTaskClose.Appearance.Options.UseFont = True
        Me.lblTaskClose.Appearance.Options.UseTextOptions = True
        Me.lblTaskClose.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblTaskClose.Location = New System.Drawing.Point(40, 0)
        Me.lblTaskClose.Name = "lblTaskClose"
        Me.lblTaskClose.Size = New System.Drawing.Size(8, 11)
        Me.lblTaskClose.TabIndex = 4
        Me.lblTaskClose.Text = "x"
        Me.lblTaskClose.Visible = False
        '
        'cmdTask
        '
        Me.cmdTask.AllowFocus = False
        Me.cmdTask.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTask.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdTask.Appearance.Options.UseFont = True
        Me.cmdTask.Appearance.Options.UseForeColor = True
        Me.cmdTask.Appearance.Options.UseTextOptions = True
        Me.cmdTask.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTask.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdTask.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdTask.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdTask.Image = CType(resources.GetObject("cmdTask.Image"), System.Drawing.Image)
        Me.cmdTask.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdTask.Location = New System.Drawing.Point(0, 1)
        Me.cmdTask.Name = "cmdTask"
        Me.cmdTask.Size = New System.Drawing.Size(16, 16)
        Me.cmdTask.TabIndex = 5
        Me.cmdTask.ToolTip = "Close"
        '
        'gdTasks
        '
        Me.gdTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdTasks.Location = New System.Drawing.Point(2, 47)
        Me.gdTasks.MainView = Me.gvTasks
        Me.gdTasks.Name = "gdTasks"
        Me.gdTasks.Size = New System.Drawing.Size(215, 100)
        Me.gdTasks.TabIndex = 1
        Me.gdTasks.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTasks})
        '
        'gvTasks
        '
        Me.gvTasks.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvTasks.GridControl = Me.gdTasks
        Me.gvTasks.Name = "gvTasks"
        Me.gvTasks.OptionsBehavior.Editable = False
        Me.gvTasks.OptionsView.ShowColumnHeaders = False
        Me.gvTasks.OptionsView.ShowGroupPanel = False
        Me.gvTasks.OptionsView.ShowIndicator = False
        '
        'pnlTaskIcon
        '
        Me.pnlTaskIcon.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTaskIcon.Controls.Add(Me.picMarkDone)
        Me.pnlTaskIcon.Controls.Add(Me.picDeleteTask)
        Me.pnlTaskIcon.Controls.Add(Me.picEditTask)
        Me.pnlTaskIcon.Controls.Add(Me.picNewTask)
        Me.pnlTaskIcon.Controls.Add(Me.picTaskPriority)
        Me.pnlTaskIcon.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTaskIcon.Location = New System.Drawing.Point(2, 25)
        Me.pnlTaskIcon.Name = "pnlTaskIcon"
        Me.pnlTaskIcon.Size = New System.Drawing.Size(215, 22)
        Me.pnlTaskIcon.TabIndex = 2
        '
        'picMarkDone
        '
        Me.picMarkDone.EditValue = CType(resources.GetObject("picMarkDone.EditValue"), Object)
        Me.picMarkDone.Location = New System.Drawing.Point(100, 2)
        Me.picMarkDone.Name = "picMarkDone"
        Me.picMarkDone.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picMarkDone.Properties.Appearance.Options.UseBackColor = True
        Me.picMarkDone.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picMarkDone.Properties.ShowMenu = False
        Me.picMarkDone.Size = New System.Drawing.Size(18, 18)
        Me.picMarkDone.TabIndex = 9
        Me.picMarkDone.ToolTip = "Mark Completed"
        '
        'picDeleteTask
        '
        Me.picDeleteTask.EditValue = CType(resources.GetObject("picDeleteTask.EditValue"), Object)
        Me.picDeleteTask.Location = New System.Drawing.Point(52, 2)
        Me.picDeleteTask.Name = "picDeleteTask"
        Me.picDeleteTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picDeleteTask.Properties.Appearance.Options.UseBackColor = True
        Me.picDeleteTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picDeleteTask.Properties.ShowMenu = False
        Me.picDeleteTask.Size = New System.Drawing.Size(18, 18)
        Me.picDeleteTask.TabIndex = 7
        Me.picDeleteTask.ToolTip = "Delete Task"
        '
        'picEditTask
        '
        Me.picEditTask.EditValue = CType(resources.GetObject("picEditTask.EditValue"), Object)
    End Sub

End Class
End Namespace
