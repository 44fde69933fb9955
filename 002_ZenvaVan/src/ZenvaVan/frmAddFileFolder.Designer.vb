Namespace ZenvaVan
Partial Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddFileFolder))
        Me.gcsource = New DevExpress.XtraEditors.GroupControl()
        Me.chkOCR = New DevExpress.XtraEditors.CheckEdit()
        Me.barViewer = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.bbiRotateLeft = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiRotateRight = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiZoonIn = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiZoomOut = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiAutoZoom = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiFitToScreen = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPan = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiWheel = New DevExpress.XtraBars.BarSubItem()
        Me.bbiPageChanging = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPageScrolling = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiZoomChanging = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiFirstPage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPreviousPage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiNextPage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiLastPage = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.imgViewer = New DevExpress.Utils.ImageCollection(Me.components)
        Me.popRename = New DevExpress.XtraBars.BarButtonItem()
        Me.popRemove = New DevExpress.XtraBars.BarButtonItem()
        Me.txtVersionNote = New DevExpress.XtraEditors.TextEdit()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdImport = New DevExpress.XtraEditors.SimpleButton()
        Me.chkOriSystem = New DevExpress.XtraEditors.CheckEdit()
        Me.chkImportDelete = New DevExpress.XtraEditors.CheckEdit()
        Me.trvAdd = New DevExpress.XtraTreeList.TreeList()
        Me.Name_Tree = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Path = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Dir = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.FileFolder = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.toolTipsAddTree = New DevExpress.Utils.ToolTipController(Me.components)
        Me.grpProfProp = New DevExpress.XtraEditors.GroupControl()
        Me.btnApplytoSubFolders = New DevExpress.XtraEditors.SimpleButton()
        Me.lblSection = New DevExpress.XtraEditors.LabelControl()
        Me.btnApply = New DevExpress.XtraEditors.SimpleButton()
        Me.lkupSection = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblDescription = New DevExpress.XtraEditors.LabelControl()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.gcpp = New DevExpress.XtraEditors.GroupControl()
        Me.PropProf = New ZenvaVan.ProfileProperties()
        Me.pnlView = New DevExpress.XtraEditors.PanelControl()
        Me.gdThumpnailViewer = New GdPicture.GdViewer()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlTree = New DevExpress.XtraEditors.PanelControl()
        Me.lblTreeBottomLine = New DevExpress.XtraEditors.LabelControl()
        Me.lblTreeTopLine = New DevExpress.XtraEditors.LabelControl()
        Me.pnlTreeBottom = New DevExpress.XtraEditors.PanelControl()
        Me.lblCount = New DevExpress.XtraEditors.LabelControl()
        Me.pnlTreeTop = New DevExpress.XtraEditors.PanelControl()
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.PopupRename = New DevExpress.XtraBars.PopupMenu(Me.components)
        CType(Me.gcsource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcsource.SuspendLayout()
        CType(Me.chkOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOriSystem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfProp.SuspendLayout()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcpp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcpp.SuspendLayout()
        CType(Me.pnlView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlView.SuspendLayout()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.pnlTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTree.SuspendLayout()
        CType(Me.pnlTreeBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeBottom.SuspendLayout()
        CType(Me.pnlTreeTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeTop.SuspendLayout()
        CType(Me.PopupRename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcsource
        '
        Me.gcsource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcsource.Controls.Add(Me.chkOCR)
        Me.gcsource.Controls.Add(Me.txtVersionNote)
        Me.gcsource.Controls.Add(Me.cmdCancel)
        Me.gcsource.Controls.Add(Me.cmdImport)
        Me.gcsource.Controls.Add(Me.chkOriSystem)
        Me.gcsource.Controls.Add(Me.chkImportDelete)
        Me.gcsource.Location = New System.Drawing.Point(208, 437)
        Me.gcsource.Name = "gcsource"
        Me.gcsource.ShowCaption = False
        Me.gcsource.Size = New System.Drawing.Size(620, 62)
        Me.gcsource.TabIndex = 19
        '
        'chkOCR
        '
        Me.chkOCR.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkOCR.EditValue = 1
        Me.chkOCR.Enabled = False
        Me.chkOCR.Location = New System.Drawing.Point(391, 11)
        Me.chkOCR.MenuManager = Me.barViewer
        Me.chkOCR.Name = "chkOCR"
        Me.chkOCR.Properties.Caption = "OCR and create a searchable PDF"
        Me.chkOCR.Properties.ValueChecked = 1
        Me.chkOCR.Properties.ValueGrayed = 0
        Me.chkOCR.Properties.ValueUnchecked = 0
        Me.chkOCR.Size = New System.Drawing.Size(192, 19)
        Me.chkOCR.TabIndex = 20
        Me.chkOCR.Visible = False
        '
        'barViewer
        '
        Me.barViewer.AllowCustomization = False
        Me.barViewer.AllowQuickCustomization = False
        Me.barViewer.AllowShowToolbarsPopup = False
        Me.barViewer.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.barViewer.DockControls.Add(Me.barDockControlTop)
        Me.barViewer.DockControls.Add(Me.barDockControlBottom)
        Me.barViewer.DockControls.Add(Me.barDockControlLeft)
        Me.barViewer.DockControls.Add(Me.barDockControlRight)
        Me.barViewer.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.barViewer.Form = Me
        Me.barViewer.Images = Me.imgViewer
        Me.barViewer.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiRotateLeft, Me.bbiRotateRight, Me.bbiZoonIn, Me.bbiZoomOut, Me.bbiAutoZoom, Me.bbiFitToScreen, Me.bbiPan, Me.bbiFirstPage, Me.bbiNextPage, Me.bbiPreviousPage, Me.bbiLastPage, Me.bbiWheel, Me.bbiPageChanging, Me.bbiPageScrolling, Me.bbiZoomChanging, Me.popRename, Me.popRemove})
        Me.barViewer.MainMenu = Me.Bar2
        Me.barViewer.MaxItemId = 20
        '
        'Bar2
        '
        Me.Bar2.BarItemHorzIndent = 4
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar2.FloatLocation = New System.Drawing.Point(594, 466)
        Me.Bar2.FloatSize = New System.Drawing.Size(344, 26)
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRotateLeft), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRotateRight), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiZoonIn), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiZoomOut), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAutoZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiFitToScreen), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPan), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.bbiWheel, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiFirstPage), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPreviousPage), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNextPage), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiLastPage)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar2.Text = "Main menu"
        '
        'bbiRotateLeft
        '
        Me.bbiRotateLeft.Caption = "Rotate Left"
        Me.bbiRotateLeft.Hint = "Rotate Left"
        Me.bbiRotateLeft.Id = 1
        Me.bbiRotateLeft.ImageIndex = 4
        Me.bbiRotateLeft.Name = "bbiRotateLeft"
        '
        'bbiRotateRight
        '
        Me.bbiRotateRight.Caption = "Rotate Right"
        Me.bbiRotateRight.Hint = "Rotate Right"
        Me.bbiRotateRight.Id = 2
        Me.bbiRotateRight.ImageIndex = 5
        Me.bbiRotateRight.Name = "bbiRotateRight"
        '
        'bbiZoonIn
        '
        Me.bbiZoonIn.Caption = "Zoom In"
        Me.bbiZoonIn.Hint = "Zoom In"
        Me.bbiZoonIn.Id = 3
        Me.bbiZoonIn.ImageIndex = 6
        Me.bbiZoonIn.Name = "bbiZoonIn"
        '
        'bbiZoomOut
        '
        Me.bbiZoomOut.Caption = "Zoom Out"
        Me.bbiZoomOut.Hint = "Zoom Out"
        Me.bbiZoomOut.Id = 4
        Me.bbiZoomOut.ImageIndex = 7
        Me.bbiZoomOut.Name = "bbiZoomOut"
        '
        'bbiAutoZoom
        '
        Me.bbiAutoZoom.Caption = "Selection Zoom "
        Me.bbiAutoZoom.Hint = "Selection Zoom"
        Me.bbiAutoZoom.Id = 5
        Me.bbiAutoZoom.ImageIndex = 9
        Me.bbiAutoZoom.Name = "bbiAutoZoom"
        '
        'bbiFitToScreen
        '
        Me.bbiFitToScreen.Caption = "Fit to Screen"
        Me.bbiFitToScreen.Hint = "Fit to Screen"
        Me.bbiFitToScreen.Id = 6
        Me.bbiFitToScreen.ImageIndex = 8
        Me.bbiFitToScreen.Name = "bbiFitToScreen"
        '
        'bbiPan
        '
        Me.bbiPan.Caption = "Pan"
        Me.bbiPan.Hint = "Pan"
        Me.bbiPan.Id = 7
        Me.bbiPan.ImageIndex = 10
        Me.bbiPan.Name = "bbiPan"
        '
        'bbiWheel
        '
        Me.bbiWheel.Hint = "Mouse Wheel Mode"
        Me.bbiWheel.Id = 12
        Me.bbiWheel.ImageIndex = 13
        Me.bbiWheel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPageChanging), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPageScrolling), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiZoomChanging)})
        Me.bbiWheel.Name = "bbiWheel"
        '
        'bbiPageChanging
        '
        Me.bbiPageChanging.Caption = "Page Changing"
        Me.bbiPageChanging.Id = 13
        Me.bbiPageChanging.Name = "bbiPageChanging"
        '
        'bbiPageScrolling
        '
        Me.bbiPageScrolling.Caption = "Page Scrolling"
        Me.bbiPageScrolling.Id = 14
        Me.bbiPageScrolling.Name = "bbiPageScrolling"
        '
        'bbiZoomChanging
        '
        Me.bbiZoomChanging.Caption = "Zoom Changing"
        Me.bbiZoomChanging.Id = 15
        Me.bbiZoomChanging.Name = "bbiZoomChanging"
        '
        'bbiFirstPage
        '
        Me.bbiFirstPage.Caption = "First Page"
        Me.bbiFirstPage.Hint = "First Page"
        Me.bbiFirstPage.Id = 8
        Me.bbiFirstPage.ImageIndex = 0
        Me.bbiFirstPage.Name = "bbiFirstPage"
        '
        'bbiPreviousPage
        '
        Me.bbiPreviousPage.Caption = "Previous Page"
        Me.bbiPreviousPage.Hint = "Previous Page"
        Me.bbiPreviousPage.Id = 10
        Me.bbiPreviousPage.ImageIndex = 3
        Me.bbiPreviousPage.Name = "bbiPreviousPage"
        '
        'bbiNextPage
        '
        Me.bbiNextPage.Caption = "Next Page"
        Me.bbiNextPage.Hint = "Next Page"
        Me.bbiNextPage.Id = 9
        Me.bbiNextPage.ImageIndex = 2
        Me.bbiNextPage.Name = "bbiNextPage"
        '
        'bbiLastPage
        '
        Me.bbiLastPage.Caption = "Last Page"
        Me.bbiLastPage.Hint = "Last Page"
        Me.bbiLastPage.Id = 11
        Me.bbiLastPage.ImageIndex = 1
        Me.bbiLastPage.Name = "bbiLastPage"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.AutoSize = True
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(2, 395)
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(322, 26)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'imgViewer
        '
        Me.imgViewer.ImageStream = CType(resources.GetObject("imgViewer.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgViewer.Images.SetKeyName(0, "FirstPage.png")
        Me.imgViewer.Images.SetKeyName(1, "LastPage.png")
        Me.imgViewer.Images.SetKeyName(2, "NextPage.png")
        Me.imgViewer.Images.SetKeyName(3, "Previous.png")
        Me.imgViewer.Images.SetKeyName(4, "rotate_left.png")
        Me.imgViewer.Images.SetKeyName(5, "rotate_right.png")
        Me.imgViewer.Images.SetKeyName(6, "zoom-1.png")
        Me.imgViewer.Images.SetKeyName(7, "zoom-2.png")
        Me.imgViewer.Images.SetKeyName(8, "Actual_Size_1.png")
        Me.imgViewer.Images.SetKeyName(9, "rubber_bandZoom.png")
        Me.imgViewer.Images.SetKeyName(10, "icon_pan.png")
        Me.imgViewer.Images.SetKeyName(11, "Delete.png")
        Me.imgViewer.Images.SetKeyName(12, "Scan_And_Insert_Pages (2).png")
        Me.imgViewer.Images.SetKeyName(13, "mouse-wheel.png")
        '
        'popRename
        '
        Me.popRename.Caption = "Rename"
        Me.popRename.Id = 18
        Me.popRename.Name = "popRename"
        '
        'popRemove
        '
        Me.popRemove.Caption = "Remove"
        Me.popRemove.Id = 19
        Me.popRemove.Name = "popRemove"
        '
        'txtVersionNote
        '
        Me.txtVersionNote.EditValue = "Original file"
        Me.txtVersionNote.Location = New System.Drawing.Point(316, 10)
        Me.txtVersionNote.Name = "txtVersionNote"
        Me.txtVersionNote.Properties.MaxLength = 249
        Me.txtVersionNote.Size = New System.Drawing.Size(69, 20)
        Me.txtVersionNote.TabIndex = 39
        Me.txtVersionNote.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(542, 35)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 36
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.Location = New System.Drawing.Point(462, 35)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(73, 21)
        Me.cmdImport.TabIndex = 35
        Me.cmdImport.Text = "&Import"
        '
        'chkOriSystem
        '
        Me.chkOriSystem.Location = New System.Drawing.Point(5, 33)
        Me.chkOriSystem.Name = "chkOriSystem"
        Me.chkOriSystem.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOriSystem.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOriSystem.Properties.AutoHeight = False
        Me.chkOriSystem.Properties.Caption = "Keep original system created date for imported items"
        Me.chkOriSystem.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.chkOriSystem.Size = New System.Drawing.Size(296, 17)
        Me.chkOriSystem.TabIndex = 5
        '
        'chkImportDelete
        '
        Me.chkImportDelete.Location = New System.Drawing.Point(5, 5)
        Me.chkImportDelete.Name = "chkImportDelete"
        Me.chkImportDelete.Properties.Appearance.Options.UseTextOptions = True
        Me.chkImportDelete.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkImportDelete.Properties.AutoHeight = False
        Me.chkImportDelete.Properties.Caption = "Delete source files and folders after successful import "
        Me.chkImportDelete.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.chkImportDelete.Size = New System.Drawing.Size(380, 25)
        Me.chkImportDelete.TabIndex = 4
        '
        'trvAdd
        '
        Me.trvAdd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.trvAdd.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Name_Tree, Me.Path, Me.Dir, Me.FileFolder})
        Me.trvAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvAdd.Location = New System.Drawing.Point(2, 28)
        Me.trvAdd.Name = "trvAdd"
        Me.trvAdd.OptionsBehavior.Editable = False
        Me.trvAdd.OptionsSelection.InvertSelection = True
        Me.trvAdd.OptionsView.ShowColumns = False
        Me.trvAdd.OptionsView.ShowHorzLines = False
        Me.trvAdd.OptionsView.ShowIndicator = False
        Me.trvAdd.OptionsView.ShowVertLines = False
        Me.trvAdd.Size = New System.Drawing.Size(189, 462)
        Me.trvAdd.TabIndex = 18
        Me.trvAdd.ToolTipController = Me.toolTipsAddTree
        '
        'Name_Tree
        '
        Me.Name_Tree.Caption = "Name"
        Me.Name_Tree.FieldName = "Name"
        Me.Name_Tree.Name = "Name_Tree"
        Me.Name_Tree.OptionsColumn.AllowEdit = False
        Me.Name_Tree.OptionsColumn.AllowMove = False
        Me.Name_Tree.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.Name_Tree.OptionsColumn.AllowSize = False
        Me.Name_Tree.OptionsColumn.AllowSort = False
        Me.Name_Tree.SummaryFooter = DevExpress.XtraTreeList.SummaryItemType.Count
        Me.Name_Tree.Visible = True
        Me.Name_Tree.VisibleIndex = 0
        '
        'Path
        '
        Me.Path.Caption = "Path"
        Me.Path.FieldName = "Path"
        Me.Path.Name = "Path"
        '
        'Dir
        '
        Me.Dir.Caption = "Dir"
        Me.Dir.FieldName = "Dir"
        Me.Dir.Name = "Dir"
        '
        'FileFolder
        '
        Me.FileFolder.Caption = "FileFolder"
        Me.FileFolder.FieldName = "FileFolder"
        Me.FileFolder.Name = "FileFolder"
        '
        'grpProfProp
        '
        Me.grpProfProp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpProfProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.grpProfProp.Controls.Add(Me.btnApplytoSubFolders)
        Me.grpProfProp.Controls.Add(Me.lblSection)
        Me.grpProfProp.Controls.Add(Me.btnApply)
        Me.grpProfProp.Controls.Add(Me.lkupSection)
        Me.grpProfProp.Controls.Add(Me.lblDescription)
        Me.grpProfProp.Controls.Add(Me.txtDesc)
        Me.grpProfProp.Controls.Add(Me.gcpp)
        Me.grpProfProp.Location = New System.Drawing.Point(208, 7)
        Me.grpProfProp.Name = "grpProfProp"
        Me.grpProfProp.ShowCaption = False
        Me.grpProfProp.Size = New System.Drawing.Size(288, 423)
        Me.grpProfProp.TabIndex = 22
        Me.grpProfProp.Text = "Profile Property"
        '
        'btnApplytoSubFolders
        '
        Me.btnApplytoSubFolders.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnApplytoSubFolders.Location = New System.Drawing.Point(44, 393)
        Me.btnApplytoSubFolders.Name = "btnApplytoSubFolders"
        Me.btnApplytoSubFolders.Size = New System.Drawing.Size(110, 21)
        Me.btnApplytoSubFolders.TabIndex = 19
        Me.btnApplytoSubFolders.Text = "Apply to Subfolders"
        Me.btnApplytoSubFolders.ToolTip = "Apply above settings to subfolders and files of the selected folder"
        '
        'lblSection
        '
        Me.lblSection.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblSection.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblSection.Appearance.Options.UseBackColor = True
        Me.lblSection.Location = New System.Drawing.Point(4, 365)
        Me.lblSection.Name = "lblSection"
        Me.lblSection.Size = New System.Drawing.Size(39, 13)
        Me.lblSection.TabIndex = 12
        Me.lblSection.Text = "Section:"
        '
        'btnApply
        '
        Me.btnApply.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnApply.Location = New System.Drawing.Point(157, 393)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(122, 21)
        Me.btnApply.TabIndex = 15
        Me.btnApply.Text = "Apply To All Imports"
        Me.btnApply.ToolTip = "Apply above settings to all files and folders being imported"
        '
        'lkupSection
        '
        Me.lkupSection.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lkupSection.Location = New System.Drawing.Point(67, 361)
        Me.lkupSection.Name = "lkupSection"
        Me.lkupSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupSection.Properties.MaxLength = 50
        Me.lkupSection.Properties.NullText = ""
        Me.lkupSection.Properties.ShowFooter = False
        Me.lkupSection.Properties.ShowHeader = False
        Me.lkupSection.Properties.ValidateOnEnterKey = True
        Me.lkupSection.Size = New System.Drawing.Size(160, 20)
        Me.lkupSection.TabIndex = 11
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblDescription.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Appearance.Options.UseBackColor = True
        Me.lblDescription.Appearance.Options.UseTextOptions = True
        Me.lblDescription.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblDescription.Location = New System.Drawing.Point(4, 339)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(57, 13)
        Me.lblDescription.TabIndex = 7
        Me.lblDescription.Text = "Description:"
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(67, 335)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 249
        Me.txtDesc.Size = New System.Drawing.Size(212, 20)
        Me.txtDesc.TabIndex = 1
        '
        'gcpp
        '
        Me.gcpp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gcpp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gcpp.Controls.Add(Me.PropProf)
        Me.gcpp.Location = New System.Drawing.Point(6, 5)
        Me.gcpp.Name = "gcpp"
        Me.gcpp.ShowCaption = False
        Me.gcpp.Size = New System.Drawing.Size(275, 320)
        Me.gcpp.TabIndex = 14
        Me.gcpp.Text = "GroupControl2"
        '
        'PropProf
        '
        Me.PropProf.AllowEdit = False
        Me.PropProf.blnFoldrProf = False
        Me.PropProf.Default_ProfileID = ""
        Me.PropProf.Desc = Nothing
        Me.PropProf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropProf.FileName = Nothing
        Me.PropProf.FilenamePath = Nothing
        Me.PropProf.FolderPath = Nothing
        Me.PropProf.GridBorerStyle = False
        Me.PropProf.Location = New System.Drawing.Point(0, 0)
        Me.PropProf.Name = "PropProf"
        Me.PropProf.OCR = 0
        Me.PropProf.ProfileId = ""
        Me.PropProf.RightPanelProfile = False
        Me.PropProf.Sectionid = Nothing
        Me.PropProf.Show_lkpProfile = True
        Me.PropProf.Size = New System.Drawing.Size(275, 320)
        Me.PropProf.TabIndex = 0
        '
        'pnlView
        '
        Me.pnlView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlView.Controls.Add(Me.gdThumpnailViewer)
        Me.pnlView.Controls.Add(Me.StandaloneBarDockControl1)
        Me.pnlView.Location = New System.Drawing.Point(504, 7)
        Me.pnlView.Name = "pnlView"
        Me.pnlView.Size = New System.Drawing.Size(326, 423)
        Me.pnlView.TabIndex = 34
        '
        'gdThumpnailViewer
        '
        Me.gdThumpnailViewer.AllowDrop = True
        Me.gdThumpnailViewer.AnimateGIF = False
        Me.gdThumpnailViewer.BackColor = System.Drawing.Color.Silver
        Me.gdThumpnailViewer.BackgroundImage = Nothing
        Me.gdThumpnailViewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.gdThumpnailViewer.ContinuousViewMode = True
        Me.gdThumpnailViewer.Cursor = System.Windows.Forms.Cursors.Default
        Me.gdThumpnailViewer.DisplayQuality = GdPicture.DisplayQuality.High
        Me.gdThumpnailViewer.DisplayQualityAuto = False
        Me.gdThumpnailViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdThumpnailViewer.DocumentAlignment = GdPicture.ViewerDocumentAlignment.Top
        Me.gdThumpnailViewer.DocumentPosition = GdPicture.ViewerDocumentPosition.Top
        Me.gdThumpnailViewer.EnableMenu = True
        Me.gdThumpnailViewer.EnableMouseWheel = True
        Me.gdThumpnailViewer.ForceScrollBars = False
        Me.gdThumpnailViewer.ForceTemporaryModeForImage = False
        Me.gdThumpnailViewer.ForceTemporaryModeForPDF = False
        Me.gdThumpnailViewer.ForeColor = System.Drawing.Color.Black
        Me.gdThumpnailViewer.Gamma = 1.0!
        Me.gdThumpnailViewer.IgnoreDocumentResolution = False
        Me.gdThumpnailViewer.KeepDocumentPosition = False
        Me.gdThumpnailViewer.Location = New System.Drawing.Point(2, 2)
        Me.gdThumpnailViewer.LockViewer = False
        Me.gdThumpnailViewer.MouseButtonForMouseMode = GdPicture.MouseButton.Left
        Me.gdThumpnailViewer.MouseMode = GdPicture.ViewerMouseMode.Zoom
        Me.gdThumpnailViewer.MouseWheelMode = GdPicture.ViewerMouseWheelMode.Zoom
        Me.gdThumpnailViewer.Name = "gdThumpnailViewer"
        Me.gdThumpnailViewer.OptimizeDrawingSpeed = False
        Me.gdThumpnailViewer.PdfDisplayFormField = True
        Me.gdThumpnailViewer.PdfEnableLinks = True
        Me.gdThumpnailViewer.PDFShowDialogForPassword = True
        Me.gdThumpnailViewer.RectBorderColor = System.Drawing.Color.Black
        Me.gdThumpnailViewer.RectBorderSize = 1
        Me.gdThumpnailViewer.RectIsEditable = True
        Me.gdThumpnailViewer.RegionsAreEditable = True
        Me.gdThumpnailViewer.ScrollBars = True
        Me.gdThumpnailViewer.ScrollLargeChange = CType(50, Short)
        Me.gdThumpnailViewer.ScrollSmallChange = CType(1, Short)
        Me.gdThumpnailViewer.SilentMode = False
        Me.gdThumpnailViewer.Size = New System.Drawing.Size(322, 393)
        Me.gdThumpnailViewer.TabIndex = 0
        Me.gdThumpnailViewer.Zoom = 0.001R
        Me.gdThumpnailViewer.ZoomCenterAtMousePosition = False
        Me.gdThumpnailViewer.ZoomMode = GdPicture.ViewerZoomMode.ZoomB2P
        Me.gdThumpnailViewer.ZoomStep = 25
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlTree)
        Me.pnlMain.Controls.Add(Me.pnlView)
        Me.pnlMain.Controls.Add(Me.grpProfProp)
        Me.pnlMain.Controls.Add(Me.gcsource)
        Me.pnlMain.Controls.Add(Me.barDockControlLeft)
        Me.pnlMain.Controls.Add(Me.barDockControlRight)
        Me.pnlMain.Controls.Add(Me.barDockControlBottom)
        Me.pnlMain.Controls.Add(Me.barDockControlTop)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(5, 5)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlMain.Size = New System.Drawing.Size(839, 506)
        Me.pnlMain.TabIndex = 42
        '
        'pnlTree
        '
        Me.pnlTree.Controls.Add(Me.lblTreeBottomLine)
        Me.pnlTree.Controls.Add(Me.lblTreeTopLine)
        Me.pnlTree.Controls.Add(Me.pnlTreeBottom)
        Me.pnlTree.Controls.Add(Me.trvAdd)
        Me.pnlTree.Controls.Add(Me.pnlTreeTop)
        Me.pnlTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlTree.Location = New System.Drawing.Point(7, 7)
        Me.pnlTree.Name = "pnlTree"
        Me.pnlTree.Size = New System.Drawing.Size(193, 492)
        Me.pnlTree.TabIndex = 42
        '
        'lblTreeBottomLine
        '
        Me.lblTreeBottomLine.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblTreeBottomLine.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblTreeBottomLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblTreeBottomLine.Location = New System.Drawing.Point(2, 469)
        Me.lblTreeBottomLine.Name = "lblTreeBottomLine"
        Me.lblTreeBottomLine.Size = New System.Drawing.Size(189, 1)
        Me.lblTreeBottomLine.TabIndex = 49
        '
        'lblTreeTopLine
        '
        Me.lblTreeTopLine.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblTreeTopLine.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblTreeTopLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTreeTopLine.Location = New System.Drawing.Point(2, 28)
        Me.lblTreeTopLine.Name = "lblTreeTopLine"
        Me.lblTreeTopLine.Size = New System.Drawing.Size(189, 1)
        Me.lblTreeTopLine.TabIndex = 48
        '
        'pnlTreeBottom
        '
        Me.pnlTreeBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTreeBottom.Controls.Add(Me.lblCount)
        Me.pnlTreeBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTreeBottom.Location = New System.Drawing.Point(2, 470)
        Me.pnlTreeBottom.Name = "pnlTreeBottom"
        Me.pnlTreeBottom.Size = New System.Drawing.Size(189, 20)
        Me.pnlTreeBottom.TabIndex = 47
        '
        'lblCount
        '
        Me.lblCount.Appearance.Options.UseTextOptions = True
        Me.lblCount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblCount.Location = New System.Drawing.Point(5, 3)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(29, 13)
        Me.lblCount.TabIndex = 38
        Me.lblCount.Text = "Count"
        '
        'pnlTreeTop
        '
        Me.pnlTreeTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTreeTop.Controls.Add(Me.btnAdd)
        Me.pnlTreeTop.Controls.Add(Me.btnRemove)
        Me.pnlTreeTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTreeTop.Location = New System.Drawing.Point(2, 2)
        Me.pnlTreeTop.Name = "pnlTreeTop"
        Me.pnlTreeTop.Size = New System.Drawing.Size(189, 26)
        Me.pnlTreeTop.TabIndex = 46
        '
        'btnAdd
        '
        Me.btnAdd.Appearance.Options.UseTextOptions = True
        Me.btnAdd.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAdd.Image = CType(resources.GetObject("btnAdd.Image"), System.Drawing.Image)
        Me.btnAdd.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnAdd.Location = New System.Drawing.Point(5, 3)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(70, 18)
        Me.btnAdd.TabIndex = 44
        Me.btnAdd.Text = "Add..."
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Appearance.Options.UseTextOptions = True
        Me.btnRemove.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnRemove.ImageIndex = 11
        Me.btnRemove.ImageList = Me.imgViewer
        Me.btnRemove.Location = New System.Drawing.Point(83, 3)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(70, 18)
        Me.btnRemove.TabIndex = 43
        Me.btnRemove.Text = "&Remove"
        '
        'PopupRename
        '
        Me.PopupRename.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popRename), New DevExpress.XtraBars.LinkPersistInfo(Me.popRemove)})
        Me.PopupRename.Manager = Me.barViewer
        Me.PopupRename.Name = "PopupRename"
        '
        'frmAddFileFolder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(849, 516)
        Me.Controls.Add(Me.pnlMain)
        Me.Name = "frmAddFileFolder"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "               "
        CType(Me.gcsource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcsource.ResumeLayout(False)
        CType(Me.chkOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOriSystem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trvAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfProp.ResumeLayout(False)
        Me.grpProfProp.PerformLayout()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcpp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcpp.ResumeLayout(False)
        CType(Me.pnlView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlView.ResumeLayout(False)
        Me.pnlView.PerformLayout()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.pnlTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTree.ResumeLayout(False)
        CType(Me.pnlTreeBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTreeBottom.ResumeLayout(False)
        Me.pnlTreeBottom.PerformLayout()
        CType(Me.pnlTreeTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTreeTop.ResumeLayout(False)
        CType(Me.PopupRename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
