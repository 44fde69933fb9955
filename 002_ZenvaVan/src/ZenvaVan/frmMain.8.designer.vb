Namespace ZenvaVan
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New Global.System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Me.rpicmbSortBy.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.rpicmbSortBy.Appearance.Options.UseBackColor = True
        Me.rpicmbSortBy.Appearance.Options.UseBorderColor = True
        Me.rpicmbSortBy.AutoHeight = False
        Me.rpicmbSortBy.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        SerializableAppearanceObject1.BackColor = System.Drawing.Color.Transparent
        SerializableAppearanceObject1.BorderColor = System.Drawing.Color.Transparent
        SerializableAppearanceObject1.Options.UseBackColor = True
        SerializableAppearanceObject1.Options.UseBorderColor = True
        Me.rpicmbSortBy.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, True, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", "Combo", Nothing, True)})
        Me.rpicmbSortBy.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.rpicmbSortBy.Items.AddRange(New Object() {"Name Asc", "Name Desc", "Size Asc", "Size Desc", "Modified Date Asc", "Modified Date Desc", "Accessed Date Asc", "Accessed Date Desc", "Created Date Asc", "Created Date Desc"})
        Me.rpicmbSortBy.Name = "rpicmbSortBy"
        Me.rpicmbSortBy.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.Never
        Me.rpicmbSortBy.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.tbtncarouselmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.tbtncarouselmode.Caption = "Carousel mode"
        Me.tbtncarouselmode.Glyph = CType(resources.GetObject("tbtncarouselmode.Glyph"), System.Drawing.Image)
        Me.tbtncarouselmode.Hint = "Carousel mode"
        Me.tbtncarouselmode.Id = 225
        Me.tbtncarouselmode.Name = "tbtncarouselmode"
        Me.tbtnMultiColmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.tbtnMultiColmode.Glyph = CType(resources.GetObject("tbtnMultiColmode.Glyph"), System.Drawing.Image)
        Me.tbtnMultiColmode.Hint = "Multi Column Mode"
        Me.tbtnMultiColmode.Id = 224
        Me.tbtnMultiColmode.Name = "tbtnMultiColmode"
        Me.tbtnMultiColmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.tbtnMultiRowmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.tbtnMultiRowmode.Glyph = CType(resources.GetObject("tbtnMultiRowmode.Glyph"), System.Drawing.Image)
        Me.tbtnMultiRowmode.Hint = "Multi Row Mode"
        Me.tbtnMultiRowmode.Id = 226
        Me.tbtnMultiRowmode.Name = "tbtnMultiRowmode"
        Me.tbtnsingleCardmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.tbtnsingleCardmode.Glyph = CType(resources.GetObject("tbtnsingleCardmode.Glyph"), System.Drawing.Image)
        Me.tbtnsingleCardmode.Hint = "Single Card Mode"
        Me.tbtnsingleCardmode.Id = 227
        Me.tbtnsingleCardmode.Name = "tbtnsingleCardmode"
        Me.tbtnsingleCardmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.tbtnsingleColmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.tbtnsingleColmode.Glyph = CType(resources.GetObject("tbtnsingleColmode.Glyph"), System.Drawing.Image)
        Me.tbtnsingleColmode.Hint = "Single Column Mode"
        Me.tbtnsingleColmode.Id = 228
        Me.tbtnsingleColmode.Name = "tbtnsingleColmode"
        Me.tbtnsingleColmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.tbtnsingleRowdmode.Glyph = CType(resources.GetObject("tbtnsingleRowdmode.Glyph"), System.Drawing.Image)
        Me.tbtnsingleRowdmode.Hint = "Single Row Mode"
        Me.tbtnsingleRowdmode.Id = 231
        Me.tbtnsingleRowdmode.Name = "tbtnsingleRowdmode"
        Me.tbtnsingleRowdmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.tbZoomtbview.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.tbZoomtbview.Caption = "Zoom"
        Me.tbZoomtbview.Edit = Me.RepositoryItemZoomTrackBar1
        Me.tbZoomtbview.Id = 223
        Me.tbZoomtbview.Name = "tbZoomtbview"
        Me.tbZoomtbview.Width = 100
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 100
        Me.RepositoryItemZoomTrackBar1.Minimum = 50
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        Me.stdocbarmain.Dock = System.Windows.Forms.DockStyle.Top
        Me.stdocbarmain.Location = New System.Drawing.Point(0, 0)
        Me.stdocbarmain.Name = "stdocbarmain"
        Me.stdocbarmain.Size = New System.Drawing.Size(594, 28)
        Me.stdocbarmain.Text = "StandaloneBarDockControl1"
        Me.BarAndDockingController1.PropertiesBar.AllowLinkLighting = False
        Me.DockManager1.Controller = Me.BarAndDockingController1
        Me.DockManager1.Form = Me
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgMenu.Images.SetKeyName(2, "Copy.png")
        Me.imgMenu.Images.SetKeyName(3, "Cut_16b.png")
        Me.imgMenu.Images.SetKeyName(4, "Delete.png")
        Me.imgMenu.Images.SetKeyName(6, "properties.png")
        Me.imgMenu.Images.SetKeyName(7, "paste.png")
        Me.imgMenu.Images.SetKeyName(14, "routedoc1.png")
        Me.imgMenu.Images.SetKeyName(15, "scanner.png")
        Me.imgMenu.Images.SetKeyName(16, "zoom.png")
        Me.imgMenu.Images.SetKeyName(20, "new_16.png")
        Me.imgMenu.Images.SetKeyName(21, "recycle_16.png")
        Me.imgMenu.Images.SetKeyName(24, "CheckIn.png")
        Me.imgMenu.Images.SetKeyName(25, "checkOut.png")
        Me.imgMenu.Images.SetKeyName(26, "Undo_Check_Out2.png")
        Me.imgMenu.Images.SetKeyName(27, "refresh_16.png")
        Me.imgMenu.Images.SetKeyName(28, "flagplain.png")
        Me.imgMenu.Images.SetKeyName(29, "Audit_Trial1.png")
        Me.imgMenu.Images.SetKeyName(30, "versionHistory.png")
        Me.imgMenu.Images.SetKeyName(31, "File_Relation.png")
        Me.imgMenu.Images.SetKeyName(32, "auditTrial-3.png")
        Me.imgMenu.Images.SetKeyName(33, "versionHistory.png")
        Me.imgMenu.Images.SetKeyName(34, "search.png")
        Me.imgMenu.Images.SetKeyName(35, "NormalTask.png")
        Me.imgMenu.Images.SetKeyName(36, "emailAttachment_1.png")
        Me.imgMenu.Images.SetKeyName(37, "Personal_Task_16.png")
        Me.imgMenu.Images.SetKeyName(38, "TaskOut_16.png")
        Me.imgMenu.Images.SetKeyName(39, "NewTask.png")
        Me.imgMenu.Images.SetKeyName(40, "DelTask.png")
        Me.imgMenu.Images.SetKeyName(41, "EditTask.png")
        Me.imgMenu.Images.SetKeyName(42, "markdone.png")
        Me.imgMenu.Images.SetKeyName(43, "PriorityTask.png")
        Me.imgMenu.Images.SetKeyName(44, "logout.png")
        Me.imgMenu.Images.SetKeyName(45, "short.ico")
        Me.imgMenu.Images.SetKeyName(46, "create_link2.png")
        Me.imgMenu.Images.SetKeyName(47, "PDFOptions_16.png")
        Me.imgMenu.Images.SetKeyName(48, "import_setting.png")
        Me.imgMenu.Images.SetKeyName(49, "UndoneTask.png")
        Me.imgMenu.Images.SetKeyName(50, "versionHistory_1.png")
        Me.imgMenu.Images.SetKeyName(51, "deldoc_16.png")
        Me.imgMenu.Images.SetKeyName(52, "redefineSearch1.png")
        Me.imgMenu.Images.SetKeyName(53, "SaveSearch.png")
        Me.imgMenu.Images.SetKeyName(54, "editsearch-1.png")
        Me.imgMenu.Images.SetKeyName(55, "savesearchlock1.png")
        Me.imgMenu.Images.SetKeyName(56, "properties.png")
        Me.mnuVersion.Caption = "Version Viewer"
        Me.mnuVersion.Id = 10
        Me.mnuVersion.Name = "mnuVersion"
        Me.mnuVersion1.Caption = "Version Viewer"
        Me.mnuVersion1.Id = 11
        Me.mnuVersion1.Name = "mnuVersion1"
        Me.tbtnSaveSearch.Caption = "Save Search"
        Me.tbtnSaveSearch.Glyph = My.Resources.Resources.save_search__2_
        Me.tbtnSaveSearch.Hint = "Save Search"
        Me.tbtnSaveSearch.Id = 28
        Me.tbtnSaveSearch.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnSaveSearch.Name = "tbtnSaveSearch"
        Me.tbtnSaveSearch.Tag = "Search"
        Me.tbtnSaveSearch.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.miNewTask.Caption = "&New Task"
        Me.miNewTask.Id = 35
        Me.miNewTask.ImageIndex = 39
        Me.miNewTask.Name = "miNewTask"
        Me.miEditTask.Caption = "Edit"
        Me.miEditTask.Id = 36
        Me.miEditTask.ImageIndex = 41
        Me.miEditTask.Name = "miEditTask"
        Me.miDeleteTask.Caption = "&Delete"
        Me.miDeleteTask.Id = 37
        Me.miDeleteTask.ImageIndex = 40
        Me.miDeleteTask.Name = "miDeleteTask"
        Me.miPriority.Caption = "High Priority"
        Me.miPriority.Id = 38
        Me.miPriority.ImageIndex = 43
        Me.miPriority.Name = "miPriority"
        Me.miMarkDone.Caption = "Mark Completed"
        Me.miMarkDone.Id = 39
        Me.miMarkDone.ImageIndex = 42
        Me.miMarkDone.Name = "miMarkDone"
        Me.miFileTask.Caption = "File Task"
        Me.miFileTask.Id = 40
        Me.miFileTask.Name = "miFileTask"
        Me.popNewcabFolGridBlank.Caption = "&New Cabinet/Folder"
        Me.popNewcabFolGridBlank.Id = 42
        Me.popNewcabFolGridBlank.ImageIndex = 20
        Me.popNewcabFolGridBlank.Name = "popNewcabFolGridBlank"
        Me.popImportDocsGridBlank.Caption = "&Import Docs"
        Me.popImportDocsGridBlank.Id = 44
        Me.popImportDocsGridBlank.ImageIndex = 48
        Me.popImportDocsGridBlank.Name = "popImportDocsGridBlank"
        Me.popArrIconGridBlank.Caption = "&Arrange Icons"
        Me.popArrIconGridBlank.Id = 47
        Me.popArrIconGridBlank.Name = "popArrIconGridBlank"
        Me.popPasteGridBlank.Caption = "&Paste"
        Me.popPasteGridBlank.Id = 50
        Me.popPasteGridBlank.ImageIndex = 7
        Me.popPasteGridBlank.Name = "popPasteGridBlank"
        Me.popCloseTabGridBlank.Caption = "&Close Tab"
        Me.popCloseTabGridBlank.Id = 52
        Me.popCloseTabGridBlank.Name = "popCloseTabGridBlank"
        Me.popOpenNewtabTree.Caption = "Open in Ne&wTab"
        Me.popOpenNewtabTree.Id = 53
        Me.popOpenNewtabTree.Name = "popOpenNewtabTree"
        Me.popNewCabFolTree.Caption = "&New Folder/Cabinet"
        Me.popNewCabFolTree.Id = 54
        Me.popNewCabFolTree.ImageIndex = 20
        Me.popNewCabFolTree.Name = "popNewCabFolTree"
        Me.popBurnCDTree.Caption = "&Burn to CD/DVD"
        Me.popBurnCDTree.Id = 55
        Me.popBurnCDTree.Name = "popBurnCDTree"
        Me.popImportDoscTree.Caption = "&Import Docs..."
        Me.popImportDoscTree.Id = 56
        Me.popImportDoscTree.ImageIndex = 48
        Me.popImportDoscTree.Name = "popImportDoscTree"
        Me.popScanDocsTree.Caption = "&Scan Docs..."
        Me.popScanDocsTree.Id = 57
        Me.popScanDocsTree.ImageIndex = 15
        Me.popScanDocsTree.Name = "popScanDocsTree"
        Me.popExporttoTree.Caption = "&Export to"
        Me.popExporttoTree.Id = 58
        Me.popExporttoTree.Name = "popExporttoTree"
        Me.popSearchTree.Caption = "Searc&h"
        Me.popSearchTree.Id = 59
        Me.popSearchTree.ImageIndex = 16
        Me.popSearchTree.Name = "popSearchTree"
        Me.popCutTree.Caption = "Cu&t"
        Me.popCutTree.Id = 60
        Me.popCutTree.ImageIndex = 3
        Me.popCutTree.Name = "popCutTree"
        Me.popCopyTree.Caption = "&Copy"
        Me.popCopyTree.Id = 61
        Me.popCopyTree.ImageIndex = 2
        Me.popCopyTree.Name = "popCopyTree"
        Me.popPasteTree.Caption = "&Paste"
        Me.popPasteTree.Id = 62
        Me.popPasteTree.ImageIndex = 7
        Me.popPasteTree.Name = "popPasteTree"
        Me.popDeleteTree.Caption = "&Delete"
        Me.popDeleteTree.Id = 63
        Me.popDeleteTree.ImageIndex = 4
        Me.popDeleteTree.Name = "popDeleteTree"
        Me.popRenameTree.Caption = "Rena&me"
        Me.popRenameTree.Id = 64
        Me.popRenameTree.Name = "popRenameTree"
        Me.popRefreshTree.Caption = "Re&fresh"
        Me.popRefreshTree.Id = 65
        Me.popRefreshTree.ImageIndex = 27
        Me.popRefreshTree.Name = "popRefreshTree"
        Me.popPropertiesTree.Caption = "P&roperties"
        Me.popPropertiesTree.Id = 66
        Me.popPropertiesTree.ImageIndex = 6
        Me.popPropertiesTree.Name = "popPropertiesTree"
        Me.popViewGrid.Caption = "&View"
        Me.popViewGrid.Id = 67
        Me.popViewGrid.Name = "popViewGrid"
        Me.popOpenWithGrid.Caption = "Open with..."
        Me.popOpenWithGrid.Id = 68
        Me.popOpenWithGrid.Name = "popOpenWithGrid"
        Me.popOpenNewTabGrid.Caption = "Open in Ne&w Tab"
        Me.popOpenNewTabGrid.Id = 69
        Me.popOpenNewTabGrid.Name = "popOpenNewTabGrid"
        Me.popCheckInGrid.Caption = "Check I&n ..."
        Me.popCheckInGrid.Id = 70
        Me.popCheckInGrid.ImageIndex = 24
        Me.popCheckInGrid.Name = "popCheckInGrid"
        Me.popCheckOutGrid.Caption = "Chec&k Out..."
        Me.popCheckOutGrid.Id = 71
        Me.popCheckOutGrid.ImageIndex = 25
        Me.popCheckOutGrid.Name = "popCheckOutGrid"
        Me.popUndoCheckOutGrid.Caption = "&Undo Check Out"
        Me.popUndoCheckOutGrid.Id = 72
        Me.popUndoCheckOutGrid.ImageIndex = 26
        Me.popUndoCheckOutGrid.Name = "popUndoCheckOutGrid"
        Me.popImportDocsGrid.Caption = "&Imports Docs..."
        Me.popImportDocsGrid.Id = 73
        Me.popImportDocsGrid.ImageIndex = 48
        Me.popImportDocsGrid.Name = "popImportDocsGrid"
        Me.popScanDocsGrid.Caption = "&Scan Docs..."
        Me.popScanDocsGrid.Id = 74
        Me.popScanDocsGrid.ImageIndex = 15
        Me.popScanDocsGrid.Name = "popScanDocsGrid"
        Me.popBurnCDGrid.Caption = "&Burn to CD/DVD..."
        Me.popBurnCDGrid.Id = 75
        Me.popBurnCDGrid.Name = "popBurnCDGrid"
        Me.popExportToGrid.Caption = "Export To "
        Me.popExportToGrid.Id = 77
        Me.popExportToGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popEmailasAttchment)})
        Me.popExportToGrid.Name = "popExportToGrid"
        Me.popEmailasAttchment.Caption = "&Email As Attachment"
        Me.popEmailasAttchment.Id = 88
        Me.popEmailasAttchment.Name = "popEmailasAttchment"
        Me.popSearchGrid.Caption = "Searc&h..."
        Me.popSearchGrid.Id = 78
        Me.popSearchGrid.ImageIndex = 34
        Me.popSearchGrid.Name = "popSearchGrid"
        Me.popCutGrid.Caption = "Cu&t"
        Me.popCutGrid.Id = 79
        Me.popCutGrid.ImageIndex = 3
        Me.popCutGrid.Name = "popCutGrid"
        Me.popCopyGrid.Caption = "&Copy"
        Me.popCopyGrid.Id = 80
        Me.popCopyGrid.ImageIndex = 2
        Me.popCopyGrid.Name = "popCopyGrid"
        Me.popPasteGrid.Caption = "&Paste"
        Me.popPasteGrid.Id = 81
        Me.popPasteGrid.ImageIndex = 7
        Me.popPasteGrid.Name = "popPasteGrid"
        Me.popDeleteGrid.Caption = "&Delete"
        Me.popDeleteGrid.Id = 82
        Me.popDeleteGrid.ImageIndex = 4
        Me.popDeleteGrid.Name = "popDeleteGrid"
        Me.popRenameGrid.Caption = "Rena&me"
        Me.popRenameGrid.Id = 83
        Me.popRenameGrid.Name = "popRenameGrid"
        Me.popAudittrailGrid.Caption = "Audit Trail"
        Me.popAudittrailGrid.Id = 84
        Me.popAudittrailGrid.ImageIndex = 29
        Me.popAudittrailGrid.Name = "popAudittrailGrid"
        Me.popVersionGrid.Caption = "Version Histor&y"
        Me.popVersionGrid.Id = 85
        Me.popVersionGrid.ImageIndex = 30
        Me.popVersionGrid.Name = "popVersionGrid"
        Me.popPropertiesGrid.Caption = "P&roperties"
        Me.popPropertiesGrid.Id = 86
        Me.popPropertiesGrid.ImageIndex = 6
        Me.popPropertiesGrid.Name = "popPropertiesGrid"
        Me.mnuBackupRestore.Caption = "Backup/Restore"
        Me.mnuBackupRestore.Id = 96
        Me.mnuBackupRestore.ImageIndex = 4
        Me.mnuBackupRestore.Name = "mnuBackupRestore"
        Me.mnuFolder.Caption = "Choose Location..."
        Me.mnuFolder.Id = 99
        Me.mnuFolder.Name = "mnuFolder"
        Me.mnuEmail.Caption = "Email As &Attachment"
        Me.mnuEmail.Id = 100
        Me.mnuEmail.Name = "mnuEmail"
        Me.mnuStatusBar.Caption = "&Status Bar"
        Me.mnuStatusBar.Checked = True
        Me.mnuStatusBar.Id = 111
        Me.mnuStatusBar.Name = "mnuStatusBar"
        Me.mnuToolBar.Caption = "&Toolbar"
        Me.mnuToolBar.Checked = True
        Me.mnuToolBar.Id = 112
        Me.mnuToolBar.Name = "mnuToolBar"
        Me.mnuSubSkins.Caption = "The&me"
        Me.mnuSubSkins.Id = 117
        Me.mnuSubSkins.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.chkCaramel), New DevExpress.XtraBars.LinkPersistInfo(Me.chkMoneyTwins), New DevExpress.XtraBars.LinkPersistInfo(Me.chkLilian), New DevExpress.XtraBars.LinkPersistInfo(Me.chkAsphalt), New DevExpress.XtraBars.LinkPersistInfo(Me.chkiMaginary), New DevExpress.XtraBars.LinkPersistInfo(Me.chkCoffee), New DevExpress.XtraBars.LinkPersistInfo(Me.chkLiquidSky), New DevExpress.XtraBars.LinkPersistInfo(Me.chkLondonLiqSky), New DevExpress.XtraBars.LinkPersistInfo(Me.chkGlassOceans), New DevExpress.XtraBars.LinkPersistInfo(Me.chkStardust)})
        Me.mnuSubSkins.Name = "mnuSubSkins"
        Me.mnuSubSkins.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.chkCaramel.Caption = "Caramel"
        Me.chkCaramel.Checked = True
        Me.chkCaramel.Id = 133
        Me.chkCaramel.Name = "chkCaramel"
        Me.chkCaramel.Tag = "0"
        Me.chkMoneyTwins.Caption = "Money Twins"
        Me.chkMoneyTwins.Id = 139
        Me.chkMoneyTwins.Name = "chkMoneyTwins"
        Me.chkMoneyTwins.Tag = "1"
        Me.chkLilian.Caption = "Lilian"
        Me.chkLilian.Id = 141
        Me.chkLilian.Name = "chkLilian"
        Me.chkLilian.Tag = "2"
        Me.chkAsphalt.Caption = "The Asphalt World"
        Me.chkAsphalt.Id = 134
        Me.chkAsphalt.Name = "chkAsphalt"
        Me.chkAsphalt.Tag = "3"
        Me.chkiMaginary.Caption = "iMaginary"
        Me.chkiMaginary.Id = 140
        Me.chkiMaginary.Name = "chkiMaginary"
        Me.chkiMaginary.Tag = "4"
        Me.chkCoffee.Caption = "Coffee"
        Me.chkCoffee.Id = 136
        Me.chkCoffee.Name = "chkCoffee"
        Me.chkCoffee.Tag = "5"
        Me.chkLiquidSky.Caption = "Liquid Sky"
        Me.chkLiquidSky.Id = 135
        Me.chkLiquidSky.Name = "chkLiquidSky"
        Me.chkLiquidSky.Tag = "6"
        Me.chkLondonLiqSky.Caption = "London Liquid Sky"
        Me.chkLondonLiqSky.Id = 143
        Me.chkLondonLiqSky.Name = "chkLondonLiqSky"
        Me.chkLondonLiqSky.Tag = "7"
        Me.chkGlassOceans.Caption = "Glass Oceans"
        Me.chkGlassOceans.Id = 138
        Me.chkGlassOceans.Name = "chkGlassOceans"
        Me.chkGlassOceans.Tag = "8"
        Me.chkStardust.Caption = "Stardust"
        Me.chkStardust.Id = 137
        Me.chkStardust.Name = "chkStardust"
        Me.chkStardust.Tag = "9"
        Me.popSendtoFolder.Caption = "Choose Location"
        Me.popSendtoFolder.Id = 130
        Me.popSendtoFolder.Name = "popSendtoFolder"
        Me.popCreateLinkGrid.Caption = "Create &Link"
        Me.popCreateLinkGrid.Id = 132
        Me.popCreateLinkGrid.ImageIndex = 46
        Me.popCreateLinkGrid.Name = "popCreateLinkGrid"
        Me.mnuChangePassword.Caption = "Change Password"
        Me.mnuChangePassword.Id = 150
        Me.mnuChangePassword.Name = "mnuChangePassword"
        Me.popOpenConnect.Caption = "Open &Docsvault"
        Me.popOpenConnect.Id = 151
        Me.popOpenConnect.Name = "popOpenConnect"
        Me.popLogOut.Caption = "Lo&g Out"
        Me.popLogOut.Id = 152
        Me.popLogOut.Name = "popLogOut"
        Me.popLogOut.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.popHelp.Caption = "Docsvault &Help"
        Me.popHelp.Id = 153
        Me.popHelp.ImageIndex = 23
        Me.popHelp.Name = "popHelp"
        Me.popAbout.Caption = "&About..."
        Me.popAbout.Id = 154
        Me.popAbout.Name = "popAbout"
        Me.popOption.Caption = "&Options..."
        Me.popOption.Id = 155
        Me.popOption.Name = "popOption"
        Me.popExit.Caption = "E&xit Docsvault"
        Me.popExit.Id = 156
        Me.popExit.Name = "popExit"
        Me.popServerName.Caption = "&Server"
        Me.popServerName.Id = 163
        Me.popServerName.Name = "popServerName"
        Me.popRouteDocument.Caption = "Create Task..."
        Me.popRouteDocument.Id = 166
        Me.popRouteDocument.ImageIndex = 14
        Me.popRouteDocument.Name = "popRouteDocument"
        Me.miTaskOut.Caption = "&Task Out"
        Me.miTaskOut.Id = 167
        Me.miTaskOut.ImageIndex = 38
        Me.miTaskOut.Name = "miTaskOut"
        Me.miPersonal.Caption = "&Personal"
        Me.miPersonal.Id = 168
        Me.miPersonal.ImageIndex = 37
        Me.miPersonal.Name = "miPersonal"
        Me.popupSaveSearchDelete.Caption = "&Delete"
        Me.popupSaveSearchDelete.Id = 170
        Me.popupSaveSearchDelete.ImageIndex = 4
        Me.popupSaveSearchDelete.Name = "popupSaveSearchDelete"
        Me.miOpen.Caption = "&Open"
        Me.miOpen.Id = 175
        Me.miOpen.Name = "miOpen"
        Me.miCheckIn.Caption = "Check I&n"
        Me.miCheckIn.Id = 176
        Me.miCheckIn.ImageIndex = 24
        Me.miCheckIn.Name = "miCheckIn"
        Me.miCheckOut.Caption = "Chec&k Out"
        Me.miCheckOut.Id = 177
        Me.miCheckOut.ImageIndex = 25
        Me.miCheckOut.Name = "miCheckOut"
        Me.miRequestCheckIn.Caption = "&Request Check In"
        Me.miRequestCheckIn.Id = 178
        Me.miRequestCheckIn.Name = "miRequestCheckIn"
        Me.popPrev_File.Caption = "Preview File"
        Me.popPrev_File.Id = 184
        Me.popPrev_File.Name = "popPrev_File"
        Me.popScanDocsGridBlank.Caption = "&Scan Docs..."
        Me.popScanDocsGridBlank.Id = 185
        Me.popScanDocsGridBlank.ImageIndex = 15
        Me.popScanDocsGridBlank.Name = "popScanDocsGridBlank"
        Me.tbtnDetail.Caption = "Detail"
        Me.tbtnDetail.Glyph = CType(resources.GetObject("tbtnDetail.Glyph"), System.Drawing.Image)
        Me.tbtnDetail.Id = 188
        Me.tbtnDetail.Name = "tbtnDetail"
        Me.popTabClose.Caption = "Close Tab"
        Me.popTabClose.Id = 195
        Me.popTabClose.Name = "popTabClose"
        Me.popTabCloseAll.Caption = "Close All Tabs"
        Me.popTabCloseAll.Id = 196
        Me.popTabCloseAll.Name = "popTabCloseAll"
        Me.popTabRefresh.Caption = "Refresh"
        Me.popTabRefresh.Id = 197
        Me.popTabRefresh.Name = "popTabRefresh"
        Me.popTabNewTab.Caption = "New Tab"
        Me.popTabNewTab.Id = 199
        Me.popTabNewTab.Name = "popTabNewTab"
        Me.popEditpdfgrid.Caption = "Edit PDF"
        Me.popEditpdfgrid.Id = 200
        Me.popEditpdfgrid.Name = "popEditpdfgrid"
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem1.Id = 201
        Me.BarEditItem1.Name = "BarEditItem1"
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        Me.popFlagSetting.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.popFlagSetting.Caption = "Assign Flag"
        Me.popFlagSetting.Id = 202
        Me.popFlagSetting.Name = "popFlagSetting"
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 203
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 204
        Me.BarButtonItem2.Name = "BarButtonItem2"
        Me.BarButtonItem3.Caption = "BarButtonItem3"
        Me.BarButtonItem3.Id = 206
        Me.BarButtonItem3.Name = "BarButtonItem3"
        Me.poppdf.Caption = "PDF Options"
        Me.poppdf.Id = 209
        Me.poppdf.ImageIndex = 47
        Me.poppdf.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuSplitPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuApndPdf), New DevExpress.XtraBars.LinkPersistInfo(Me.popReorderGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.miPDFAssembly)})
        Me.poppdf.Name = "poppdf"
        Me.miPDFAssembly.Caption = "PDF Assembly"
        Me.miPDFAssembly.Id = 240
        Me.miPDFAssembly.Name = "miPDFAssembly"
        Me.miPDFAssembly.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.popScantofilegrid.Caption = "Scan && Add Pages..."
        Me.popScantofilegrid.Glyph = CType(resources.GetObject("popScantofilegrid.Glyph"), System.Drawing.Image)
        Me.popScantofilegrid.Id = 215
        Me.popScantofilegrid.Name = "popScantofilegrid"
        Me.mnuPropertyTemplate.Caption = "Property Templates"
        Me.mnuPropertyTemplate.Id = 219
        Me.mnuPropertyTemplate.Name = "mnuPropertyTemplate"
        Me.BarEditItem2.Caption = "btlv"
        Me.BarEditItem2.Edit = Me.zoomtbbar
        Me.BarEditItem2.Id = 220
        Me.BarEditItem2.Name = "BarEditItem2"
        Me.zoomtbbar.Name = "zoomtbbar"
        Me.tbtlv.Caption = "tbtlv"
        Me.tbtlv.Edit = Me.RepositoryItemTrackBar2
        Me.tbtlv.EditValue = "0"
        Me.tbtlv.Id = 221
        Me.tbtlv.Name = "tbtlv"
        Me.RepositoryItemTrackBar2.Name = "RepositoryItemTrackBar2"
        Me.BarButtonItem4.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Near
        Me.BarButtonItem4.Caption = "v"
        Me.BarButtonItem4.Id = 222
        Me.BarButtonItem4.Name = "BarButtonItem4"
        Me.BarButtonItem10.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.BarButtonItem10.Caption = "s"
        Me.BarButtonItem10.Id = 229
        Me.BarButtonItem10.Name = "BarButtonItem10"
        Me.BarButtonItem11.Caption = "BarButtonItem11"
        Me.BarButtonItem11.Id = 230
        Me.BarButtonItem11.Name = "BarButtonItem11"
        Me.popRelation.Caption = "Related..."
        Me.popRelation.Id = 234
        Me.popRelation.ImageIndex = 31
        Me.popRelation.Name = "popRelation"
        Me.mnuAddStaticWF.Caption = "Add New Collect Folder"
        Me.mnuAddStaticWF.Id = 236
        Me.mnuAddStaticWF.Name = "mnuAddStaticWF"
        Me.mnuViewStaticWF.Caption = "View Collect Folder List"
        Me.mnuViewStaticWF.Id = 237
        Me.mnuViewStaticWF.Name = "mnuViewStaticWF"
        Me.BarButtonItem6.Caption = "111"
        Me.BarButtonItem6.Id = 239
        Me.BarButtonItem6.Name = "BarButtonItem6"
        Me.tbtnTheme.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tbtnTheme.Caption = "The&me"
        Me.tbtnTheme.Id = 241
        Me.tbtnTheme.Name = "tbtnTheme"
        Me.popbtmview.Caption = "View"
        Me.popbtmview.Id = 242
        Me.popbtmview.Name = "popbtmview"
        Me.popbtmCheckout.Caption = "CheckOut"
        Me.popbtmCheckout.Id = 243
        Me.popbtmCheckout.ImageIndex = 25
        Me.popbtmCheckout.Name = "popbtmCheckout"
        Me.popbtmOpenLoc.Caption = "Open Location"
        Me.popbtmOpenLoc.Id = 244
        Me.popbtmOpenLoc.Name = "popbtmOpenLoc"
        Me.popbtmRmvRel.Caption = "Remove Relation"
        Me.popbtmRmvRel.Id = 245
        Me.popbtmRmvRel.Name = "popbtmRmvRel"
        Me.popbtmMkCrnt.Caption = "Make Current"
        Me.popbtmMkCrnt.Id = 246
        Me.popbtmMkCrnt.ImageIndex = 50
        Me.popbtmMkCrnt.Name = "popbtmMkCrnt"
        Me.popbtmDel.Caption = "Delete"
        Me.popbtmDel.Id = 247
        Me.popbtmDel.ImageIndex = 51
        Me.popbtmDel.Name = "popbtmDel"
        Me.popbtmCopyVer.Caption = "Copy"
        Me.popbtmCopyVer.Id = 248
        Me.popbtmCopyVer.ImageIndex = 2
        Me.popbtmCopyVer.Name = "popbtmCopyVer"
        Me.popbtmDelShrt.Caption = "Delete Shortcut"
        Me.popbtmDelShrt.Id = 249
        Me.popbtmDelShrt.Name = "popbtmDelShrt"
        Me.popbtmEditVerNt.Caption = "Edit Version Notes"
        Me.popbtmEditVerNt.Id = 250
        Me.popbtmEditVerNt.ImageIndex = 56
        Me.popbtmEditVerNt.Name = "popbtmEditVerNt"
        Me.popbtmCheckIn.Caption = "CheckIn"
        Me.popbtmCheckIn.Id = 251
        Me.popbtmCheckIn.ImageIndex = 24
        Me.popbtmCheckIn.Name = "popbtmCheckIn"
        Me.popbtmUndoCheckout.Caption = "Undo CheckOut"
        Me.popbtmUndoCheckout.Id = 252
        Me.popbtmUndoCheckout.ImageIndex = 26
        Me.popbtmUndoCheckout.Name = "popbtmUndoCheckout"
        Me.popbtmProperties.Caption = "Properties"
        Me.popbtmProperties.Id = 253
        Me.popbtmProperties.ImageIndex = 6
        Me.popbtmProperties.Name = "popbtmProperties"
        Me.tbtnsubSpiltExtPages.Caption = "Spilt/Extract Pages"
        Me.tbtnsubSpiltExtPages.Id = 265
        Me.tbtnsubSpiltExtPages.Name = "tbtnsubSpiltExtPages"
        Me.tbtnsubAppendFile.Caption = "Append File"
        Me.tbtnsubAppendFile.Id = 266
        Me.tbtnsubAppendFile.Name = "tbtnsubAppendFile"
        Me.tbtnsubReorderPages.Caption = "Reorder Pages"
        Me.tbtnsubReorderPages.Id = 267
        Me.tbtnsubReorderPages.Name = "tbtnsubReorderPages"
        Me.BarLinkContainerItem1.Caption = "Test"
        Me.BarLinkContainerItem1.Glyph = CType(resources.GetObject("BarLinkContainerItem1.Glyph"), System.Drawing.Image)
        Me.BarLinkContainerItem1.Id = 270
        Me.BarLinkContainerItem1.Name = "BarLinkContainerItem1"
        Me.mnuCustomizeFlag.Caption = "&Customize Flags"
        Me.mnuCustomizeFlag.Id = 275
        Me.mnuCustomizeFlag.Name = "mnuCustomizeFlag"
        Me.popSetRelationGrid.Caption = "Set Relation"
        Me.popSetRelationGrid.Id = 278
        Me.popSetRelationGrid.Name = "popSetRelationGrid"
        Me.popSetRelationGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.popgridOpenFileLoc.Caption = "&Open File Location"
        Me.popgridOpenFileLoc.Id = 279
        Me.popgridOpenFileLoc.Name = "popgridOpenFileLoc"
        Me.popnew_WFTree.Caption = "New Folder/Cabinet"
        Me.popnew_WFTree.Id = 281
        Me.popnew_WFTree.ImageIndex = 20
        Me.popnew_WFTree.Name = "popnew_WFTree"
        Me.poprefresh_wftree.Caption = "Refresh"
        Me.poprefresh_wftree.Id = 282
        Me.poprefresh_wftree.ImageIndex = 27
        Me.poprefresh_wftree.Name = "poprefresh_wftree"
        Me.popupSaveSearchrefine.Caption = "&Refine"
        Me.popupSaveSearchrefine.Id = 283
        Me.popupSaveSearchrefine.ImageIndex = 52
        Me.popupSaveSearchrefine.Name = "popupSaveSearchrefine"
        Me.popViewAlerts.Caption = "View Alerts"
        Me.popViewAlerts.Id = 287
        Me.popViewAlerts.Name = "popViewAlerts"
        Me.popupsavesearchEdit.Caption = "Edit"
        Me.popupsavesearchEdit.Id = 288
        Me.popupsavesearchEdit.ImageIndex = 54
        Me.popupsavesearchEdit.Name = "popupsavesearchEdit"
        Me.popRelationGrid.Caption = "&Relation"
        Me.popRelationGrid.Id = 289
        Me.popRelationGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popSetNewRelation), New DevExpress.XtraBars.LinkPersistInfo(Me.popRemoveAllRelationGrid)})
        Me.popRelationGrid.Name = "popRelationGrid"
        Me.popSetNewRelation.Caption = "Set &New"
        Me.popSetNewRelation.Id = 290
        Me.popSetNewRelation.Name = "popSetNewRelation"
        Me.popRemoveAllRelationGrid.Caption = "Remov&e All"
        Me.popRemoveAllRelationGrid.Id = 291
        Me.popRemoveAllRelationGrid.Name = "popRemoveAllRelationGrid"
        Me.BarButtonItem7.Caption = "BarButtonItem7"
        Me.BarButtonItem7.Id = 294
        Me.BarButtonItem7.Name = "BarButtonItem7"
        Me.imglstTaskActions.ImageSize = New System.Drawing.Size(42, 42)
        Me.imglstTaskActions.ImageStream = CType(resources.GetObject("imglstTaskActions.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstTaskActions.Images.SetKeyName(0, "Task.png")
        Me.imglstTaskActions.Images.SetKeyName(1, "Edit_Task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(2, "Priority_Task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(3, "Don_Task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(4, "Delete_Task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(5, "Task_RealVista_Angle.png")
        Me.imglstTaskActions.Images.SetKeyName(6, "task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(7, "Undone_Task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(8, "File_Task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(9, "Normal_Task.png")
        Me.imglstTaskActions.Images.SetKeyName(10, "Task_In_42.png")
        Me.imglstTaskActions.Images.SetKeyName(11, "Task_Out_42.png")
        Me.imglstTaskActions.Images.SetKeyName(12, "Personal_Task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(13, "New_Task_42.png")
        Me.imglstTaskActions.Images.SetKeyName(14, "Task_Priority_Out_42.png")
        Me.imglstTaskActions.Images.SetKeyName(15, "profile_big_orange_1.png")
        Me.imglstTaskActions.Images.SetKeyName(16, "refresh.png")
        Me.imglstTaskActions.Images.SetKeyName(17, "logout (2).png")
        Me.RepositoryItemMRUEdit1.AutoHeight = False
        SerializableAppearanceObject2.Options.UseImage = True
        Me.RepositoryItemMRUEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, CType(resources.GetObject("RepositoryItemMRUEdit1.Buttons"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", Nothing, Nothing, True)})
        Me.RepositoryItemMRUEdit1.Name = "RepositoryItemMRUEdit1"
        Me.RepositoryItemImageComboBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RepositoryItemImageComboBox1.Appearance.Options.UseBackColor = True
        Me.RepositoryItemImageComboBox1.AutoHeight = False
        Me.RepositoryItemImageComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageComboBox1.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 1, -1)})
        Me.RepositoryItemImageComboBox1.Name = "RepositoryItemImageComboBox1"
        '
        'DockPanelTree
        '
        Me.DockPanelTree.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.DockPanelTree.Controls.Add(Me.pnlTreeMain)
        Me.DockPanelTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockPanelTree.Location = New System.Drawing.Point(0, 94)
        Me.DockPanelTree.Name = "DockPanelTree"
        Me.DockPanelTree.Padding = New System.Windows.Forms.Padding(0, 3, 0, 4)
    End Sub
End Class
End Namespace
