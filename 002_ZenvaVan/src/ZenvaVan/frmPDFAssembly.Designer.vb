Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPDFAssembly
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPDFAssembly))
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerRight = New DevExpress.XtraBars.Docking.AutoHideContainer
        Me.dpnlRight = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.RibbonControlScanner = New DevExpress.XtraBars.Ribbon.RibbonControl
        Me.ImglstSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.popbtndocMergeNext = New DevExpress.XtraBars.BarButtonItem
        Me.ttbarbrightness = New DevExpress.XtraBars.BarEditItem
        Me.ttBarContrast = New DevExpress.XtraBars.BarEditItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnRotateright = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnRotateleft = New DevExpress.XtraBars.BarButtonItem
        Me.tspnAngle = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem7 = New DevExpress.XtraBars.BarEditItem
        Me.tbtnCut = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnCopy = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnPaste = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDelPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDeleteDoc = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDeletetillend = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem8 = New DevExpress.XtraBars.BarEditItem
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnSplit = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem15 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnPgViewDelPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDespek = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDeskew = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnCrop = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnBorderRemoval = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDilate = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnErode = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnRGB = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnBnW = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnGrayS = New DevExpress.XtraBars.BarButtonItem
        Me.ttbarRed = New DevExpress.XtraBars.BarEditItem
        Me.ttbargreen = New DevExpress.XtraBars.BarEditItem
        Me.ttbarblue = New DevExpress.XtraBars.BarEditItem
        Me.tbtnundo = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnredo = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnReset = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem29 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem30 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnThumbnail = New DevExpress.XtraBars.BarCheckItem
        Me.tbtnPageView = New DevExpress.XtraBars.BarCheckItem
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem31 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnDeleteBlnkPg = New DevExpress.XtraBars.BarSubItem
        Me.BarEditItem6 = New DevExpress.XtraBars.BarEditItem
        Me.tbtnDelblnkpg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnROtate180 = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem12 = New DevExpress.XtraBars.BarEditItem
        Me.tbtnReplaceRescan = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnInsertRescan = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnReplaceSelRescan = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem36 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem37 = New DevExpress.XtraBars.BarButtonItem
        Me.ttbarGamma = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem
        Me.tbtnMrgPrev = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnMrgNext = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem52 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnAutoRotate = New DevExpress.XtraBars.BarButtonItem
        Me.btxtprefix = New DevExpress.XtraBars.BarEditItem
        Me.bspnstartnum = New DevExpress.XtraBars.BarEditItem
        Me.bspndigits = New DevExpress.XtraBars.BarEditItem
        Me.btxtSuffix = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem5 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem14 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem15 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem16 = New DevExpress.XtraBars.BarEditItem
        Me.BarButtonItem53 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem54 = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem17 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem18 = New DevExpress.XtraBars.BarEditItem
        Me.BarButtonItem55 = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnHighlight = New DevExpress.XtraBars.BarButtonItem
        Me.tbClrHigh = New DevExpress.XtraBars.BarEditItem
        Me.tbtnStamp = New DevExpress.XtraBars.BarButtonItem
        Me.tbtFile_Docs = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnBatesNumber = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem19 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem20 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem21 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem22 = New DevExpress.XtraBars.BarEditItem
        Me.BarButtonItem56 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem57 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem58 = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem23 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem24 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem25 = New DevExpress.XtraBars.BarEditItem
        Me.BarButtonItem59 = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem26 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem27 = New DevExpress.XtraBars.BarEditItem
        Me.popgreen = New DevExpress.XtraBars.BarEditItem
        Me.popyellow = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem30 = New DevExpress.XtraBars.BarEditItem
        Me.BarButtonItem60 = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem31 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem32 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem33 = New DevExpress.XtraBars.BarEditItem
        Me.poppgbtnSplit = New DevExpress.XtraBars.BarButtonItem
        Me.poppgNewDoc = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem
        Me.popbtnpgDelete = New DevExpress.XtraBars.BarButtonItem
        Me.popbtnpgDeletetillend = New DevExpress.XtraBars.BarButtonItem
        Me.popDocDelete = New DevExpress.XtraBars.BarButtonItem
        Me.popbtndocMergeprev = New DevExpress.XtraBars.BarButtonItem
        Me.popbtndocMergNext = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.rpgView = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgRotate = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgEdit = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgRescan = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgDelete = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgImageCorr = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgClarity = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgColor = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgReset = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgMerge = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgHighlight = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.rpgBates = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.DvAssembly = New CustomLayoutControl.DVViewer
        Me.pnlBottom = New DevExpress.XtraEditors.PanelControl
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerRight.SuspendLayout()
        Me.dpnlRight.SuspendLayout()
        CType(Me.RibbonControlScanner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerRight})
        Me.DockManager1.Form = Me
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'hideContainerRight
        '
        Me.hideContainerRight.Controls.Add(Me.dpnlRight)
        Me.hideContainerRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.hideContainerRight.Location = New System.Drawing.Point(912, 121)
        Me.hideContainerRight.Name = "hideContainerRight"
        Me.hideContainerRight.Size = New System.Drawing.Size(19, 443)
        '
        'dpnlRight
        '
        Me.dpnlRight.Controls.Add(Me.DockPanel1_Container)
        Me.dpnlRight.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dpnlRight.ID = New System.Guid("187b4f69-c587-455e-8f4f-69132eaa2883")
        Me.dpnlRight.Location = New System.Drawing.Point(0, 0)
        Me.dpnlRight.Name = "dpnlRight"
        Me.dpnlRight.Options.AllowDockBottom = False
        Me.dpnlRight.Options.AllowDockFill = False
        Me.dpnlRight.Options.AllowDockLeft = False
        Me.dpnlRight.Options.AllowDockTop = False
        Me.dpnlRight.Options.AllowFloating = False
        Me.dpnlRight.Options.FloatOnDblClick = False
        Me.dpnlRight.Options.ShowMaximizeButton = False
        Me.dpnlRight.OriginalSize = New System.Drawing.Size(200, 365)
        Me.dpnlRight.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dpnlRight.SavedIndex = 0
        Me.dpnlRight.Size = New System.Drawing.Size(200, 443)
        Me.dpnlRight.Text = "Profile"
        Me.dpnlRight.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Location = New System.Drawing.Point(3, 25)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(194, 415)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'RibbonControlScanner
        '
        Me.RibbonControlScanner.ApplicationIcon = Nothing
        Me.RibbonControlScanner.Images = Me.ImglstSmall
        Me.RibbonControlScanner.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.popbtndocMergeNext, Me.ttbarbrightness, Me.ttBarContrast, Me.BarButtonItem1, Me.tbtnRotateright, Me.tbtnRotateleft, Me.tspnAngle, Me.BarEditItem7, Me.tbtnCut, Me.tbtnCopy, Me.tbtnPaste, Me.tbtnDelPg, Me.tbtnDeleteDoc, Me.tbtnDeletetillend, Me.BarEditItem8, Me.BarButtonItem7, Me.BarButtonItem8, Me.tbtnSplit, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarButtonItem13, Me.BarButtonItem14, Me.BarButtonItem15, Me.tbtnPgViewDelPg, Me.tbtnDespek, Me.tbtnDeskew, Me.tbtnCrop, Me.tbtnBorderRemoval, Me.tbtnDilate, Me.tbtnErode, Me.tbtnRGB, Me.tbtnBnW, Me.tbtnGrayS, Me.ttbarRed, Me.ttbargreen, Me.ttbarblue, Me.tbtnundo, Me.tbtnredo, Me.tbtnReset, Me.BarButtonItem29, Me.BarButtonItem30, Me.BarButtonItem5, Me.BarButtonItem6, Me.tbtnThumbnail, Me.tbtnPageView, Me.BarButtonItem10, Me.BarButtonItem31, Me.tbtnDeleteBlnkPg, Me.BarEditItem6, Me.tbtnDelblnkpg, Me.tbtnROtate180, Me.BarEditItem12, Me.tbtnReplaceRescan, Me.tbtnInsertRescan, Me.tbtnReplaceSelRescan, Me.BarButtonItem36, Me.BarButtonItem37, Me.ttbarGamma, Me.BarEditItem4, Me.tbtnMrgPrev, Me.tbtnMrgNext, Me.BarButtonItem52, Me.tbtnAutoRotate, Me.btxtprefix, Me.bspnstartnum, Me.bspndigits, Me.btxtSuffix, Me.BarEditItem5, Me.BarEditItem14, Me.BarEditItem15, Me.BarEditItem16, Me.BarButtonItem53, Me.BarButtonItem54, Me.BarEditItem17, Me.BarEditItem18, Me.BarButtonItem55, Me.tbtnHighlight, Me.tbClrHigh, Me.tbtnStamp, Me.tbtFile_Docs, Me.tbtnBatesNumber, Me.BarEditItem19, Me.BarEditItem20, Me.BarEditItem21, Me.BarEditItem22, Me.BarButtonItem56, Me.BarButtonItem57, Me.BarButtonItem58, Me.BarEditItem23, Me.BarEditItem24, Me.BarEditItem25, Me.BarButtonItem59, Me.BarEditItem26, Me.BarEditItem27, Me.popgreen, Me.popyellow, Me.BarEditItem30, Me.BarButtonItem60, Me.BarEditItem31, Me.BarEditItem32, Me.BarEditItem33, Me.poppgbtnSplit, Me.poppgNewDoc, Me.BarSubItem2, Me.popDocDelete, Me.popbtndocMergeprev, Me.popbtndocMergNext, Me.popbtnpgDelete, Me.popbtnpgDeletetillend, Me.BarEditItem1, Me.BarEditItem2})
        Me.RibbonControlScanner.LargeImages = Me.ImageList3
        Me.RibbonControlScanner.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControlScanner.MaxItemId = 146
        Me.RibbonControlScanner.Name = "RibbonControlScanner"
        Me.RibbonControlScanner.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControlScanner.SelectedPage = Me.RibbonPage1
        Me.RibbonControlScanner.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControlScanner.Size = New System.Drawing.Size(931, 121)
        Me.RibbonControlScanner.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Above
        '
        'ImglstSmall
        '
        Me.ImglstSmall.ImageStream = CType(resources.GetObject("ImglstSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImglstSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.ImglstSmall.Images.SetKeyName(0, "copy_16.png")
        Me.ImglstSmall.Images.SetKeyName(1, "cursor1.png")
        Me.ImglstSmall.Images.SetKeyName(2, "cut_16.png")
        Me.ImglstSmall.Images.SetKeyName(3, "file-split2.png")
        Me.ImglstSmall.Images.SetKeyName(4, "first.png")
        Me.ImglstSmall.Images.SetKeyName(5, "highlight_red.png")
        Me.ImglstSmall.Images.SetKeyName(6, "icon_pan.png")
        Me.ImglstSmall.Images.SetKeyName(7, "last1.png")
        Me.ImglstSmall.Images.SetKeyName(8, "line_16x16.png")
        Me.ImglstSmall.Images.SetKeyName(9, "next1.png")
        Me.ImglstSmall.Images.SetKeyName(10, "paste_16.png")
        Me.ImglstSmall.Images.SetKeyName(11, "previous1.png")
        Me.ImglstSmall.Images.SetKeyName(12, "Redo.png")
        Me.ImglstSmall.Images.SetKeyName(13, "rotate_left_black.png")
        Me.ImglstSmall.Images.SetKeyName(14, "rotate_right_black.png")
        Me.ImglstSmall.Images.SetKeyName(15, "zoomintool.gif")
        Me.ImglstSmall.Images.SetKeyName(16, "TaskDelete.png")
        Me.ImglstSmall.Images.SetKeyName(17, "Delete.png")
        Me.ImglstSmall.Images.SetKeyName(18, "Thumbnail_icon_1.png")
        Me.ImglstSmall.Images.SetKeyName(19, "view_detail_1.png")
        Me.ImglstSmall.Images.SetKeyName(20, "reorder_page.png")
        Me.ImglstSmall.Images.SetKeyName(21, "New.png")
        Me.ImglstSmall.Images.SetKeyName(22, "1245651737_contrast-small-low.png")
        Me.ImglstSmall.Images.SetKeyName(23, "negate.png")
        Me.ImglstSmall.Images.SetKeyName(24, "1245397566_gnome-color-browser.png")
        Me.ImglstSmall.Images.SetKeyName(25, "Resize-autocrop.png")
        Me.ImglstSmall.Images.SetKeyName(26, "Fit_to_pagedark.png")
        Me.ImglstSmall.Images.SetKeyName(27, "Fit_to_widthdark.png")
        Me.ImglstSmall.Images.SetKeyName(28, "window_nofullscreen_darkdark.png")
        '
        'popbtndocMergeNext
        '
        Me.popbtndocMergeNext.Caption = "i"
        Me.popbtndocMergeNext.Id = 3
        Me.popbtndocMergeNext.ImageIndex = 3
        Me.popbtndocMergeNext.Name = "popbtndocMergeNext"
        '
        'ttbarbrightness
        '
        Me.ttbarbrightness.Caption = "Brightness"
        Me.ttbarbrightness.Edit = Nothing
        Me.ttbarbrightness.EditValue = "0"
        Me.ttbarbrightness.Id = 6
        Me.ttbarbrightness.ImageIndex = 22
        Me.ttbarbrightness.Name = "ttbarbrightness"
        Me.ttbarbrightness.Width = 70
        '
        'ttBarContrast
        '
        Me.ttBarContrast.Caption = "Contrast   "
        Me.ttBarContrast.Edit = Nothing
        Me.ttBarContrast.EditValue = "0"
        Me.ttBarContrast.Id = 7
        Me.ttBarContrast.ImageIndex = 22
        Me.ttBarContrast.Name = "ttBarContrast"
        Me.ttBarContrast.Width = 70
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem1.Caption = "           ..."
        Me.BarButtonItem1.Id = 9
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.SmallWithTextWidth = 150
        '
        'tbtnRotateright
        '
        Me.tbtnRotateright.Caption = vbCrLf & "90 Right"
        Me.tbtnRotateright.Id = 22
        Me.tbtnRotateright.LargeGlyph = CType(resources.GetObject("tbtnRotateright.LargeGlyph"), System.Drawing.Image)
        Me.tbtnRotateright.Name = "tbtnRotateright"
        Me.tbtnRotateright.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.tbtnRotateright.SmallWithTextWidth = 78
        '
        'tbtnRotateleft
        '
        Me.tbtnRotateleft.Caption = "90 Left"
        Me.tbtnRotateleft.Id = 23
        Me.tbtnRotateleft.LargeGlyph = CType(resources.GetObject("tbtnRotateleft.LargeGlyph"), System.Drawing.Image)
        Me.tbtnRotateleft.Name = "tbtnRotateleft"
        Me.tbtnRotateleft.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.tbtnRotateleft.SmallWithTextWidth = 78
        '
        'tspnAngle
        '
        Me.tspnAngle.Caption = "Angle"
        Me.tspnAngle.Edit = Nothing
        Me.tspnAngle.Id = 24
        Me.tspnAngle.Name = "tspnAngle"
        Me.tspnAngle.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.tspnAngle.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.tspnAngle.Width = 43
        '
        'BarEditItem7
        '
        Me.BarEditItem7.Caption = "Luminosity"
        Me.BarEditItem7.Edit = Nothing
        Me.BarEditItem7.Id = 25
        Me.BarEditItem7.Name = "BarEditItem7"
        Me.BarEditItem7.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnCut
        '
        Me.tbtnCut.Caption = "Cut"
        Me.tbtnCut.Id = 26
        Me.tbtnCut.ImageIndex = 2
        Me.tbtnCut.Name = "tbtnCut"
        '
        'tbtnCopy
        '
        Me.tbtnCopy.Caption = "Copy"
        Me.tbtnCopy.Id = 27
        Me.tbtnCopy.ImageIndex = 0
        Me.tbtnCopy.Name = "tbtnCopy"
        '
        'tbtnPaste
        '
        Me.tbtnPaste.Caption = "Paste"
        Me.tbtnPaste.Id = 28
        Me.tbtnPaste.ImageIndex = 10
        Me.tbtnPaste.Name = "tbtnPaste"
        '
        'tbtnDelPg
        '
        Me.tbtnDelPg.Caption = "Delete Page"
        Me.tbtnDelPg.Id = 29
        Me.tbtnDelPg.LargeGlyph = CType(resources.GetObject("tbtnDelPg.LargeGlyph"), System.Drawing.Image)
        Me.tbtnDelPg.Name = "tbtnDelPg"
        Me.tbtnDelPg.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnDeleteDoc
        '
        Me.tbtnDeleteDoc.Caption = "Delete Document"
        Me.tbtnDeleteDoc.Hint = "Delete Document"
        Me.tbtnDeleteDoc.Id = 30
        Me.tbtnDeleteDoc.ImageIndex = 16
        Me.tbtnDeleteDoc.Name = "tbtnDeleteDoc"
        '
        'tbtnDeletetillend
        '
        Me.tbtnDeletetillend.Caption = "Delete Till End"
        Me.tbtnDeletetillend.Hint = "Delete Till End"
        Me.tbtnDeletetillend.Id = 31
        Me.tbtnDeletetillend.ImageIndex = 16
        Me.tbtnDeletetillend.Name = "tbtnDeletetillend"
        '
        'BarEditItem8
        '
        Me.BarEditItem8.Caption = "Treat as blank if blank pixels are more than (%)"
        Me.BarEditItem8.Edit = Nothing
        Me.BarEditItem8.EditValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.BarEditItem8.Id = 33
        Me.BarEditItem8.Name = "BarEditItem8"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Merge with Previous Doc"
        Me.BarButtonItem7.Id = 35
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "Merge with Next Doc"
        Me.BarButtonItem8.Id = 36
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'tbtnSplit
        '
        Me.tbtnSplit.Caption = "Split"
        Me.tbtnSplit.Id = 37
        Me.tbtnSplit.ImageIndex = 13
        Me.tbtnSplit.LargeGlyph = CType(resources.GetObject("tbtnSplit.LargeGlyph"), System.Drawing.Image)
        Me.tbtnSplit.Name = "tbtnSplit"
        Me.tbtnSplit.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem11.Caption = "Rescan"
        Me.BarButtonItem11.Id = 39
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "Rescan & Merge"
        Me.BarButtonItem12.Id = 41
        Me.BarButtonItem12.LargeGlyph = CType(resources.GetObject("BarButtonItem12.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem12.Name = "BarButtonItem12"
        Me.BarButtonItem12.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "Replace Selected Pages"
        Me.BarButtonItem13.Id = 42
        Me.BarButtonItem13.Name = "BarButtonItem13"
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.Caption = "Insert Pages Before Selected Page"
        Me.BarButtonItem14.Id = 43
        Me.BarButtonItem14.Name = "BarButtonItem14"
        '
        'BarButtonItem15
        '
        Me.BarButtonItem15.Caption = "Replace the first selected page with the scanned pages"
        Me.BarButtonItem15.Id = 44
        Me.BarButtonItem15.Name = "BarButtonItem15"
        '
        'tbtnPgViewDelPg
        '
        Me.tbtnPgViewDelPg.Caption = "Delete"
        Me.tbtnPgViewDelPg.Glyph = CType(resources.GetObject("tbtnPgViewDelPg.Glyph"), System.Drawing.Image)
        Me.tbtnPgViewDelPg.Id = 45
        Me.tbtnPgViewDelPg.ImageIndex = 86
        Me.tbtnPgViewDelPg.Name = "tbtnPgViewDelPg"
        Me.tbtnPgViewDelPg.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnDespek
        '
        Me.tbtnDespek.Caption = "Despeckle"
        Me.tbtnDespek.Glyph = CType(resources.GetObject("tbtnDespek.Glyph"), System.Drawing.Image)
        Me.tbtnDespek.Id = 46
        Me.tbtnDespek.Name = "tbtnDespek"
        Me.tbtnDespek.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnDeskew
        '
        Me.tbtnDeskew.Caption = "Deskew"
        Me.tbtnDeskew.Id = 47
        Me.tbtnDeskew.ImageIndex = 7
        Me.tbtnDeskew.LargeGlyph = CType(resources.GetObject("tbtnDeskew.LargeGlyph"), System.Drawing.Image)
        Me.tbtnDeskew.Name = "tbtnDeskew"
        '
        'tbtnCrop
        '
        Me.tbtnCrop.Caption = "Crop"
        Me.tbtnCrop.Id = 48
        Me.tbtnCrop.ImageIndex = 10
        Me.tbtnCrop.LargeGlyph = CType(resources.GetObject("tbtnCrop.LargeGlyph"), System.Drawing.Image)
        Me.tbtnCrop.Name = "tbtnCrop"
        '
        'tbtnBorderRemoval
        '
        Me.tbtnBorderRemoval.Caption = "Remove Border"
        Me.tbtnBorderRemoval.Id = 49
        Me.tbtnBorderRemoval.ImageIndex = 1
        Me.tbtnBorderRemoval.LargeGlyph = CType(resources.GetObject("tbtnBorderRemoval.LargeGlyph"), System.Drawing.Image)
        Me.tbtnBorderRemoval.Name = "tbtnBorderRemoval"
        '
        'tbtnDilate
        '
        Me.tbtnDilate.Caption = "Dilate"
        Me.tbtnDilate.Id = 50
        Me.tbtnDilate.ImageIndex = 9
        Me.tbtnDilate.LargeGlyph = CType(resources.GetObject("tbtnDilate.LargeGlyph"), System.Drawing.Image)
        Me.tbtnDilate.Name = "tbtnDilate"
        '
        'tbtnErode
        '
        Me.tbtnErode.Caption = "Erode"
        Me.tbtnErode.Id = 51
        Me.tbtnErode.ImageIndex = 61
        Me.tbtnErode.LargeGlyph = CType(resources.GetObject("tbtnErode.LargeGlyph"), System.Drawing.Image)
        Me.tbtnErode.Name = "tbtnErode"
        '
        'tbtnRGB
        '
        Me.tbtnRGB.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnRGB.Caption = " RGB      "
        Me.tbtnRGB.Id = 52
        Me.tbtnRGB.ImageIndex = 24
        Me.tbtnRGB.Name = "tbtnRGB"
        '
        'tbtnBnW
        '
        Me.tbtnBnW.Caption = "To B&&W"
        Me.tbtnBnW.Id = 53
        Me.tbtnBnW.ImageIndex = 23
        Me.tbtnBnW.Name = "tbtnBnW"
        Me.tbtnBnW.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnGrayS
        '
        Me.tbtnGrayS.Caption = "To GrayScale"
        Me.tbtnGrayS.Id = 54
        Me.tbtnGrayS.ImageIndex = 23
        Me.tbtnGrayS.Name = "tbtnGrayS"
        Me.tbtnGrayS.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'ttbarRed
        '
        Me.ttbarRed.Caption = "Red   "
        Me.ttbarRed.Edit = Nothing
        Me.ttbarRed.EditValue = "0"
        Me.ttbarRed.Glyph = CType(resources.GetObject("ttbarRed.Glyph"), System.Drawing.Image)
        Me.ttbarRed.Id = 55
        Me.ttbarRed.Name = "ttbarRed"
        Me.ttbarRed.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'ttbargreen
        '
        Me.ttbargreen.Caption = "Green"
        Me.ttbargreen.Edit = Nothing
        Me.ttbargreen.EditValue = "0"
        Me.ttbargreen.Glyph = CType(resources.GetObject("ttbargreen.Glyph"), System.Drawing.Image)
        Me.ttbargreen.Id = 56
        Me.ttbargreen.Name = "ttbargreen"
        Me.ttbargreen.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'ttbarblue
        '
        Me.ttbarblue.Caption = "Blue "
        Me.ttbarblue.Edit = Nothing
        Me.ttbarblue.EditValue = "0"
        Me.ttbarblue.Glyph = CType(resources.GetObject("ttbarblue.Glyph"), System.Drawing.Image)
        Me.ttbarblue.Id = 57
        Me.ttbarblue.Name = "ttbarblue"
        Me.ttbarblue.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'tbtnundo
        '
        Me.tbtnundo.Caption = "Undo"
        Me.tbtnundo.Id = 58
        Me.tbtnundo.ImageIndex = 12
        Me.tbtnundo.Name = "tbtnundo"
        '
        'tbtnredo
        '
        Me.tbtnredo.Caption = "Redo"
        Me.tbtnredo.Id = 59
        Me.tbtnredo.ImageIndex = 12
        Me.tbtnredo.Name = "tbtnredo"
        Me.tbtnredo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnReset
        '
        Me.tbtnReset.Caption = "Reset Document"
        Me.tbtnReset.Id = 60
        Me.tbtnReset.ImageIndex = 33
        Me.tbtnReset.LargeGlyph = CType(resources.GetObject("tbtnReset.LargeGlyph"), System.Drawing.Image)
        Me.tbtnReset.Name = "tbtnReset"
        Me.tbtnReset.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItem29
        '
        Me.BarButtonItem29.Caption = "BarButtonItem29"
        Me.BarButtonItem29.Id = 62
        Me.BarButtonItem29.ImageIndex = 51
        Me.BarButtonItem29.Name = "BarButtonItem29"
        '
        'BarButtonItem30
        '
        Me.BarButtonItem30.Caption = "BarButtonItem30"
        Me.BarButtonItem30.Id = 63
        Me.BarButtonItem30.ImageIndex = 68
        Me.BarButtonItem30.Name = "BarButtonItem30"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Merge with Previous Document"
        Me.BarButtonItem5.Id = 64
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "Merge with Next Document"
        Me.BarButtonItem6.Id = 65
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'tbtnThumbnail
        '
        Me.tbtnThumbnail.Caption = "Thumbnail"
        Me.tbtnThumbnail.Checked = True
        Me.tbtnThumbnail.Id = 67
        Me.tbtnThumbnail.ImageIndex = 18
        Me.tbtnThumbnail.Name = "tbtnThumbnail"
        Me.tbtnThumbnail.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        Me.tbtnThumbnail.Tag = "1"
        '
        'tbtnPageView
        '
        Me.tbtnPageView.Caption = "Page View"
        Me.tbtnPageView.Id = 68
        Me.tbtnPageView.ImageIndex = 19
        Me.tbtnPageView.Name = "tbtnPageView"
        Me.tbtnPageView.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        Me.tbtnPageView.Tag = "0"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.ActAsDropDown = True
        Me.BarButtonItem10.Caption = "Delete Blank Page b"
        Me.BarButtonItem10.Id = 70
        Me.BarButtonItem10.ImageIndex = 79
        Me.BarButtonItem10.Name = "BarButtonItem10"
        Me.BarButtonItem10.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItem31
        '
        Me.BarButtonItem31.Caption = "BarButtonItem31"
        Me.BarButtonItem31.Id = 71
        Me.BarButtonItem31.Name = "BarButtonItem31"
        '
        'tbtnDeleteBlnkPg
        '
        Me.tbtnDeleteBlnkPg.Caption = "Delete Blank Pages"
        Me.tbtnDeleteBlnkPg.Id = 72
        Me.tbtnDeleteBlnkPg.LargeGlyph = CType(resources.GetObject("tbtnDeleteBlnkPg.LargeGlyph"), System.Drawing.Image)
        Me.tbtnDeleteBlnkPg.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarEditItem6)})
        Me.tbtnDeleteBlnkPg.Name = "tbtnDeleteBlnkPg"
        Me.tbtnDeleteBlnkPg.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.tbtnDeleteBlnkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarEditItem6
        '
        Me.BarEditItem6.Caption = "Treat as blank if blank pixels are more than (%)"
        Me.BarEditItem6.Edit = Nothing
        Me.BarEditItem6.EditValue = "99"
        Me.BarEditItem6.Id = 74
        Me.BarEditItem6.Name = "BarEditItem6"
        '
        'tbtnDelblnkpg
        '
        Me.tbtnDelblnkpg.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnDelblnkpg.Caption = "Del Blank Pages"
        Me.tbtnDelblnkpg.Id = 75
        Me.tbtnDelblnkpg.ImageIndex = 17
        Me.tbtnDelblnkpg.Name = "tbtnDelblnkpg"
        '
        'tbtnROtate180
        '
        Me.tbtnROtate180.Caption = "Upsidedown"
        Me.tbtnROtate180.Id = 76
        Me.tbtnROtate180.Name = "tbtnROtate180"
        Me.tbtnROtate180.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        Me.tbtnROtate180.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarEditItem12
        '
        Me.BarEditItem12.Caption = "BarEditItem12"
        Me.BarEditItem12.Edit = Nothing
        Me.BarEditItem12.Id = 77
        Me.BarEditItem12.Name = "BarEditItem12"
        '
        'tbtnReplaceRescan
        '
        Me.tbtnReplaceRescan.Caption = "Replace Selected"
        Me.tbtnReplaceRescan.Hint = "Replace Selected Pages"
        Me.tbtnReplaceRescan.Id = 78
        Me.tbtnReplaceRescan.ImageIndex = 20
        Me.tbtnReplaceRescan.Name = "tbtnReplaceRescan"
        '
        'tbtnInsertRescan
        '
        Me.tbtnInsertRescan.Caption = "Insert Pages"
        Me.tbtnInsertRescan.Hint = "Insert Pages Before the Selected Page"
        Me.tbtnInsertRescan.Id = 79
        Me.tbtnInsertRescan.ImageIndex = 21
        Me.tbtnInsertRescan.Name = "tbtnInsertRescan"
        '
        'tbtnReplaceSelRescan
        '
        Me.tbtnReplaceSelRescan.Caption = "Replace the first selected page"
        Me.tbtnReplaceSelRescan.Hint = "Replace the first selected page with the scaned pages"
        Me.tbtnReplaceSelRescan.Id = 80
        Me.tbtnReplaceSelRescan.ImageIndex = 20
        Me.tbtnReplaceSelRescan.Name = "tbtnReplaceSelRescan"
        '
        'BarButtonItem36
        '
        Me.BarButtonItem36.Caption = "Merge With Next Document"
        Me.BarButtonItem36.Id = 82
        Me.BarButtonItem36.Name = "BarButtonItem36"
        '
        'BarButtonItem37
        '
        Me.BarButtonItem37.Caption = "Merge with Prev Document"
        Me.BarButtonItem37.Id = 83
        Me.BarButtonItem37.Name = "BarButtonItem37"
        '
        'ttbarGamma
        '
        Me.ttbarGamma.Caption = "Gamma     "
        Me.ttbarGamma.Edit = Nothing
        Me.ttbarGamma.EditValue = "0"
        Me.ttbarGamma.Id = 84
        Me.ttbarGamma.ImageIndex = 22
        Me.ttbarGamma.Name = "ttbarGamma"
        Me.ttbarGamma.Width = 70
        '
        'BarEditItem4
        '
        Me.BarEditItem4.Caption = "Saturation"
        Me.BarEditItem4.Edit = Nothing
        Me.BarEditItem4.Id = 85
        Me.BarEditItem4.Name = "BarEditItem4"
        '
        'tbtnMrgPrev
        '
        Me.tbtnMrgPrev.Caption = "Merge with Prev Doc"
        Me.tbtnMrgPrev.Hint = "Merge with Prev Doc"
        Me.tbtnMrgPrev.Id = 86
        Me.tbtnMrgPrev.LargeGlyph = CType(resources.GetObject("tbtnMrgPrev.LargeGlyph"), System.Drawing.Image)
        Me.tbtnMrgPrev.Name = "tbtnMrgPrev"
        Me.tbtnMrgPrev.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnMrgNext
        '
        Me.tbtnMrgNext.Caption = "Merge with Next Doc"
        Me.tbtnMrgNext.Hint = "Merge with Next Doc"
        Me.tbtnMrgNext.Id = 87
        Me.tbtnMrgNext.ImageIndex = 32
        Me.tbtnMrgNext.LargeGlyph = CType(resources.GetObject("tbtnMrgNext.LargeGlyph"), System.Drawing.Image)
        Me.tbtnMrgNext.Name = "tbtnMrgNext"
        Me.tbtnMrgNext.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItem52
        '
        Me.BarButtonItem52.Caption = "Test"
        Me.BarButtonItem52.Id = 88
        Me.BarButtonItem52.Name = "BarButtonItem52"
        Me.BarButtonItem52.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnAutoRotate
        '
        Me.tbtnAutoRotate.Caption = "AutoRotate"
        Me.tbtnAutoRotate.Id = 89
        Me.tbtnAutoRotate.ImageIndex = 54
        Me.tbtnAutoRotate.Name = "tbtnAutoRotate"
        Me.tbtnAutoRotate.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btxtprefix
        '
        Me.btxtprefix.Caption = "Prefix        "
        Me.btxtprefix.Edit = Nothing
        Me.btxtprefix.Id = 90
        Me.btxtprefix.Name = "btxtprefix"
        Me.btxtprefix.Width = 72
        '
        'bspnstartnum
        '
        Me.bspnstartnum.Caption = "Start #      "
        Me.bspnstartnum.Edit = Nothing
        Me.bspnstartnum.Id = 91
        Me.bspnstartnum.Name = "bspnstartnum"
        Me.bspnstartnum.Width = 71
        '
        'bspndigits
        '
        Me.bspndigits.Caption = "No of digits"
        Me.bspndigits.Edit = Nothing
        Me.bspndigits.Id = 92
        Me.bspndigits.Name = "bspndigits"
        Me.bspndigits.Width = 70
        '
        'btxtSuffix
        '
        Me.btxtSuffix.Caption = "Suffix         "
        Me.btxtSuffix.Edit = Nothing
        Me.btxtSuffix.Id = 93
        Me.btxtSuffix.Name = "btxtSuffix"
        Me.btxtSuffix.Width = 90
        '
        'BarEditItem5
        '
        Me.BarEditItem5.Caption = "Stamp Date"
        Me.BarEditItem5.Edit = Nothing
        Me.BarEditItem5.Id = 97
        Me.BarEditItem5.Name = "BarEditItem5"
        Me.BarEditItem5.Width = 90
        '
        'BarEditItem14
        '
        Me.BarEditItem14.Caption = "Font       "
        Me.BarEditItem14.Edit = Nothing
        Me.BarEditItem14.Id = 98
        Me.BarEditItem14.Name = "BarEditItem14"
        Me.BarEditItem14.Width = 85
        '
        'BarEditItem15
        '
        Me.BarEditItem15.Caption = "Alignment   "
        Me.BarEditItem15.Edit = Nothing
        Me.BarEditItem15.Id = 99
        Me.BarEditItem15.Name = "BarEditItem15"
        Me.BarEditItem15.Width = 90
        '
        'BarEditItem16
        '
        Me.BarEditItem16.Caption = "Preview    "
        Me.BarEditItem16.Edit = Nothing
        Me.BarEditItem16.Id = 100
        Me.BarEditItem16.Name = "BarEditItem16"
        '
        'BarButtonItem53
        '
        Me.BarButtonItem53.Caption = "Bold"
        Me.BarButtonItem53.Id = 101
        Me.BarButtonItem53.ImageIndex = 67
        Me.BarButtonItem53.Name = "BarButtonItem53"
        '
        'BarButtonItem54
        '
        Me.BarButtonItem54.Caption = "Underline"
        Me.BarButtonItem54.Id = 102
        Me.BarButtonItem54.ImageIndex = 67
        Me.BarButtonItem54.Name = "BarButtonItem54"
        '
        'BarEditItem17
        '
        Me.BarEditItem17.Caption = "Font Size"
        Me.BarEditItem17.Edit = Nothing
        Me.BarEditItem17.Id = 103
        Me.BarEditItem17.Name = "BarEditItem17"
        '
        'BarEditItem18
        '
        Me.BarEditItem18.Caption = "Text Color"
        Me.BarEditItem18.Edit = Nothing
        Me.BarEditItem18.Id = 104
        Me.BarEditItem18.ImageIndex = 25
        Me.BarEditItem18.Name = "BarEditItem18"
        '
        'BarButtonItem55
        '
        Me.BarButtonItem55.Caption = "Add Tesseract Lib"
        Me.BarButtonItem55.Id = 105
        Me.BarButtonItem55.Name = "BarButtonItem55"
        Me.BarButtonItem55.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnHighlight
        '
        Me.tbtnHighlight.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnHighlight.Caption = "Highlight"
        Me.tbtnHighlight.Id = 106
        Me.tbtnHighlight.LargeGlyph = CType(resources.GetObject("tbtnHighlight.LargeGlyph"), System.Drawing.Image)
        Me.tbtnHighlight.Name = "tbtnHighlight"
        Me.tbtnHighlight.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbClrHigh
        '
        Me.tbClrHigh.Caption = "Select Color"
        Me.tbClrHigh.Edit = Nothing
        Me.tbClrHigh.Id = 107
        Me.tbClrHigh.Name = "tbClrHigh"
        Me.tbClrHigh.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnStamp
        '
        Me.tbtnStamp.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnStamp.Caption = "Stamp"
        Me.tbtnStamp.Id = 108
        Me.tbtnStamp.LargeGlyph = CType(resources.GetObject("tbtnStamp.LargeGlyph"), System.Drawing.Image)
        Me.tbtnStamp.Name = "tbtnStamp"
        Me.tbtnStamp.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtFile_Docs
        '
        Me.tbtFile_Docs.Caption = "File Documents"
        Me.tbtFile_Docs.Id = 109
        Me.tbtFile_Docs.ImageIndex = 15
        Me.tbtFile_Docs.Name = "tbtFile_Docs"
        Me.tbtFile_Docs.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tbtFile_Docs.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        Me.tbtFile_Docs.SmallWithTextWidth = 100
        '
        'tbtnBatesNumber
        '
        Me.tbtnBatesNumber.Caption = "Bates Number"
        Me.tbtnBatesNumber.Glyph = CType(resources.GetObject("tbtnBatesNumber.Glyph"), System.Drawing.Image)
        Me.tbtnBatesNumber.Id = 114
        Me.tbtnBatesNumber.ImageIndex = 63
        Me.tbtnBatesNumber.Name = "tbtnBatesNumber"
        Me.tbtnBatesNumber.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarEditItem19
        '
        Me.BarEditItem19.Caption = "Select Color:"
        Me.BarEditItem19.Edit = Nothing
        Me.BarEditItem19.Id = 116
        Me.BarEditItem19.Name = "BarEditItem19"
        '
        'BarEditItem20
        '
        Me.BarEditItem20.Edit = Nothing
        Me.BarEditItem20.Glyph = CType(resources.GetObject("BarEditItem20.Glyph"), System.Drawing.Image)
        Me.BarEditItem20.Id = 117
        Me.BarEditItem20.Name = "BarEditItem20"
        '
        'BarEditItem21
        '
        Me.BarEditItem21.Edit = Nothing
        Me.BarEditItem21.Id = 118
        Me.BarEditItem21.Name = "BarEditItem21"
        '
        'BarEditItem22
        '
        Me.BarEditItem22.AutoHideEdit = False
        Me.BarEditItem22.CanOpenEdit = False
        Me.BarEditItem22.Edit = Nothing
        Me.BarEditItem22.Id = 119
        Me.BarEditItem22.Name = "BarEditItem22"
        '
        'BarButtonItem56
        '
        Me.BarButtonItem56.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem56.Id = 120
        Me.BarButtonItem56.ImageIndex = 3
        Me.BarButtonItem56.Name = "BarButtonItem56"
        Me.BarButtonItem56.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarButtonItem56.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        'BarButtonItem57
        '
        Me.BarButtonItem57.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem57.Id = 121
        Me.BarButtonItem57.ImageIndex = 14
        Me.BarButtonItem57.Name = "BarButtonItem57"
        Me.BarButtonItem57.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarButtonItem57.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        'BarButtonItem58
        '
        Me.BarButtonItem58.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem58.Id = 122
        Me.BarButtonItem58.ImageIndex = 38
        Me.BarButtonItem58.Name = "BarButtonItem58"
        Me.BarButtonItem58.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarButtonItem58.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        'BarEditItem23
        '
        Me.BarEditItem23.Edit = Nothing
        Me.BarEditItem23.Id = 123
        Me.BarEditItem23.ImageIndex = 3
        Me.BarEditItem23.Name = "BarEditItem23"
        '
        'BarEditItem24
        '
        Me.BarEditItem24.Edit = Nothing
        Me.BarEditItem24.Id = 124
        Me.BarEditItem24.ImageIndex = 14
        Me.BarEditItem24.Name = "BarEditItem24"
        '
        'BarEditItem25
        '
        Me.BarEditItem25.Edit = Nothing
        Me.BarEditItem25.Id = 125
        Me.BarEditItem25.ImageIndex = 45
        Me.BarEditItem25.Name = "BarEditItem25"
        Me.BarEditItem25.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        'BarButtonItem59
        '
        Me.BarButtonItem59.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BarButtonItem59.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BarButtonItem59.Appearance.ForeColor = System.Drawing.Color.Lime
        Me.BarButtonItem59.Appearance.Options.UseBackColor = True
        Me.BarButtonItem59.Appearance.Options.UseBorderColor = True
        Me.BarButtonItem59.Appearance.Options.UseForeColor = True
        Me.BarButtonItem59.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem59.Glyph = CType(resources.GetObject("BarButtonItem59.Glyph"), System.Drawing.Image)
        Me.BarButtonItem59.Id = 126
        Me.BarButtonItem59.Name = "BarButtonItem59"
        Me.BarButtonItem59.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        '
        'BarEditItem26
        '
        Me.BarEditItem26.Caption = "Green"
        Me.BarEditItem26.Edit = Nothing
        Me.BarEditItem26.Id = 127
        Me.BarEditItem26.Name = "BarEditItem26"
        '
        'BarEditItem27
        '
        Me.BarEditItem27.CanOpenEdit = False
        Me.BarEditItem27.Edit = Nothing
        Me.BarEditItem27.Id = 128
        Me.BarEditItem27.Name = "BarEditItem27"
        '
        'popgreen
        '
        Me.popgreen.Caption = "Green"
        Me.popgreen.Edit = Nothing
        Me.popgreen.EditValue = "128, 255, 128"
        Me.popgreen.Id = 129
        Me.popgreen.Name = "popgreen"
        Me.popgreen.Width = 30
        '
        'popyellow
        '
        Me.popyellow.Caption = "Yellow"
        Me.popyellow.Edit = Nothing
        Me.popyellow.EditValue = "255, 255, 128"
        Me.popyellow.Id = 130
        Me.popyellow.Name = "popyellow"
        Me.popyellow.Width = 30
        '
        'BarEditItem30
        '
        Me.BarEditItem30.Edit = Nothing
        Me.BarEditItem30.Glyph = CType(resources.GetObject("BarEditItem30.Glyph"), System.Drawing.Image)
        Me.BarEditItem30.Id = 131
        Me.BarEditItem30.Name = "BarEditItem30"
        '
        'BarButtonItem60
        '
        Me.BarButtonItem60.Id = 132
        Me.BarButtonItem60.LargeImageIndex = 33
        Me.BarButtonItem60.Name = "BarButtonItem60"
        Me.BarButtonItem60.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarEditItem31
        '
        Me.BarEditItem31.Caption = "BarEditItem31"
        Me.BarEditItem31.Edit = Nothing
        Me.BarEditItem31.Id = 133
        Me.BarEditItem31.ImageIndex = 88
        Me.BarEditItem31.Name = "BarEditItem31"
        '
        'BarEditItem32
        '
        Me.BarEditItem32.Edit = Nothing
        Me.BarEditItem32.EditValue = "Approved"
        Me.BarEditItem32.Id = 134
        Me.BarEditItem32.Name = "BarEditItem32"
        Me.BarEditItem32.Width = 70
        '
        'BarEditItem33
        '
        Me.BarEditItem33.Edit = Nothing
        Me.BarEditItem33.EditValue = "Confidential"
        Me.BarEditItem33.Id = 135
        Me.BarEditItem33.Name = "BarEditItem33"
        Me.BarEditItem33.Width = 70
        '
        'poppgbtnSplit
        '
        Me.poppgbtnSplit.Caption = "Split"
        Me.poppgbtnSplit.Id = 136
        Me.poppgbtnSplit.Name = "poppgbtnSplit"
        '
        'poppgNewDoc
        '
        Me.poppgNewDoc.Caption = "Make New Document"
        Me.poppgNewDoc.Id = 137
        Me.poppgNewDoc.Name = "poppgNewDoc"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Delete"
        Me.BarSubItem2.Id = 138
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popbtnpgDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtnpgDeletetillend)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'popbtnpgDelete
        '
        Me.popbtnpgDelete.Caption = "Delete Page"
        Me.popbtnpgDelete.Id = 142
        Me.popbtnpgDelete.Name = "popbtnpgDelete"
        '
        'popbtnpgDeletetillend
        '
        Me.popbtnpgDeletetillend.Caption = "Delete till end"
        Me.popbtnpgDeletetillend.Id = 143
        Me.popbtnpgDeletetillend.Name = "popbtnpgDeletetillend"
        '
        'popDocDelete
        '
        Me.popDocDelete.Caption = "Delete"
        Me.popDocDelete.Id = 139
        Me.popDocDelete.Name = "popDocDelete"
        '
        'popbtndocMergeprev
        '
        Me.popbtndocMergeprev.Caption = "Merge with Prev Doc"
        Me.popbtndocMergeprev.Id = 140
        Me.popbtndocMergeprev.Name = "popbtndocMergeprev"
        '
        'popbtndocMergNext
        '
        Me.popbtndocMergNext.Caption = "Merge with Next Doc"
        Me.popbtndocMergNext.Id = 141
        Me.popbtndocMergNext.Name = "popbtndocMergNext"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Nothing
        Me.BarEditItem1.Id = 144
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Nothing
        Me.BarEditItem2.Id = 145
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "cabinet09.png")
        Me.ImageList3.Images.SetKeyName(1, "cabinet10.png")
        Me.ImageList3.Images.SetKeyName(2, "cabinet11.png")
        Me.ImageList3.Images.SetKeyName(3, "cabinet12.png")
        Me.ImageList3.Images.SetKeyName(4, "cabinet16.png")
        Me.ImageList3.Images.SetKeyName(5, "cabinet17.png")
        Me.ImageList3.Images.SetKeyName(6, "cabinet18.png")
        Me.ImageList3.Images.SetKeyName(7, "cabinet19.png")
        Me.ImageList3.Images.SetKeyName(8, "cabinet23.png")
        Me.ImageList3.Images.SetKeyName(9, "cabinet24.png")
        Me.ImageList3.Images.SetKeyName(10, "cabinet25.png")
        Me.ImageList3.Images.SetKeyName(11, "cabinet26.png")
        Me.ImageList3.Images.SetKeyName(12, "cabinet30.png")
        Me.ImageList3.Images.SetKeyName(13, "delete_16.png")
        Me.ImageList3.Images.SetKeyName(14, "TaskList_16.png")
        Me.ImageList3.Images.SetKeyName(15, "zoomin.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgView, Me.rpgRotate, Me.rpgEdit, Me.rpgRescan, Me.rpgDelete, Me.rpgImageCorr, Me.rpgClarity, Me.rpgColor, Me.rpgReset, Me.rpgMerge, Me.rpgHighlight, Me.rpgBates})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Thumbnail View"
        '
        'rpgView
        '
        Me.rpgView.AllowMinimize = False
        Me.rpgView.ItemLinks.Add(Me.tbtnThumbnail)
        Me.rpgView.ItemLinks.Add(Me.tbtnPageView)
        Me.rpgView.ItemLinks.Add(Me.BarButtonItem52)
        Me.rpgView.Name = "rpgView"
        Me.rpgView.ShowCaptionButton = False
        '
        'rpgRotate
        '
        Me.rpgRotate.ItemLinks.Add(Me.tbtnRotateleft)
        Me.rpgRotate.ItemLinks.Add(Me.tbtnRotateright)
        Me.rpgRotate.ItemLinks.Add(Me.tspnAngle)
        Me.rpgRotate.ItemLinks.Add(Me.tbtnROtate180)
        Me.rpgRotate.ItemLinks.Add(Me.tbtnAutoRotate)
        Me.rpgRotate.ItemLinks.Add(Me.BarButtonItem55)
        Me.rpgRotate.Name = "rpgRotate"
        Me.rpgRotate.ShowCaptionButton = False
        Me.rpgRotate.Text = "Rotate"
        '
        'rpgEdit
        '
        Me.rpgEdit.ItemLinks.Add(Me.tbtnCut)
        Me.rpgEdit.ItemLinks.Add(Me.tbtnCopy)
        Me.rpgEdit.ItemLinks.Add(Me.tbtnPaste)
        Me.rpgEdit.ItemLinks.Add(Me.tbtnDelPg, True)
        Me.rpgEdit.ItemLinks.Add(Me.tbtnDeletetillend)
        Me.rpgEdit.ItemLinks.Add(Me.tbtnDeleteDoc)
        Me.rpgEdit.ItemLinks.Add(Me.tbtnDelblnkpg)
        Me.rpgEdit.ItemLinks.Add(Me.tbtnDeleteBlnkPg)
        Me.rpgEdit.ItemLinks.Add(Me.tbtnSplit, True)
        Me.rpgEdit.Name = "rpgEdit"
        Me.rpgEdit.ShowCaptionButton = False
        Me.rpgEdit.Text = "Edit"
        '
        'rpgRescan
        '
        Me.rpgRescan.ItemLinks.Add(Me.tbtnReplaceRescan)
        Me.rpgRescan.ItemLinks.Add(Me.tbtnInsertRescan)
        Me.rpgRescan.ItemLinks.Add(Me.tbtnReplaceSelRescan)
        Me.rpgRescan.Name = "rpgRescan"
        Me.rpgRescan.ShowCaptionButton = False
        Me.rpgRescan.Text = "Rescan "
        '
        'rpgDelete
        '
        Me.rpgDelete.ItemLinks.Add(Me.tbtnPgViewDelPg)
        Me.rpgDelete.Name = "rpgDelete"
        Me.rpgDelete.ShowCaptionButton = False
        Me.rpgDelete.Text = "Delete"
        Me.rpgDelete.Visible = False
        '
        'rpgImageCorr
        '
        Me.rpgImageCorr.ItemLinks.Add(Me.tbtnDespek)
        Me.rpgImageCorr.ItemLinks.Add(Me.tbtnDeskew, True)
        Me.rpgImageCorr.ItemLinks.Add(Me.tbtnCrop, True)
        Me.rpgImageCorr.ItemLinks.Add(Me.tbtnBorderRemoval, True)
        Me.rpgImageCorr.ItemLinks.Add(Me.tbtnDilate, True)
        Me.rpgImageCorr.ItemLinks.Add(Me.tbtnErode, True)
        Me.rpgImageCorr.Name = "rpgImageCorr"
        Me.rpgImageCorr.ShowCaptionButton = False
        Me.rpgImageCorr.Text = "Image Correction"
        Me.rpgImageCorr.Visible = False
        '
        'rpgClarity
        '
        Me.rpgClarity.ItemLinks.Add(Me.ttBarContrast)
        Me.rpgClarity.ItemLinks.Add(Me.ttbarbrightness)
        Me.rpgClarity.ItemLinks.Add(Me.ttbarGamma)
        Me.rpgClarity.Name = "rpgClarity"
        Me.rpgClarity.ShowCaptionButton = False
        Me.rpgClarity.Text = "Clarity"
        Me.rpgClarity.Visible = False
        '
        'rpgColor
        '
        Me.rpgColor.ItemLinks.Add(Me.tbtnBnW)
        Me.rpgColor.ItemLinks.Add(Me.tbtnGrayS)
        Me.rpgColor.ItemLinks.Add(Me.tbtnRGB)
        Me.rpgColor.Name = "rpgColor"
        Me.rpgColor.ShowCaptionButton = False
        Me.rpgColor.Text = "Color Managment"
        Me.rpgColor.Visible = False
        '
        'rpgReset
        '
        Me.rpgReset.AllowMinimize = False
        Me.rpgReset.AllowTextClipping = False
        Me.rpgReset.ItemLinks.Add(Me.tbtnundo)
        Me.rpgReset.ItemLinks.Add(Me.tbtnredo)
        Me.rpgReset.ItemLinks.Add(Me.tbtnReset)
        Me.rpgReset.Name = "rpgReset"
        Me.rpgReset.ShowCaptionButton = False
        Me.rpgReset.Text = "   Reset   "
        '
        'rpgMerge
        '
        Me.rpgMerge.AllowTextClipping = False
        Me.rpgMerge.ImageIndex = 32
        Me.rpgMerge.ItemLinks.Add(Me.tbtnMrgPrev)
        Me.rpgMerge.ItemLinks.Add(Me.tbtnMrgNext)
        Me.rpgMerge.Name = "rpgMerge"
        Me.rpgMerge.ShowCaptionButton = False
        Me.rpgMerge.Text = "Merge"
        '
        'rpgHighlight
        '
        Me.rpgHighlight.AllowMinimize = False
        Me.rpgHighlight.ItemLinks.Add(Me.tbtnHighlight)
        Me.rpgHighlight.ItemLinks.Add(Me.tbtnStamp, True)
        Me.rpgHighlight.Name = "rpgHighlight"
        Me.rpgHighlight.ShowCaptionButton = False
        Me.rpgHighlight.Text = "Annotation"
        '
        'rpgBates
        '
        Me.rpgBates.ItemLinks.Add(Me.tbtnBatesNumber)
        Me.rpgBates.Name = "rpgBates"
        Me.rpgBates.ShowCaptionButton = False
        Me.rpgBates.Text = "Bates Number"
        Me.rpgBates.Visible = False
        '
        'DvAssembly
        '
        Me.DvAssembly.AspectRatio = New System.Drawing.SizeF(1.7!, 2.2!)
        Me.DvAssembly.ChildTableName = Nothing
        Me.DvAssembly.ChildTablePKName = Nothing
        Me.DvAssembly.CurrentPagePosition = CType(-1, Short)
        Me.DvAssembly.DocFieldName = Nothing
        Me.DvAssembly.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DvAssembly.DocOrderFieldName = Nothing
        Me.DvAssembly.GetFocusedDocInfo = Nothing
        Me.DvAssembly.GetFocusedPageInfo = Nothing
        Me.DvAssembly.ImageFieldName = Nothing
        Me.DvAssembly.InfoFieldName = Nothing
        Me.DvAssembly.Location = New System.Drawing.Point(2, 2)
        Me.DvAssembly.MasterTableName = Nothing
        Me.DvAssembly.MasterTablePKName = Nothing
        Me.DvAssembly.MaxThumbnailSize = 200
        Me.DvAssembly.Name = "DvAssembly"
        Me.DvAssembly.PageOrderFieldName = Nothing
        Me.DvAssembly.ScanDocFolderName = "Scanner"
        Me.DvAssembly.SeparatorHeight = 100
        Me.DvAssembly.Size = New System.Drawing.Size(908, 398)
        Me.DvAssembly.TabIndex = 2
        Me.DvAssembly.Transparancy = CType(150, Short)
        Me.DvAssembly.UserControlMode = CustomLayoutControl.DVViewer.ControlMode.DocumentAssembly
        Me.DvAssembly.ZoomLevel = CType(50, Short)
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.SimpleButton1)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 523)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(912, 41)
        Me.pnlBottom.TabIndex = 3
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(16, 8)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(75, 25)
        Me.SimpleButton1.TabIndex = 0
        Me.SimpleButton1.Text = "OK"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.DvAssembly)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 121)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(912, 402)
        Me.pnlMain.TabIndex = 4
        '
        'frmPDFAssembly
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(931, 564)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.hideContainerRight)
        Me.Controls.Add(Me.RibbonControlScanner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmPDFAssembly"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF Assembly"
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerRight.ResumeLayout(False)
        Me.dpnlRight.ResumeLayout(False)
        CType(Me.RibbonControlScanner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents dpnlRight As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents hideContainerRight As DevExpress.XtraBars.Docking.AutoHideContainer
    Friend WithEvents RibbonControlScanner As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents ImglstSmall As System.Windows.Forms.ImageList
    Friend WithEvents popbtndocMergeNext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ttbarbrightness As DevExpress.XtraBars.BarEditItem
    Friend WithEvents ttBarContrast As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRotateright As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRotateleft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tspnAngle As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem7 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tbtnCut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDelPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeleteDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeletetillend As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem8 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPgViewDelPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDespek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeskew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCrop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnBorderRemoval As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDilate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnErode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRGB As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnBnW As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnGrayS As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ttbarRed As DevExpress.XtraBars.BarEditItem
    Friend WithEvents ttbargreen As DevExpress.XtraBars.BarEditItem
    Friend WithEvents ttbarblue As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tbtnundo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnredo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnReset As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem29 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem30 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnThumbnail As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tbtnPageView As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem31 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeleteBlnkPg As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarEditItem6 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tbtnDelblnkpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnROtate180 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem12 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tbtnReplaceRescan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnInsertRescan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnReplaceSelRescan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem36 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem37 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ttbarGamma As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tbtnMrgPrev As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMrgNext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem52 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnAutoRotate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btxtprefix As DevExpress.XtraBars.BarEditItem
    Friend WithEvents bspnstartnum As DevExpress.XtraBars.BarEditItem
    Friend WithEvents bspndigits As DevExpress.XtraBars.BarEditItem
    Friend WithEvents btxtSuffix As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem5 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem14 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem15 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem16 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem53 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem54 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem17 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem18 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem55 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnHighlight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbClrHigh As DevExpress.XtraBars.BarEditItem
    Friend WithEvents tbtnStamp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtFile_Docs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnBatesNumber As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem19 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem20 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem21 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem22 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem56 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem57 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem58 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem23 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem24 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem25 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem59 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem26 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem27 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents popgreen As DevExpress.XtraBars.BarEditItem
    Friend WithEvents popyellow As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem30 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem60 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem31 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem32 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem33 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents poppgbtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poppgNewDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popbtnpgDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnpgDeletetillend As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDocDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtndocMergeprev As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtndocMergNext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgView As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgRotate As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public WithEvents rpgEdit As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgRescan As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgDelete As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgImageCorr As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgClarity As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgColor As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgReset As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgMerge As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgHighlight As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgBates As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents DvAssembly As CustomLayoutControl.DVViewer
    Friend WithEvents pnlBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
