Namespace DranoLia
Partial Class frmPreviewPdf
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreviewPdf))
        Me.barPreview = New DevExpress.XtraBars.BarManager
        Me.barPrevw = New DevExpress.XtraBars.Bar
        Me.tbtnprint = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnZoomOut = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnZoomIn = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnRotate = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnAntiRotate = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnActualSize = New DevExpress.XtraBars.BarButtonItem
        Me.tbtFitPage = New DevExpress.XtraBars.BarButtonItem
        Me.tbtbFitwidth = New DevExpress.XtraBars.BarButtonItem
        Me.btnSearch = New DevExpress.XtraBars.BarButtonItem
        Me.btnPgLytCont = New DevExpress.XtraBars.BarButtonItem
        Me.btnPglytSingle = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnFirstPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnPrevPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbstNoOfPage = New DevExpress.XtraBars.BarStaticItem
        Me.tbtnNextPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnLastPg = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnProp = New DevExpress.XtraBars.BarButtonItem
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
        Me.tbtnPrevPict = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnFileName = New DevExpress.XtraBars.BarStaticItem
        Me.tbtnNextPict = New DevExpress.XtraBars.BarButtonItem
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.imglstPreview = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tbtnFirstPic = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnPrevPic = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnNextPic = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnLastPic = New DevExpress.XtraBars.BarButtonItem
        Me.btnprevpic = New DevExpress.XtraBars.BarButtonItem
        Me.btnnextpic = New DevExpress.XtraBars.BarButtonItem
        Me.tbtnPicture = New DevExpress.XtraBars.BarStaticItem
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem
        Me.barStaticFile = New DevExpress.XtraBars.BarStaticItem
        Me.btnxtraspc = New DevExpress.XtraBars.BarStaticItem
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.AxVSPDFEditViewer = New AxVSPDFEditorX.AxVSPDFEdit
        Me.pbxpreview = New DevExpress.XtraEditors.PictureEdit
        Me.PrintingSystem1 = New DevExpress.XtraPrinting.PrintingSystem(Me.components)
        CType(Me.barPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.AxVSPDFEditViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxpreview.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barPreview
        '
        Me.barPreview.AllowCustomization = False
        Me.barPreview.AllowQuickCustomization = False
        Me.barPreview.AllowShowToolbarsPopup = False
        Me.barPreview.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.barPrevw, Me.Bar1})
        Me.barPreview.DockControls.Add(Me.barDockControlTop)
        Me.barPreview.DockControls.Add(Me.barDockControlBottom)
        Me.barPreview.DockControls.Add(Me.barDockControlLeft)
        Me.barPreview.DockControls.Add(Me.barDockControlRight)
        Me.barPreview.Form = Me
        Me.barPreview.Images = Me.imglstPreview
        Me.barPreview.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbtnZoomOut, Me.tbtnZoomIn, Me.tbtnRotate, Me.tbtnAntiRotate, Me.tbtnFirstPg, Me.tbtnPrevPg, Me.tbstNoOfPage, Me.tbtnNextPg, Me.tbtnLastPg, Me.tbtnActualSize, Me.tbtFitPage, Me.tbtbFitwidth, Me.tbtnFirstPic, Me.tbtnPrevPic, Me.tbtnNextPic, Me.tbtnLastPic, Me.btnprevpic, Me.btnnextpic, Me.tbtnPicture, Me.BarEditItem1, Me.BarEditItem2, Me.barStaticFile, Me.tbtnprint, Me.btnSearch, Me.btnPgLytCont, Me.btnPglytSingle, Me.btnxtraspc, Me.BarStaticItem2, Me.BarStaticItem1, Me.tbtnPrevPict, Me.tbtnNextPict, Me.tbtnFileName, Me.BarStaticItem3, Me.tbtnProp})
        Me.barPreview.MaxItemId = 50
        Me.barPreview.StatusBar = Me.Bar1
        '
        'barPrevw
        '
        Me.barPrevw.BarItemHorzIndent = 4
        Me.barPrevw.BarName = "Custom 1"
        Me.barPrevw.DockCol = 0
        Me.barPrevw.DockRow = 0
        Me.barPrevw.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barPrevw.FloatLocation = New System.Drawing.Point(464, 251)
        Me.barPrevw.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnprint), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnZoomOut), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnZoomIn), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRotate, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnAntiRotate), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnActualSize, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtFitPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtbFitwidth), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSearch, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPgLytCont), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPglytSingle), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFirstPg, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrevPg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbstNoOfPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextPg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLastPg), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnProp, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.barPrevw.OptionsBar.AllowQuickCustomization = False
        Me.barPrevw.OptionsBar.DisableCustomization = True
        Me.barPrevw.OptionsBar.DrawDragBorder = False
        Me.barPrevw.OptionsBar.RotateWhenVertical = False
        Me.barPrevw.OptionsBar.UseWholeRow = True
        Me.barPrevw.Text = "Custom 1"
        '
        'tbtnprint
        '
        Me.tbtnprint.Hint = "Print"
        Me.tbtnprint.Id = 37
        Me.tbtnprint.ImageIndex = 21
        Me.tbtnprint.Name = "tbtnprint"
        '
        'tbtnZoomOut
        '
        Me.tbtnZoomOut.Description = "Zoom Out"
        Me.tbtnZoomOut.Hint = "Zoom Out"
        Me.tbtnZoomOut.Id = 0
        Me.tbtnZoomOut.ImageIndex = 19
        Me.tbtnZoomOut.Name = "tbtnZoomOut"
        '
        'tbtnZoomIn
        '
        Me.tbtnZoomIn.Description = "Zoom In"
        Me.tbtnZoomIn.Hint = "Zoom In"
        Me.tbtnZoomIn.Id = 1
        Me.tbtnZoomIn.ImageIndex = 20
        Me.tbtnZoomIn.Name = "tbtnZoomIn"
        '
        'tbtnRotate
        '
        Me.tbtnRotate.Description = "Rotate Clockwise"
        Me.tbtnRotate.Hint = "Rotate Clockwise"
        Me.tbtnRotate.Id = 2
        Me.tbtnRotate.ImageIndex = 24
        Me.tbtnRotate.Name = "tbtnRotate"
        '
        'tbtnAntiRotate
        '
        Me.tbtnAntiRotate.Description = "Rotate anti-clockwise"
        Me.tbtnAntiRotate.Hint = "Rotate Anti-Clockwise"
        Me.tbtnAntiRotate.Id = 3
        Me.tbtnAntiRotate.ImageIndex = 23
        Me.tbtnAntiRotate.Name = "tbtnAntiRotate"
        '
        'tbtnActualSize
        '
        Me.tbtnActualSize.Hint = "Actual Size"
        Me.tbtnActualSize.Id = 22
        Me.tbtnActualSize.ImageIndex = 18
        Me.tbtnActualSize.Name = "tbtnActualSize"
        '
        'tbtFitPage
        '
        Me.tbtFitPage.Hint = "Fit Window"
        Me.tbtFitPage.Id = 23
        Me.tbtFitPage.ImageIndex = 17
        Me.tbtFitPage.Name = "tbtFitPage"
        '
        'tbtbFitwidth
        '
        Me.tbtbFitwidth.Caption = "FitTowd"
        Me.tbtbFitwidth.Hint = "Fit Width"
        Me.tbtbFitwidth.Id = 24
        Me.tbtbFitwidth.ImageIndex = 22
        Me.tbtbFitwidth.Name = "tbtbFitwidth"
        '
        'btnSearch
        '
        Me.btnSearch.Caption = "BarButtonItem1"
        Me.btnSearch.Hint = "Find"
        Me.btnSearch.Id = 38
        Me.btnSearch.ImageIndex = 16
        Me.btnSearch.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.btnSearch.Name = "btnSearch"
        '
        'btnPgLytCont
        '
        Me.btnPgLytCont.Caption = "L"
        Me.btnPgLytCont.Glyph = CType(resources.GetObject("btnPgLytCont.Glyph"), System.Drawing.Image)
        Me.btnPgLytCont.Hint = "Continuous Page Layout"
        Me.btnPgLytCont.Id = 39
        Me.btnPgLytCont.Name = "btnPgLytCont"
        '
        'btnPglytSingle
        '
        Me.btnPglytSingle.Caption = "s"
        Me.btnPglytSingle.Glyph = CType(resources.GetObject("btnPglytSingle.Glyph"), System.Drawing.Image)
        Me.btnPglytSingle.Hint = "Single Page Layout"
        Me.btnPglytSingle.Id = 40
        Me.btnPglytSingle.Name = "btnPglytSingle"
        '
        'tbtnFirstPg
        '
        Me.tbtnFirstPg.Caption = "|<<"
        Me.tbtnFirstPg.Description = "First Page"
        Me.tbtnFirstPg.Hint = "First Page"
        Me.tbtnFirstPg.Id = 6
        Me.tbtnFirstPg.ImageIndex = 0
        Me.tbtnFirstPg.Name = "tbtnFirstPg"
        '
        'tbtnPrevPg
        '
        Me.tbtnPrevPg.Caption = "<"
        Me.tbtnPrevPg.Description = "Previous Page"
        Me.tbtnPrevPg.Hint = "Previous Page"
        Me.tbtnPrevPg.Id = 7
        Me.tbtnPrevPg.ImageIndex = 3
        Me.tbtnPrevPg.Name = "tbtnPrevPg"
        '
        'tbstNoOfPage
        '
        Me.tbstNoOfPage.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbstNoOfPage.Caption = "Page:          "
        Me.tbstNoOfPage.Description = "Number of pages"
        Me.tbstNoOfPage.Hint = "Number of pages"
        Me.tbstNoOfPage.Id = 8
        Me.tbstNoOfPage.Name = "tbstNoOfPage"
        Me.tbstNoOfPage.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'tbtnNextPg
        '
        Me.tbtnNextPg.Description = "Next Page"
        Me.tbtnNextPg.Hint = "Next Page"
        Me.tbtnNextPg.Id = 9
        Me.tbtnNextPg.ImageIndex = 2
        Me.tbtnNextPg.Name = "tbtnNextPg"
        '
        'tbtnLastPg
        '
        Me.tbtnLastPg.Caption = ">>|"
        Me.tbtnLastPg.CloseSubMenuOnClick = False
        Me.tbtnLastPg.Description = "Last Page"
        Me.tbtnLastPg.Hint = "Last Page"
        Me.tbtnLastPg.Id = 10
        Me.tbtnLastPg.ImageIndex = 1
        Me.tbtnLastPg.Name = "tbtnLastPg"
        '
        'tbtnProp
        '
        Me.tbtnProp.Caption = "Edit Profile"
        Me.tbtnProp.Glyph = CType(resources.GetObject("tbtnProp.Glyph"), System.Drawing.Image)
        Me.tbtnProp.Hint = "Properties"
        Me.tbtnProp.Id = 49
        Me.tbtnProp.Name = "tbtnProp"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 2"
        Me.Bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrevPict), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFileName), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextPict), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem3)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 2"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Id = 44
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem1.Width = 32
        '
        'tbtnPrevPict
        '
        Me.tbtnPrevPict.Caption = "<"
        Me.tbtnPrevPict.Id = 45
        Me.tbtnPrevPict.ImageIndex = 13
        Me.tbtnPrevPict.Name = "tbtnPrevPict"
        '
        'tbtnFileName
        '
        Me.tbtnFileName.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.tbtnFileName.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbtnFileName.Caption = "File:"
        Me.tbtnFileName.Id = 47
        Me.tbtnFileName.Name = "tbtnFileName"
        Me.tbtnFileName.TextAlignment = System.Drawing.StringAlignment.Center
        Me.tbtnFileName.Width = 150
        '
        'tbtnNextPict
        '
        Me.tbtnNextPict.Id = 46
        Me.tbtnNextPict.ImageIndex = 12
        Me.tbtnNextPict.Name = "tbtnNextPict"
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem3.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem3.Id = 48
        Me.BarStaticItem3.Name = "BarStaticItem3"
        Me.BarStaticItem3.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem3.Width = 32
        '
        'imglstPreview
        '
        Me.imglstPreview.ImageStream = CType(resources.GetObject("imglstPreview.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'tbtnFirstPic
        '
        Me.tbtnFirstPic.Hint = "Previous Picture"
        Me.tbtnFirstPic.Id = 26
        Me.tbtnFirstPic.ImageIndex = 0
        Me.tbtnFirstPic.Name = "tbtnFirstPic"
        '
        'tbtnPrevPic
        '
        Me.tbtnPrevPic.Hint = "Next Picture"
        Me.tbtnPrevPic.Id = 27
        Me.tbtnPrevPic.ImageIndex = 3
        Me.tbtnPrevPic.Name = "tbtnPrevPic"
        '
        'tbtnNextPic
        '
        Me.tbtnNextPic.Hint = "Last Picture"
        Me.tbtnNextPic.Id = 28
        Me.tbtnNextPic.ImageIndex = 2
        Me.tbtnNextPic.Name = "tbtnNextPic"
        '
        'tbtnLastPic
        '
        Me.tbtnLastPic.Hint = "Last Picture"
        Me.tbtnLastPic.Id = 29
        Me.tbtnLastPic.ImageIndex = 1
        Me.tbtnLastPic.Name = "tbtnLastPic"
        '
        'btnprevpic
        '
        Me.btnprevpic.Caption = "p"
        Me.btnprevpic.Id = 30
        Me.btnprevpic.ImageIndex = 13
        Me.btnprevpic.Name = "btnprevpic"
        '
        'btnnextpic
        '
        Me.btnnextpic.Caption = "n"
        Me.btnnextpic.Id = 31
        Me.btnnextpic.ImageIndex = 12
        Me.btnnextpic.Name = "btnnextpic"
        '
        'tbtnPicture
        '
        Me.tbtnPicture.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbtnPicture.Caption = "name"
        Me.tbtnPicture.Id = 32
        Me.tbtnPicture.Name = "tbtnPicture"
        Me.tbtnPicture.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Nothing
        Me.BarEditItem1.Id = 33
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Nothing
        Me.BarEditItem2.Id = 34
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'barStaticFile
        '
        Me.barStaticFile.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.barStaticFile.Caption = "File:"
        Me.barStaticFile.Id = 34
        Me.barStaticFile.Name = "barStaticFile"
        Me.barStaticFile.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'btnxtraspc
        '
        Me.btnxtraspc.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.btnxtraspc.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnxtraspc.Id = 41
        Me.btnxtraspc.Name = "btnxtraspc"
        Me.btnxtraspc.TextAlignment = System.Drawing.StringAlignment.Near
        Me.btnxtraspc.Width = 32
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.Id = 43
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem2.Width = 32
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.AxVSPDFEditViewer)
        Me.Panel1.Controls.Add(Me.pbxpreview)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(0, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(542, 474)
        Me.Panel1.TabIndex = 6
        '
        'AxVSPDFEditViewer
        '
        Me.AxVSPDFEditViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxVSPDFEditViewer.Location = New System.Drawing.Point(0, 0)
        Me.AxVSPDFEditViewer.Name = "AxVSPDFEditViewer"
        Me.AxVSPDFEditViewer.OcxState = CType(resources.GetObject("AxVSPDFEditViewer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVSPDFEditViewer.Size = New System.Drawing.Size(540, 472)
        Me.AxVSPDFEditViewer.TabIndex = 1
        '
        'pbxpreview
        '
        Me.pbxpreview.Location = New System.Drawing.Point(0, 0)
        Me.pbxpreview.Name = "pbxpreview"
        Me.pbxpreview.Properties.AllowFocused = False
        Me.pbxpreview.Properties.Appearance.BackColor = System.Drawing.Color.Gray
        Me.pbxpreview.Properties.Appearance.Options.UseBackColor = True
        Me.pbxpreview.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxpreview.Properties.NullText = " "
        Me.pbxpreview.Properties.ShowMenu = False
        Me.pbxpreview.Size = New System.Drawing.Size(374, 458)
        Me.pbxpreview.TabIndex = 0
        '
        'frmPreviewPdf
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(542, 526)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmPreviewPdf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.barPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.AxVSPDFEditViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxpreview.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
