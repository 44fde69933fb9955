Imports DevExpress.XtraBars
Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPDFViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPDFViewer))
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.btnPrint = New DevExpress.XtraBars.BarButtonItem
        Me.btnZoomOut = New DevExpress.XtraBars.BarButtonItem
        Me.btnZoomIn = New DevExpress.XtraBars.BarButtonItem
        Me.btnRotateRight = New DevExpress.XtraBars.BarButtonItem
        Me.btnRotateLeft = New DevExpress.XtraBars.BarButtonItem
        Me.btnFitWidth = New DevExpress.XtraBars.BarButtonItem
        Me.btnActualSize = New DevExpress.XtraBars.BarButtonItem
        Me.btnFitPage = New DevExpress.XtraBars.BarButtonItem
        Me.btnFind = New DevExpress.XtraBars.BarButtonItem
        Me.btnSinglePage = New DevExpress.XtraBars.BarButtonItem
        Me.btnContPage = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnFirstPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnPrevPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbstNoOfPage = New DevExpress.XtraBars.BarStaticItem
        Me.tbtnNextPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnLastPg = New DevExpress.XtraBars.BarButtonItem
        Me.btnCheckout = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.miThumbnail = New DevExpress.XtraBars.BarCheckItem
        Me.miProfile = New DevExpress.XtraBars.BarCheckItem
        Me.miDocNotes = New DevExpress.XtraBars.BarCheckItem
        Me.Bar4 = New DevExpress.XtraBars.Bar
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem
        Me.tbtnPrevPict = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnFileName = New DevExpress.XtraBars.BarStaticItem
        Me.tbtnNextPict = New DevExpress.XtraBars.BarButtonItem
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.dcProfileProp = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl
        Me.ProfileWindow = New DevExpress.XtraEditors.GroupControl
        Me.cmdEditProfile = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnSaveProfile = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCloseProfile = New DevExpress.XtraEditors.SimpleButton
        Me.ProfileProperties1 = New ZenvaVan.ProfileProperties
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.DocNotesWindow = New ZenvaVan.ctlDocumentNotes
        Me.dcThumbnai = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.imglstPreview = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.GdViewer1 = New GdPicture.GdViewer
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dcProfileProp.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfile.SuspendLayout()
        CType(Me.ProfileWindow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProfileWindow.SuspendLayout()
        Me.dcThumbnai.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        CType(Me.imglstPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bar2
        '
        Me.Bar2.BarItemHorzIndent = 4
        Me.Bar2.BarName = "Custom 1"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.FloatLocation = New System.Drawing.Point(464, 251)
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.RotateWhenVertical = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Custom 1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar4})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imglstPreview
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnPrint, Me.btnZoomIn, Me.btnZoomOut, Me.btnRotateLeft, Me.btnRotateRight, Me.btnActualSize, Me.btnFitPage, Me.btnFitWidth, Me.btnFind, Me.tbtnFirstPg, Me.tbtnPrevPg, Me.tbstNoOfPage, Me.tbtnNextPg, Me.tbtnLastPg, Me.btnSinglePage, Me.btnContPage, Me.BarStaticItem2, Me.BarStaticItem3, Me.tbtnFileName, Me.tbtnPrevPict, Me.tbtnNextPict, Me.btnCheckout, Me.miThumbnail, Me.miProfile, Me.miDocNotes, Me.BarSubItem1})
        Me.BarManager1.MaxItemId = 31
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1})
        Me.BarManager1.StatusBar = Me.Bar4
        '
        'Bar1
        '
        Me.Bar1.BarItemHorzIndent = 4
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.btnZoomOut), New DevExpress.XtraBars.LinkPersistInfo(Me.btnZoomIn), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRotateRight, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRotateLeft), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFitWidth, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnActualSize), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFitPage), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFind, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSinglePage), New DevExpress.XtraBars.LinkPersistInfo(Me.btnContPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFirstPg, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrevPg), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.tbstNoOfPage, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard, "", ""), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextPg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLastPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCheckout, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.RotateWhenVertical = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'btnPrint
        '
        Me.btnPrint.Hint = "Print"
        Me.btnPrint.Id = 0
        Me.btnPrint.ImageIndex = 6
        Me.btnPrint.Name = "btnPrint"
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Hint = "Zoom Out"
        Me.btnZoomOut.Id = 2
        Me.btnZoomOut.ImageIndex = 12
        Me.btnZoomOut.Name = "btnZoomOut"
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Glyph = CType(resources.GetObject("btnZoomIn.Glyph"), System.Drawing.Image)
        Me.btnZoomIn.Hint = "Zoom In"
        Me.btnZoomIn.Id = 1
        Me.btnZoomIn.ImageIndex = 11
        Me.btnZoomIn.Name = "btnZoomIn"
        '
        'btnRotateRight
        '
        Me.btnRotateRight.Hint = "Rotate Clockwise"
        Me.btnRotateRight.Id = 4
        Me.btnRotateRight.ImageIndex = 10
        Me.btnRotateRight.Name = "btnRotateRight"
        '
        'btnRotateLeft
        '
        Me.btnRotateLeft.Hint = "Rotate Anti-Clockwise"
        Me.btnRotateLeft.Id = 3
        Me.btnRotateLeft.ImageIndex = 9
        Me.btnRotateLeft.Name = "btnRotateLeft"
        '
        'btnFitWidth
        '
        Me.btnFitWidth.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnFitWidth.Hint = "Fit Width"
        Me.btnFitWidth.Id = 7
        Me.btnFitWidth.ImageIndex = 8
        Me.btnFitWidth.Name = "btnFitWidth"
        '
        'btnActualSize
        '
        Me.btnActualSize.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnActualSize.Hint = "Actual Size"
        Me.btnActualSize.Id = 5
        Me.btnActualSize.ImageIndex = 5
        Me.btnActualSize.Name = "btnActualSize"
        '
        'btnFitPage
        '
        Me.btnFitPage.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnFitPage.Hint = "Fit Window"
        Me.btnFitPage.Id = 6
        Me.btnFitPage.ImageIndex = 4
        Me.btnFitPage.Name = "btnFitPage"
        '
        'btnFind
        '
        Me.btnFind.Hint = "Find"
        Me.btnFind.Id = 8
        Me.btnFind.ImageIndex = 7
        Me.btnFind.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F)
        Me.btnFind.Name = "btnFind"
        '
        'btnSinglePage
        '
        Me.btnSinglePage.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnSinglePage.Down = True
        Me.btnSinglePage.Hint = "Single Page Layout"
        Me.btnSinglePage.Id = 14
        Me.btnSinglePage.ImageIndex = 14
        Me.btnSinglePage.Name = "btnSinglePage"
        '
        'btnContPage
        '
        Me.btnContPage.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnContPage.Hint = "Continuous Page Layout"
        Me.btnContPage.Id = 15
        Me.btnContPage.ImageIndex = 13
        Me.btnContPage.Name = "btnContPage"
        '
        'tbtnFirstPg
        '
        Me.tbtnFirstPg.Hint = "First Page"
        Me.tbtnFirstPg.Id = 9
        Me.tbtnFirstPg.ImageIndex = 0
        Me.tbtnFirstPg.Name = "tbtnFirstPg"
        '
        'tbtnPrevPg
        '
        Me.tbtnPrevPg.Hint = "Previous Page"
        Me.tbtnPrevPg.Id = 10
        Me.tbtnPrevPg.ImageIndex = 3
        Me.tbtnPrevPg.Name = "tbtnPrevPg"
        '
        'tbstNoOfPage
        '
        Me.tbstNoOfPage.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.tbstNoOfPage.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbstNoOfPage.Caption = "Page:"
        Me.tbstNoOfPage.Hint = "Number of pages"
        Me.tbstNoOfPage.Id = 11
        Me.tbstNoOfPage.Name = "tbstNoOfPage"
        Me.tbstNoOfPage.TextAlignment = System.Drawing.StringAlignment.Center
        Me.tbstNoOfPage.Width = 85
        '
        'tbtnNextPg
        '
        Me.tbtnNextPg.Hint = "Next Page"
        Me.tbtnNextPg.Id = 12
        Me.tbtnNextPg.ImageIndex = 2
        Me.tbtnNextPg.Name = "tbtnNextPg"
        '
        'tbtnLastPg
        '
        Me.tbtnLastPg.Hint = "Last Page"
        Me.tbtnLastPg.Id = 13
        Me.tbtnLastPg.ImageIndex = 1
        Me.tbtnLastPg.Name = "tbtnLastPg"
        '
        'btnCheckout
        '
        Me.btnCheckout.Caption = "&Edit (check out)"
        Me.btnCheckout.Glyph = CType(resources.GetObject("btnCheckout.Glyph"), System.Drawing.Image)
        Me.btnCheckout.Hint = "Checkout this file for editing"
        Me.btnCheckout.Id = 23
        Me.btnCheckout.Name = "btnCheckout"
        Me.btnCheckout.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "&View"
        Me.BarSubItem1.Glyph = CType(resources.GetObject("BarSubItem1.Glyph"), System.Drawing.Image)
        Me.BarSubItem1.Id = 30
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miThumbnail), New DevExpress.XtraBars.LinkPersistInfo(Me.miProfile), New DevExpress.XtraBars.LinkPersistInfo(Me.miDocNotes)})
        Me.BarSubItem1.Name = "BarSubItem1"
        Me.BarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'miThumbnail
        '
        Me.miThumbnail.Caption = "&Thumbnails"
        Me.miThumbnail.Id = 27
        Me.miThumbnail.Name = "miThumbnail"
        '
        'miProfile
        '
        Me.miProfile.Caption = "Document &Profile"
        Me.miProfile.Id = 28
        Me.miProfile.Name = "miProfile"
        '
        'miDocNotes
        '
        Me.miDocNotes.Caption = "&Document Notes"
        Me.miDocNotes.Id = 29
        Me.miDocNotes.Name = "miDocNotes"
        '
        'Bar4
        '
        Me.Bar4.BarName = "Status bar"
        Me.Bar4.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar4.DockCol = 0
        Me.Bar4.DockRow = 0
        Me.Bar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrevPict), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFileName), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextPict), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem3)})
        Me.Bar4.OptionsBar.AllowQuickCustomization = False
        Me.Bar4.OptionsBar.DrawDragBorder = False
        Me.Bar4.OptionsBar.UseWholeRow = True
        Me.Bar4.Text = "Status bar"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.Id = 16
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem2.Width = 32
        '
        'tbtnPrevPict
        '
        Me.tbtnPrevPict.Hint = "Previous File"
        Me.tbtnPrevPict.Id = 19
        Me.tbtnPrevPict.ImageIndex = 3
        Me.tbtnPrevPict.Name = "tbtnPrevPict"
        '
        'tbtnFileName
        '
        Me.tbtnFileName.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.tbtnFileName.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbtnFileName.Caption = "File:"
        Me.tbtnFileName.Id = 18
        Me.tbtnFileName.Name = "tbtnFileName"
        Me.tbtnFileName.TextAlignment = System.Drawing.StringAlignment.Center
        Me.tbtnFileName.Width = 200
        '
        'tbtnNextPict
        '
        Me.tbtnNextPict.Hint = "Next File"
        Me.tbtnNextPict.Id = 20
        Me.tbtnNextPict.ImageIndex = 2
        Me.tbtnNextPict.Name = "tbtnNextPict"
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem3.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem3.Id = 17
        Me.BarStaticItem3.Name = "BarStaticItem3"
        Me.BarStaticItem3.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem3.Width = 32
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(984, 25)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 637)
        Me.barDockControlBottom.Size = New System.Drawing.Size(984, 27)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 25)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 612)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(984, 25)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 612)
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.dcProfileProp, Me.dcThumbnai})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'dcProfileProp
        '
        Me.dcProfileProp.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.dcProfileProp.Appearance.Options.UseBackColor = True
        Me.dcProfileProp.Controls.Add(Me.DockPanel1_Container)
        Me.dcProfileProp.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dcProfileProp.ID = New System.Guid("b06df561-2fed-4997-9fd5-5a6f9deda11b")
        Me.dcProfileProp.Location = New System.Drawing.Point(749, 25)
        Me.dcProfileProp.Name = "dcProfileProp"
        Me.dcProfileProp.Options.AllowDockBottom = False
        Me.dcProfileProp.Options.AllowDockFill = False
        Me.dcProfileProp.Options.AllowDockLeft = False
        Me.dcProfileProp.Options.AllowDockTop = False
        Me.dcProfileProp.Options.AllowFloating = False
        Me.dcProfileProp.Options.FloatOnDblClick = False
        Me.dcProfileProp.Options.ShowMaximizeButton = False
        Me.dcProfileProp.OriginalSize = New System.Drawing.Size(235, 200)
        Me.dcProfileProp.Size = New System.Drawing.Size(235, 612)
        Me.dcProfileProp.Text = "Document Profile / Document Notes"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.pnlProfile)
        Me.DockPanel1_Container.Controls.Add(Me.SplitterControl1)
        Me.DockPanel1_Container.Controls.Add(Me.DocNotesWindow)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(3, 25)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(229, 584)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'pnlProfile
        '
        Me.pnlProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProfile.Controls.Add(Me.ProfileWindow)
        Me.pnlProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProfile.Location = New System.Drawing.Point(0, 0)
        Me.pnlProfile.Name = "pnlProfile"
        Me.pnlProfile.Size = New System.Drawing.Size(229, 239)
        Me.pnlProfile.TabIndex = 2
        '
        'ProfileWindow
        '
        Me.ProfileWindow.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProfileWindow.AppearanceCaption.Options.UseFont = True
        Me.ProfileWindow.Controls.Add(Me.cmdEditProfile)
        Me.ProfileWindow.Controls.Add(Me.btnCancel)
        Me.ProfileWindow.Controls.Add(Me.btnSaveProfile)
        Me.ProfileWindow.Controls.Add(Me.cmdCloseProfile)
        Me.ProfileWindow.Controls.Add(Me.ProfileProperties1)
        Me.ProfileWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfileWindow.Location = New System.Drawing.Point(0, 0)
        Me.ProfileWindow.Name = "ProfileWindow"
        Me.ProfileWindow.Size = New System.Drawing.Size(229, 239)
        Me.ProfileWindow.TabIndex = 2
        Me.ProfileWindow.Text = "Document Profile"
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.AllowFocus = False
        Me.cmdEditProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditProfile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditProfile.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdEditProfile.Appearance.Options.UseBackColor = True
        Me.cmdEditProfile.Appearance.Options.UseFont = True
        Me.cmdEditProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdEditProfile.Image = CType(resources.GetObject("cmdEditProfile.Image"), System.Drawing.Image)
        Me.cmdEditProfile.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdEditProfile.Location = New System.Drawing.Point(190, 2)
        Me.cmdEditProfile.Name = "cmdEditProfile"
        Me.cmdEditProfile.Size = New System.Drawing.Size(16, 16)
        Me.cmdEditProfile.TabIndex = 34
        Me.cmdEditProfile.ToolTip = "Edit Profile"
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(70, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 20)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.ToolTip = "Cancel"
        Me.btnCancel.Visible = False
        '
        'btnSaveProfile
        '
        Me.btnSaveProfile.Image = CType(resources.GetObject("btnSaveProfile.Image"), System.Drawing.Image)
        Me.btnSaveProfile.Location = New System.Drawing.Point(4, 1)
        Me.btnSaveProfile.Name = "btnSaveProfile"
        Me.btnSaveProfile.Size = New System.Drawing.Size(62, 20)
        Me.btnSaveProfile.TabIndex = 8
        Me.btnSaveProfile.Text = "Save"
        Me.btnSaveProfile.ToolTip = "Save"
        Me.btnSaveProfile.Visible = False
        '
        'cmdCloseProfile
        '
        Me.cmdCloseProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloseProfile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdCloseProfile.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloseProfile.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdCloseProfile.Appearance.Options.UseBackColor = True
        Me.cmdCloseProfile.Appearance.Options.UseFont = True
        Me.cmdCloseProfile.Appearance.Options.UseForeColor = True
        Me.cmdCloseProfile.Appearance.Options.UseTextOptions = True
        Me.cmdCloseProfile.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCloseProfile.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdCloseProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdCloseProfile.Image = CType(resources.GetObject("cmdCloseProfile.Image"), System.Drawing.Image)
        Me.cmdCloseProfile.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdCloseProfile.Location = New System.Drawing.Point(209, 3)
        Me.cmdCloseProfile.Name = "cmdCloseProfile"
        Me.cmdCloseProfile.Size = New System.Drawing.Size(16, 16)
        Me.cmdCloseProfile.TabIndex = 7
        Me.cmdCloseProfile.ToolTip = "Close"
        '
        'ProfileProperties1
        '
        Me.ProfileProperties1.AllowEdit = False
        Me.ProfileProperties1.blnFoldrProf = False
        Me.ProfileProperties1.Default_ProfileID = ""
        Me.ProfileProperties1.Desc = Nothing
        Me.ProfileProperties1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfileProperties1.FileName = Nothing
        Me.ProfileProperties1.FilenamePath = Nothing
        Me.ProfileProperties1.FolderPath = Nothing
        Me.ProfileProperties1.GridBorerStyle = False
        Me.ProfileProperties1.Location = New System.Drawing.Point(2, 24)
        Me.ProfileProperties1.Name = "ProfileProperties1"
        Me.ProfileProperties1.OCR = 0
        Me.ProfileProperties1.ProfileId = ""
        Me.ProfileProperties1.RightPanelProfile = False
        Me.ProfileProperties1.Sectionid = Nothing
        Me.ProfileProperties1.Show_lkpProfile = True
        Me.ProfileProperties1.Size = New System.Drawing.Size(225, 213)
        Me.ProfileProperties1.TabIndex = 0
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.SplitterControl1.Appearance.Options.UseBackColor = True
        Me.SplitterControl1.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterControl1.Location = New System.Drawing.Point(0, 239)
        Me.SplitterControl1.LookAndFeel.SkinName = "Seven Classic"
        Me.SplitterControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(229, 5)
        Me.SplitterControl1.TabIndex = 4
        Me.SplitterControl1.TabStop = False
        '
        'DocNotesWindow
        '
        Me.DocNotesWindow.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DocNotesWindow.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DocNotesWindow.EnableEditButton = True
        Me.DocNotesWindow.FileFolderId = Nothing
        Me.DocNotesWindow.IsMainForm = False
        Me.DocNotesWindow.Location = New System.Drawing.Point(0, 244)
        Me.DocNotesWindow.MinimumSize = New System.Drawing.Size(197, 120)
        Me.DocNotesWindow.Name = "DocNotesWindow"
        Me.DocNotesWindow.Notes = Nothing
        Me.DocNotesWindow.OWNERID = Nothing
        Me.DocNotesWindow.SecurityID = Nothing
        Me.DocNotesWindow.Size = New System.Drawing.Size(229, 340)
        Me.DocNotesWindow.TabIndex = 0
        '
        'dcThumbnai
        '
        Me.dcThumbnai.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.dcThumbnai.Appearance.Options.UseBackColor = True
        Me.dcThumbnai.Controls.Add(Me.DockPanel2_Container)
        Me.dcThumbnai.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.dcThumbnai.ID = New System.Guid("4c2a81e8-852c-4a40-84ad-dd78ec187fc2")
        Me.dcThumbnai.Location = New System.Drawing.Point(0, 25)
        Me.dcThumbnai.Name = "dcThumbnai"
        Me.dcThumbnai.Options.AllowDockBottom = False
        Me.dcThumbnai.Options.AllowDockFill = False
        Me.dcThumbnai.Options.AllowDockRight = False
        Me.dcThumbnai.Options.AllowDockTop = False
        Me.dcThumbnai.Options.AllowFloating = False
        Me.dcThumbnai.Options.FloatOnDblClick = False
        Me.dcThumbnai.Options.ShowMaximizeButton = False
        Me.dcThumbnai.OriginalSize = New System.Drawing.Size(160, 200)
        Me.dcThumbnai.Size = New System.Drawing.Size(160, 612)
        Me.dcThumbnai.Text = "Thumbnails"
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.ListView1)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(3, 25)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(154, 584)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'ListView1
        '
        Me.ListView1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.ListView1.AutoArrange = False
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.HideSelection = False
        Me.ListView1.ImeMode = System.Windows.Forms.ImeMode.HangulFull
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(154, 584)
        Me.ListView1.TabIndex = 3
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'imglstPreview
        '
        Me.imglstPreview.ImageStream = CType(resources.GetObject("imglstPreview.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstPreview.Images.SetKeyName(0, "FirstPage.png")
        Me.imglstPreview.Images.SetKeyName(1, "LastPage.png")
        Me.imglstPreview.Images.SetKeyName(2, "NextPage.png")
        Me.imglstPreview.Images.SetKeyName(3, "Previous.png")
        Me.imglstPreview.Images.SetKeyName(4, "Fit_Page_1.png")
        Me.imglstPreview.Images.SetKeyName(5, "Actual_Size_1.png")
        Me.imglstPreview.Images.SetKeyName(7, "find.png")
        Me.imglstPreview.Images.SetKeyName(8, "fit-width.png")
        Me.imglstPreview.Images.SetKeyName(9, "rotate_left.png")
        Me.imglstPreview.Images.SetKeyName(10, "rotate_right.png")
        Me.imglstPreview.Images.SetKeyName(11, "zoom-1.png")
        Me.imglstPreview.Images.SetKeyName(12, "zoom-2.png")
        Me.imglstPreview.Images.SetKeyName(13, "contpage.png")
        Me.imglstPreview.Images.SetKeyName(14, "singlepage.png")
        Me.imglstPreview.Images.SetKeyName(15, "properties.png")
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'GdViewer1
        '
        Me.GdViewer1.AnimateGIF = False
        Me.GdViewer1.BackColor = System.Drawing.Color.Gray
        Me.GdViewer1.BackgroundImage = Nothing
        Me.GdViewer1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GdViewer1.ContinuousViewMode = True
        Me.GdViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GdViewer1.DisplayQuality = GdPicture.DisplayQuality.High
        Me.GdViewer1.DisplayQualityAuto = True
        Me.GdViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GdViewer1.DocumentAlignment = GdPicture.ViewerDocumentAlignment.Center
        Me.GdViewer1.DocumentPosition = GdPicture.ViewerDocumentPosition.Top
        Me.GdViewer1.EnableMenu = False
        Me.GdViewer1.EnableMouseWheel = True
        Me.GdViewer1.ForceScrollBars = False
        Me.GdViewer1.ForceTemporaryModeForImage = False
        Me.GdViewer1.ForceTemporaryModeForPDF = False
        Me.GdViewer1.ForeColor = System.Drawing.Color.Black
        Me.GdViewer1.Gamma = 1.0!
        Me.GdViewer1.IgnoreDocumentResolution = False
        Me.GdViewer1.KeepDocumentPosition = False
        Me.GdViewer1.Location = New System.Drawing.Point(160, 25)
        Me.GdViewer1.LockViewer = False
        Me.GdViewer1.MouseButtonForMouseMode = GdPicture.MouseButton.Left
        Me.GdViewer1.MouseMode = GdPicture.ViewerMouseMode.Thumbnail
        Me.GdViewer1.MouseWheelMode = GdPicture.ViewerMouseWheelMode.Zoom
        Me.GdViewer1.Name = "GdViewer1"
        Me.GdViewer1.OptimizeDrawingSpeed = True
        Me.GdViewer1.PdfDisplayFormField = True
        Me.GdViewer1.PdfEnableLinks = True
        Me.GdViewer1.PDFShowDialogForPassword = True
        Me.GdViewer1.RectBorderColor = System.Drawing.Color.Black
        Me.GdViewer1.RectBorderSize = 1
        Me.GdViewer1.RectIsEditable = True
        Me.GdViewer1.RegionsAreEditable = True
        Me.GdViewer1.ScrollBars = True
        Me.GdViewer1.ScrollLargeChange = CType(50, Short)
        Me.GdViewer1.ScrollSmallChange = CType(1, Short)
        Me.GdViewer1.SilentMode = False
        Me.GdViewer1.Size = New System.Drawing.Size(589, 612)
        Me.GdViewer1.TabIndex = 4
        Me.GdViewer1.Zoom = 0.001R
        Me.GdViewer1.ZoomCenterAtMousePosition = False
        Me.GdViewer1.ZoomMode = GdPicture.ViewerZoomMode.FitPage
        Me.GdViewer1.ZoomStep = 25
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(120, 120)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmPDFViewer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(984, 664)
        Me.Controls.Add(Me.GdViewer1)
        Me.Controls.Add(Me.dcThumbnai)
        Me.Controls.Add(Me.dcProfileProp)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmPDFViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dcProfileProp.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfile.ResumeLayout(False)
        CType(Me.ProfileWindow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProfileWindow.ResumeLayout(False)
        Me.dcThumbnai.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        CType(Me.imglstPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnZoomIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnZoomOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnRotateLeft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnRotateRight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnActualSize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFitPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFitWidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnFind As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFirstPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrevPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbstNoOfPage As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnNextPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLastPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSinglePage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnContPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imglstPreview As DevExpress.Utils.ImageCollection
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnPrevPict As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFileName As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnNextPict As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents GdViewer1 As GdPicture.GdViewer
    Friend WithEvents dcThumbnai As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents dcProfileProp As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents ProfileProperties1 As ZenvaVan.ProfileProperties
    Friend WithEvents btnCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents ProfileWindow As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdCloseProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DocNotesWindow As ZenvaVan.ctlDocumentNotes
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents miThumbnail As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miProfile As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents miDocNotes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
