Partial Class frmOpenvault
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpenvault))
        Me.lblName = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.lvdrfl = New System.Windows.Forms.ListView
        Me.imgMainList = New System.Windows.Forms.ImageList(Me.components)
        Me.imgcmbDir = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.navShortCut = New DevExpress.XtraNavBar.NavBarGroup
        Me.imgShortCut1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtPath = New DevExpress.XtraEditors.TextEdit
        Me.lblType = New System.Windows.Forms.Label
        Me.btnUp = New DevExpress.XtraEditors.SimpleButton
        Me.ImgSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.btnNew = New DevExpress.XtraEditors.SimpleButton
        Me.btnCreateLink = New DevExpress.XtraEditors.SimpleButton
        Me.btnList = New DevExpress.XtraEditors.SimpleButton
        Me.btnDetails = New DevExpress.XtraEditors.SimpleButton
        Me.trvDir = New DevExpress.XtraTreeList.TreeList
        Me.trvDrawCol = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvIdCol = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvName = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvDrid = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.SEID = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.OWRID = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.lkupFileType = New DevExpress.XtraEditors.LookUpEdit
        Me.txtFileName = New DevExpress.XtraEditors.TextEdit
        Me.popMenuShortcut = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.btnAdd = New DevExpress.XtraBars.BarButtonItem
        Me.btnRemove = New DevExpress.XtraBars.BarButtonItem
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.imgShortCut = New DevExpress.Utils.ImageCollection(Me.components)
        Me.pnlSpaceser = New DevExpress.XtraEditors.PanelControl
        CType(Me.imgcmbDir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvDir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupFileType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popMenuShortcut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgShortCut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSpaceser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSpaceser.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblName.Location = New System.Drawing.Point(97, 322)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 18)
        Me.lblName.TabIndex = 28
        Me.lblName.Text = "Name:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(50, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 18)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Look In:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(512, 347)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(512, 321)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "&OK"
        '
        'lvdrfl
        '
        Me.lvdrfl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvdrfl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvdrfl.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.lvdrfl.Location = New System.Drawing.Point(2, 2)
        Me.lvdrfl.Name = "lvdrfl"
        Me.lvdrfl.Size = New System.Drawing.Size(482, 273)
        Me.lvdrfl.SmallImageList = Me.imgMainList
        Me.lvdrfl.TabIndex = 0
        Me.lvdrfl.UseCompatibleStateImageBehavior = False
        '
        'imgMainList
        '
        Me.imgMainList.ImageStream = CType(resources.GetObject("imgMainList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMainList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgMainList.Images.SetKeyName(0, "")
        Me.imgMainList.Images.SetKeyName(1, "Image.png")
        Me.imgMainList.Images.SetKeyName(2, "repository2.png")
        Me.imgMainList.Images.SetKeyName(3, "")
        Me.imgMainList.Images.SetKeyName(4, "drive_floppy_16.png")
        Me.imgMainList.Images.SetKeyName(5, "")
        Me.imgMainList.Images.SetKeyName(6, "")
        Me.imgMainList.Images.SetKeyName(7, "")
        Me.imgMainList.Images.SetKeyName(8, "")
        Me.imgMainList.Images.SetKeyName(9, "")
        Me.imgMainList.Images.SetKeyName(10, "")
        Me.imgMainList.Images.SetKeyName(11, "")
        Me.imgMainList.Images.SetKeyName(12, "my_documents.jpg")
        Me.imgMainList.Images.SetKeyName(13, "")
        Me.imgMainList.Images.SetKeyName(14, "")
        Me.imgMainList.Images.SetKeyName(15, "")
        Me.imgMainList.Images.SetKeyName(16, "")
        Me.imgMainList.Images.SetKeyName(17, "")
        Me.imgMainList.Images.SetKeyName(18, "repository2.png")
        Me.imgMainList.Images.SetKeyName(19, "")
        Me.imgMainList.Images.SetKeyName(20, "")
        Me.imgMainList.Images.SetKeyName(21, "greenock_FolderOpened_16.png")
        Me.imgMainList.Images.SetKeyName(22, "greenlock_FolderClosed_16.png")
        Me.imgMainList.Images.SetKeyName(23, "First.png")
        Me.imgMainList.Images.SetKeyName(24, "Plus.png")
        Me.imgMainList.Images.SetKeyName(25, "Previous.png")
        Me.imgMainList.Images.SetKeyName(26, "Up.png")
        Me.imgMainList.Images.SetKeyName(27, "Minus.png")
        '
        'imgcmbDir
        '
        Me.imgcmbDir.EditValue = "ImageComboBoxEdit1"
        Me.imgcmbDir.Location = New System.Drawing.Point(99, 12)
        Me.imgcmbDir.Name = "imgcmbDir"
        Me.imgcmbDir.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.imgcmbDir.Properties.Appearance.Options.UseBackColor = True
        Me.imgcmbDir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", "Jane", 1)})
        Me.imgcmbDir.Properties.ReadOnly = True
        Me.imgcmbDir.Size = New System.Drawing.Size(236, 20)
        Me.imgcmbDir.TabIndex = 5
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.navShortCut
        Me.NavBarControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NavBarControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.navShortCut})
        Me.NavBarControl1.HideGroupCaptions = True
        Me.NavBarControl1.Location = New System.Drawing.Point(5, 38)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 88
        Me.NavBarControl1.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.NavigationPane
        Me.NavBarControl1.Size = New System.Drawing.Size(88, 327)
        Me.NavBarControl1.TabIndex = 11
        Me.NavBarControl1.Text = "NavBarControl1"
        Me.NavBarControl1.View = New DevExpress.XtraNavBar.ViewInfo.Office3ViewInfoRegistrator
        '
        'navShortCut
        '
        Me.navShortCut.Caption = ""
        Me.navShortCut.Expanded = True
        Me.navShortCut.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsText
        Me.navShortCut.Name = "navShortCut"
        '
        'imgShortCut1
        '
        Me.imgShortCut1.ImageStream = CType(resources.GetObject("imgShortCut1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgShortCut1.TransparentColor = System.Drawing.Color.Transparent
        Me.imgShortCut1.Images.SetKeyName(0, "")
        Me.imgShortCut1.Images.SetKeyName(1, "")
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.EditValue = ""
        Me.txtPath.Location = New System.Drawing.Point(141, 321)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(359, 20)
        Me.txtPath.TabIndex = 1
        '
        'lblType
        '
        Me.lblType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblType.Location = New System.Drawing.Point(97, 348)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(38, 18)
        Me.lblType.TabIndex = 38
        Me.lblType.Text = "Type:"
        '
        'btnUp
        '
        Me.btnUp.ImageIndex = 0
        Me.btnUp.ImageList = Me.ImgSmall
        Me.btnUp.Location = New System.Drawing.Point(351, 10)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(24, 24)
        Me.btnUp.TabIndex = 6
        Me.btnUp.ToolTip = "Up One Level"
        '
        'ImgSmall
        '
        Me.ImgSmall.ImageStream = CType(resources.GetObject("ImgSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.ImgSmall.Images.SetKeyName(0, "")
        Me.ImgSmall.Images.SetKeyName(1, "")
        Me.ImgSmall.Images.SetKeyName(2, "")
        Me.ImgSmall.Images.SetKeyName(3, "")
        Me.ImgSmall.Images.SetKeyName(4, "")
        Me.ImgSmall.Images.SetKeyName(5, "")
        '
        'btnNew
        '
        Me.btnNew.ImageIndex = 1
        Me.btnNew.ImageList = Me.ImgSmall
        Me.btnNew.Location = New System.Drawing.Point(376, 10)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(24, 24)
        Me.btnNew.TabIndex = 7
        Me.btnNew.ToolTip = "new cabinet\folder"
        '
        'btnCreateLink
        '
        Me.btnCreateLink.ImageIndex = 2
        Me.btnCreateLink.ImageList = Me.ImgSmall
        Me.btnCreateLink.Location = New System.Drawing.Point(401, 10)
        Me.btnCreateLink.Name = "btnCreateLink"
        Me.btnCreateLink.Size = New System.Drawing.Size(24, 24)
        Me.btnCreateLink.TabIndex = 8
        Me.btnCreateLink.ToolTip = "Add to left bar"
        '
        'btnList
        '
        Me.btnList.ImageIndex = 4
        Me.btnList.ImageList = Me.ImgSmall
        Me.btnList.Location = New System.Drawing.Point(426, 10)
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(24, 24)
        Me.btnList.TabIndex = 9
        Me.btnList.ToolTip = "List View"
        '
        'btnDetails
        '
        Me.btnDetails.ImageIndex = 5
        Me.btnDetails.ImageList = Me.ImgSmall
        Me.btnDetails.Location = New System.Drawing.Point(451, 10)
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.Size = New System.Drawing.Size(24, 24)
        Me.btnDetails.TabIndex = 10
        Me.btnDetails.ToolTip = "Detail View"
        '
        'trvDir
        '
        Me.trvDir.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvDrawCol, Me.trvIdCol, Me.trvName, Me.trvDrid, Me.SEID, Me.OWRID})
        Me.trvDir.Location = New System.Drawing.Point(99, 32)
        Me.trvDir.Name = "trvDir"
        Me.trvDir.OptionsSelection.InvertSelection = True
        Me.trvDir.OptionsView.ShowButtons = False
        Me.trvDir.OptionsView.ShowColumns = False
        Me.trvDir.OptionsView.ShowHorzLines = False
        Me.trvDir.OptionsView.ShowIndicator = False
        Me.trvDir.OptionsView.ShowVertLines = False
        Me.trvDir.Size = New System.Drawing.Size(236, 216)
        Me.trvDir.TabIndex = 39
        Me.trvDir.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.Percent50
        Me.trvDir.Visible = False
        '
        'trvDrawCol
        '
        Me.trvDrawCol.Name = "trvDrawCol"
        Me.trvDrawCol.OptionsColumn.AllowEdit = False
        Me.trvDrawCol.Visible = True
        Me.trvDrawCol.VisibleIndex = 0
        '
        'trvIdCol
        '
        Me.trvIdCol.Name = "trvIdCol"
        Me.trvIdCol.OptionsColumn.AllowEdit = False
        '
        'trvName
        '
        Me.trvName.Name = "trvName"
        '
        'trvDrid
        '
        Me.trvDrid.Name = "trvDrid"
        '
        'SEID
        '
        Me.SEID.Name = "SEID"
        '
        'OWRID
        '
        Me.OWRID.Name = "OWRID"
        '
        'lkupFileType
        '
        Me.lkupFileType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lkupFileType.Location = New System.Drawing.Point(141, 347)
        Me.lkupFileType.Name = "lkupFileType"
        Me.lkupFileType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupFileType.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("colExt", "", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.Default), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("colName", "colName")})
        Me.lkupFileType.Properties.NullText = ""
        Me.lkupFileType.Size = New System.Drawing.Size(359, 20)
        Me.lkupFileType.TabIndex = 2
        '
        'txtFileName
        '
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.EditValue = ""
        Me.txtFileName.Location = New System.Drawing.Point(135, 176)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(359, 20)
        Me.txtFileName.TabIndex = 41
        Me.txtFileName.Visible = False
        '
        'popMenuShortcut
        '
        Me.popMenuShortcut.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRemove)})
        Me.popMenuShortcut.Manager = Me.BarManager1
        Me.popMenuShortcut.Name = "popMenuShortcut"
        '
        'btnAdd
        '
        Me.btnAdd.Caption = "Add to Left Bar"
        Me.btnAdd.Id = 0
        Me.btnAdd.Name = "btnAdd"
        '
        'btnRemove
        '
        Me.btnRemove.Caption = "Remove"
        Me.btnRemove.Id = 1
        Me.btnRemove.Name = "btnRemove"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnAdd, Me.btnRemove})
        Me.BarManager1.MaxItemId = 2
        '
        'imgShortCut
        '
        Me.imgShortCut.ImageSize = New System.Drawing.Size(28, 28)
        Me.imgShortCut.ImageStream = CType(resources.GetObject("imgShortCut.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgShortCut.Images.SetKeyName(1, "repository2.png")
        '
        'pnlSpaceser
        '
        Me.pnlSpaceser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlSpaceser.Controls.Add(Me.lvdrfl)
        Me.pnlSpaceser.Location = New System.Drawing.Point(99, 38)
        Me.pnlSpaceser.Name = "pnlSpaceser"
        Me.pnlSpaceser.Size = New System.Drawing.Size(486, 277)
        Me.pnlSpaceser.TabIndex = 42
        '
        'frmOpenvault
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.trvDir)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.pnlSpaceser)
        Me.Controls.Add(Me.lkupFileType)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.imgcmbDir)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnCreateLink)
        Me.Controls.Add(Me.btnList)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnDetails)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(608, 409)
        Me.Name = "frmOpenvault"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Melranex Professional"
        CType(Me.imgcmbDir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trvDir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupFileType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popMenuShortcut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgShortCut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSpaceser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSpaceser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
