Imports DevExpress.XtraNavBar
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList

Partial Public Class frmImport
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The ImageLists are created on this container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.lvlLookIn = New System.Windows.Forms.Label
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.lvdrfl = New System.Windows.Forms.ListView
        Me.imgcmbDir = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.navShortCut = New DevExpress.XtraNavBar.NavBarGroup
        Me.navDesktop = New DevExpress.XtraNavBar.NavBarItem
        Me.navMyDoc = New DevExpress.XtraNavBar.NavBarItem
        Me.navMyComp = New DevExpress.XtraNavBar.NavBarItem
        Me.navNetwork = New DevExpress.XtraNavBar.NavBarItem
        Me.imgshortcut = New System.Windows.Forms.ImageList(Me.components)
        Me.txtPath = New DevExpress.XtraEditors.TextEdit
        Me.btnUp = New DevExpress.XtraEditors.SimpleButton
        Me.ImgSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.btnNew = New DevExpress.XtraEditors.SimpleButton
        Me.btnList = New DevExpress.XtraEditors.SimpleButton
        Me.btnDetails = New DevExpress.XtraEditors.SimpleButton
        Me.trvDir = New DevExpress.XtraTreeList.TreeList
        Me.trvDrawCol = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvIdCol = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvName = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.trvDrid = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.lkupFileType = New DevExpress.XtraEditors.LookUpEdit
        Me.imgMainList = New System.Windows.Forms.ImageList(Me.components)
        Me.imglstMain = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlListbox = New DevExpress.XtraEditors.PanelControl
        Me.lblType = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        CType(Me.imgcmbDir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvDir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupFileType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlListbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlListbox.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvlLookIn
        '
        Me.lvlLookIn.Location = New System.Drawing.Point(50, 14)
        Me.lvlLookIn.Name = "lvlLookIn"
        Me.lvlLookIn.Size = New System.Drawing.Size(46, 15)
        Me.lvlLookIn.TabIndex = 27
        Me.lvlLookIn.Text = "Look In:"
        Me.lvlLookIn.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.lvdrfl.TabIndex = 0
        Me.lvdrfl.UseCompatibleStateImageBehavior = False
        '
        'imgcmbDir
        '
        Me.imgcmbDir.EditValue = "ImageComboBoxEdit1"
        Me.imgcmbDir.Location = New System.Drawing.Point(99, 12)
        Me.imgcmbDir.Name = "imgcmbDir"
        Me.imgcmbDir.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", "Alex", 1)})
        Me.imgcmbDir.Properties.ReadOnly = True
        Me.imgcmbDir.Size = New System.Drawing.Size(236, 20)
        Me.imgcmbDir.TabIndex = 5
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.navShortCut
        Me.NavBarControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NavBarControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.NavBarControl1.ContentButtonHint = Nothing
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.navShortCut})
        Me.NavBarControl1.HideGroupCaptions = True
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.navDesktop, Me.navMyDoc, Me.navMyComp, Me.navNetwork})
        Me.NavBarControl1.LargeImages = Me.imgshortcut
        Me.NavBarControl1.Location = New System.Drawing.Point(5, 38)
        Me.NavBarControl1.LookAndFeel.SkinName = "Money Twins"
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = 88
        Me.NavBarControl1.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.ExplorerBar
        Me.NavBarControl1.Size = New System.Drawing.Size(88, 330)
        Me.NavBarControl1.TabIndex = 10
        Me.NavBarControl1.TabStop = True
        Me.NavBarControl1.Text = "NavBarControl1"
        Me.NavBarControl1.View = New DevExpress.XtraNavBar.ViewInfo.Office3ViewInfoRegistrator
        '
        'navShortCut
        '
        Me.navShortCut.Caption = "iououououo"
        Me.navShortCut.Expanded = True
        Me.navShortCut.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.LargeIconsText
        Me.navShortCut.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.navDesktop), New DevExpress.XtraNavBar.NavBarItemLink(Me.navMyDoc), New DevExpress.XtraNavBar.NavBarItemLink(Me.navMyComp), New DevExpress.XtraNavBar.NavBarItemLink(Me.navNetwork)})
        Me.navShortCut.Name = "navShortCut"
        '
        'navDesktop
        '
        Me.navDesktop.Caption = "Desktop"
        Me.navDesktop.Hint = "Desktop"
        Me.navDesktop.LargeImageIndex = 4
        Me.navDesktop.Name = "navDesktop"
        '
        'navMyDoc
        '
        Me.navMyDoc.Caption = "My Documents"
        Me.navMyDoc.Hint = "My Documents"
        Me.navMyDoc.LargeImageIndex = 1
        Me.navMyDoc.Name = "navMyDoc"
        '
        'navMyComp
        '
        Me.navMyComp.Caption = "My Computer"
        Me.navMyComp.Hint = "My Computer"
        Me.navMyComp.LargeImageIndex = 2
        Me.navMyComp.Name = "navMyComp"
        '
        'navNetwork
        '
        Me.navNetwork.Caption = "My Network Places"
        Me.navNetwork.Hint = "My Network Places"
        Me.navNetwork.LargeImageIndex = 3
        Me.navNetwork.Name = "navNetwork"
        '
        'imgshortcut
        '
        Me.imgshortcut.ImageStream = CType(resources.GetObject("imgshortcut.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgshortcut.TransparentColor = System.Drawing.Color.Transparent
        Me.imgshortcut.Images.SetKeyName(0, "MyDocument_32.png")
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
        Me.btnNew.ToolTip = "Create New Folder"
        '
        'btnList
        '
        Me.btnList.ImageIndex = 4
        Me.btnList.ImageList = Me.ImgSmall
        Me.btnList.Location = New System.Drawing.Point(401, 10)
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(24, 24)
        Me.btnList.TabIndex = 8
        Me.btnList.ToolTip = "List View"
        '
        'btnDetails
        '
        Me.btnDetails.ImageIndex = 5
        Me.btnDetails.ImageList = Me.ImgSmall
        Me.btnDetails.Location = New System.Drawing.Point(426, 10)
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.Size = New System.Drawing.Size(24, 24)
        Me.btnDetails.TabIndex = 9
        Me.btnDetails.ToolTip = "Detail View"
        '
        'trvDir
        '
        Me.trvDir.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvDrawCol, Me.trvIdCol, Me.trvName, Me.trvDrid})
        Me.trvDir.Location = New System.Drawing.Point(99, 32)
        Me.trvDir.Name = "trvDir"
        Me.trvDir.OptionsMenu.EnableColumnMenu = False
        Me.trvDir.OptionsMenu.EnableFooterMenu = False
        Me.trvDir.OptionsSelection.InvertSelection = True
        Me.trvDir.OptionsView.ShowButtons = False
        Me.trvDir.OptionsView.ShowColumns = False
        Me.trvDir.OptionsView.ShowHorzLines = False
        Me.trvDir.OptionsView.ShowIndicator = False
        Me.trvDir.OptionsView.ShowVertLines = False
        Me.trvDir.Size = New System.Drawing.Size(236, 216)
        Me.trvDir.TabIndex = 11
        Me.trvDir.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.None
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
        Me.trvDrid.OptionsColumn.AllowEdit = False
        '
        'lkupFileType
        '
        Me.lkupFileType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lkupFileType.Location = New System.Drawing.Point(141, 347)
        Me.lkupFileType.Name = "lkupFileType"
        Me.lkupFileType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupFileType.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("colExt", "", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("colName", "colName")})
        Me.lkupFileType.Properties.NullText = ""
        Me.lkupFileType.Size = New System.Drawing.Size(359, 20)
        Me.lkupFileType.TabIndex = 2
        '
        'imgMainList
        '
        Me.imgMainList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgMainList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgMainList.TransparentColor = System.Drawing.Color.Transparent
        '
        'imglstMain
        '
        Me.imglstMain.ImageStream = CType(resources.GetObject("imglstMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstMain.Images.SetKeyName(0, "")
        Me.imglstMain.Images.SetKeyName(1, "Image.png")
        Me.imglstMain.Images.SetKeyName(2, "")
        Me.imglstMain.Images.SetKeyName(3, "")
        Me.imglstMain.Images.SetKeyName(4, "drive_floppy_16.png")
        Me.imglstMain.Images.SetKeyName(5, "")
        Me.imglstMain.Images.SetKeyName(6, "")
        Me.imglstMain.Images.SetKeyName(7, "")
        Me.imglstMain.Images.SetKeyName(8, "")
        Me.imglstMain.Images.SetKeyName(9, "")
        Me.imglstMain.Images.SetKeyName(10, "")
        Me.imglstMain.Images.SetKeyName(11, "")
        Me.imglstMain.Images.SetKeyName(12, "MyDocuments.png")
        Me.imglstMain.Images.SetKeyName(13, "")
        Me.imglstMain.Images.SetKeyName(14, "")
        Me.imglstMain.Images.SetKeyName(15, "")
        Me.imglstMain.Images.SetKeyName(16, "")
        Me.imglstMain.Images.SetKeyName(17, "")
        Me.imglstMain.Images.SetKeyName(18, "repository2.png")
        Me.imglstMain.Images.SetKeyName(19, "")
        Me.imglstMain.Images.SetKeyName(20, "")
        Me.imglstMain.Images.SetKeyName(21, "greenock_FolderOpened_16.png")
        Me.imglstMain.Images.SetKeyName(22, "greenlock_FolderClosed_16.png")
        '
        'pnlListbox
        '
        Me.pnlListbox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlListbox.Controls.Add(Me.lvdrfl)
        Me.pnlListbox.Location = New System.Drawing.Point(99, 38)
        Me.pnlListbox.Name = "pnlListbox"
        Me.pnlListbox.Size = New System.Drawing.Size(486, 277)
        Me.pnlListbox.TabIndex = 39
        '
        'lblType
        '
        Me.lblType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblType.Location = New System.Drawing.Point(97, 348)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(38, 18)
        Me.lblType.TabIndex = 41
        Me.lblType.Text = "Type:"
        '
        'lblName
        '
        Me.lblName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblName.Location = New System.Drawing.Point(97, 322)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 18)
        Me.lblName.TabIndex = 40
        Me.lblName.Text = "Name:"
        '
        'frmImport
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.trvDir)
        Me.Controls.Add(Me.pnlListbox)
        Me.Controls.Add(Me.lkupFileType)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.imgcmbDir)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lvlLookIn)
        Me.Controls.Add(Me.btnDetails)
        Me.Controls.Add(Me.btnList)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnNew)
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(608, 409)
        Me.Name = "frmImport"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmImport"
        CType(Me.imgcmbDir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trvDir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupFileType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlListbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlListbox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Public, unlike the other fields. InitializeComponent loads its 23 images from the form's
    ''' resource stream; a few carry file-name keys, so code using those keys depends on them.
    ''' </summary>
    Public WithEvents imglstMain As System.Windows.Forms.ImageList
    Friend WithEvents pnlListbox As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lvlLookIn As System.Windows.Forms.Label
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Docked to fill pnlListbox, so it resizes with the panel, which is anchored on all four
    ''' sides.
    ''' </summary>
    Friend WithEvents lvdrfl As System.Windows.Forms.ListView
    ''' <summary>
    ''' LargeImages is imgshortcut, so every item's LargeImageIndex refers to a position in that
    ''' list; group captions are hidden, so only the item links of navShortCut show.
    ''' </summary>
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents navShortCut As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents navDesktop As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navMyDoc As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navMyComp As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navNetwork As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents txtPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnList As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDetails As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Starts hidden and sits under the Look In combo, over the list panel. Of its four columns,
    ''' only trvDrawCol is set visible.
    ''' </summary>
    Friend WithEvents trvDir As DevExpress.XtraTreeList.TreeList
    Friend WithEvents btnNew As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Its two lookup columns are bound by the field names colExt and colName, so any data source
    ''' given to it must expose those names.
    ''' </summary>
    Friend WithEvents lkupFileType As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents trvDrawCol As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents trvIdCol As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents trvName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents trvDrid As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents imgcmbDir As DevExpress.XtraEditors.ImageComboBoxEdit
    ''' <summary>
    ''' Gets no images from resources; it starts empty at 16x16 and 32-bit colour.
    ''' </summary>
    Friend WithEvents imgMainList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Six images from resources: btnUp uses 0, btnNew 1, btnList 4 and btnDetails 5.
    ''' </summary>
    Friend WithEvents ImgSmall As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Holds one resource image after InitializeComponent, which NavigationBar_Images then extends.
    ''' </summary>
    Friend WithEvents imgshortcut As System.Windows.Forms.ImageList

    ''' <summary>
    ''' Overrides the designer's LargeImageIndex values (4, 1, 2, 3) with indices of the system
    ''' icons appended here at run time.
    ''' </summary>
    Private Sub NavigationBar_Images()
        ' imgshortcut is created in InitializeComponent, so this must run after it. One variable
        ' serves all three fetches, and each result is added before the next call replaces it.
        Dim MyIcon As System.Drawing.Icon
        MyIcon = GetSpecialIcon(CSIDL.DESKTOP, False)
        imgshortcut.Images.Add(MyIcon)
        ' Icons are appended after the resource images, so these indices only hold while
        ' imgshortcut starts with exactly one image: desktop lands at 1, drives at 2, network at
        ' 3. Reordering these Add calls or adding resource images shifts every index.
        navDesktop.LargeImageIndex = 1

        ' Index 0 is the resource image keyed MyDocument_32.png; no system icon is fetched for
        ' this entry.
        navMyDoc.LargeImageIndex = 0

        MyIcon = GetSpecialIcon(CSIDL.DRIVES, False)
        imgshortcut.Images.Add(MyIcon)
        navMyComp.LargeImageIndex = 2

        MyIcon = GetSpecialIcon(CSIDL.NETWORK, False)
        imgshortcut.Images.Add(MyIcon)
        navNetwork.LargeImageIndex = 3

    End Sub

End Class
