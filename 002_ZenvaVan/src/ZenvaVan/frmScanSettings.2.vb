Namespace ZenvaVan
Partial Public Class frmScanSettings
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScanSettings))
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.picLock = New DevExpress.XtraEditors.PictureEdit()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.lblSecurity = New DevExpress.XtraEditors.LabelControl()
        Me.chkLocked = New DevExpress.XtraEditors.CheckEdit()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.grpBatchScan = New DevExpress.XtraEditors.GroupControl()
        Me.ChkAutoFile = New DevExpress.XtraEditors.CheckEdit()
        Me.popContBarcd = New DevExpress.XtraEditors.PopupContainerControl()
        Me.gdBarcode = New DevExpress.XtraGrid.GridControl()
        Me.gvbarcode = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkSelBrcd = New DevExpress.XtraEditors.CheckEdit()
        Me.btnBrcdOK = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.lblDefault = New DevExpress.XtraEditors.LabelControl()
        Me.SpnADR = New DevExpress.XtraEditors.SpinEdit()
        Me.lbladr = New DevExpress.XtraEditors.LabelControl()
        Me.HlinkAdd = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.popADR = New DevExpress.XtraEditors.PopupContainerEdit()
        Me.PopCntADR = New DevExpress.XtraEditors.PopupContainerControl()
        Me.gdadr = New DevExpress.XtraGrid.GridControl()
        Me.gvADR = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkSelADR = New DevExpress.XtraEditors.CheckEdit()
        Me.btnADROk = New DevExpress.XtraEditors.SimpleButton()
        Me.popBarcode = New DevExpress.XtraEditors.PopupContainerEdit()
        Me.chkfilesep = New DevExpress.XtraEditors.CheckEdit()
        Me.spnPgs = New DevExpress.XtraEditors.SpinEdit()
        Me.lblFlSepPgs = New DevExpress.XtraEditors.LabelControl()
        Me.spnBatBlnkPg = New DevExpress.XtraEditors.SpinEdit()
        Me.lblpercent1 = New DevExpress.XtraEditors.LabelControl()
        Me.rdgFlSep = New DevExpress.XtraEditors.RadioGroup()
        Me.pnlPreview = New DevExpress.XtraEditors.PanelControl()
        Me.lblPreview = New DevExpress.XtraEditors.LabelControl()
        Me.txtFlNmPreview = New DevExpress.XtraEditors.TextEdit()
        Me.lblError = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblText = New DevExpress.XtraEditors.LabelControl()
        Me.txtFlNmText = New DevExpress.XtraEditors.TextEdit()
        Me.cmbSuffix = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblsuffix = New DevExpress.XtraEditors.LabelControl()
        Me.cmbPrefix = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblPrefx = New DevExpress.XtraEditors.LabelControl()
        Me.cmbDateFormat = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblDatefrmt = New DevExpress.XtraEditors.LabelControl()
        Me.lblCntrVal = New DevExpress.XtraEditors.LabelControl()
        Me.spnAutoIncr = New DevExpress.XtraEditors.SpinEdit()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.Label13 = New DevExpress.XtraEditors.LabelControl()
        Me.Label16 = New DevExpress.XtraEditors.LabelControl()
        Me.Label14 = New DevExpress.XtraEditors.LabelControl()
        Me.grpBasicScanOptions = New DevExpress.XtraEditors.GroupControl()
        Me.chkNeg = New DevExpress.XtraEditors.CheckEdit()
        Me.grpOCR = New DevExpress.XtraEditors.GroupControl()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.lblocr1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblTrail = New DevExpress.XtraEditors.LabelControl()
        Me.lbladdon = New DevExpress.XtraEditors.LabelControl()
        Me.chkOCR = New DevExpress.XtraEditors.CheckEdit()
        Me.rdgFeeder = New DevExpress.XtraEditors.RadioGroup()
        Me.chkHdIndi = New DevExpress.XtraEditors.CheckEdit()
        Me.spncontrast = New DevExpress.XtraEditors.SpinEdit()
        Me.lblContrast = New DevExpress.XtraEditors.LabelControl()
        Me.spnbrightness = New DevExpress.XtraEditors.SpinEdit()
        Me.lblbrigt = New DevExpress.XtraEditors.LabelControl()
        Me.spnthreshold = New DevExpress.XtraEditors.SpinEdit()
        Me.lblthresh = New DevExpress.XtraEditors.LabelControl()
        Me.spnblnkpg = New DevExpress.XtraEditors.SpinEdit()
        Me.lblskipblkpg = New DevExpress.XtraEditors.LabelControl()
        Me.chkBrit_Contr = New DevExpress.XtraEditors.CheckEdit()
        Me.chkThreshold = New DevExpress.XtraEditors.CheckEdit()
        Me.chkduplex = New DevExpress.XtraEditors.CheckEdit()
        Me.chkautodeskew = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSkipBlnkPg = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbfileformat = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbquality = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbpapersize = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbscanmode = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblfeeder = New DevExpress.XtraEditors.LabelControl()
        Me.lblpapersize = New DevExpress.XtraEditors.LabelControl()
        Me.lblfileformat = New DevExpress.XtraEditors.LabelControl()
        Me.lblquality = New DevExpress.XtraEditors.LabelControl()
        Me.lblscanmode = New DevExpress.XtraEditors.LabelControl()
        Me.lblpercent = New DevExpress.XtraEditors.LabelControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lkpscansettings = New DevExpress.XtraEditors.LookUpEdit()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtScanSetting = New DevExpress.XtraEditors.TextEdit()
        Me.btnnew = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.picLock.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocked.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBatchScan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBatchScan.SuspendLayout()
        CType(Me.ChkAutoFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popContBarcd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popContBarcd.SuspendLayout()
        CType(Me.gdBarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvbarcode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.chkSelBrcd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.SpnADR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HlinkAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popADR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopCntADR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopCntADR.SuspendLayout()
        CType(Me.gdadr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvADR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkSelADR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkfilesep.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnPgs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnBatBlnkPg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgFlSep.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPreview.SuspendLayout()
        CType(Me.txtFlNmPreview.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFlNmText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSuffix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPrefix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDateFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnAutoIncr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.grpBasicScanOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBasicScanOptions.SuspendLayout()
        CType(Me.chkNeg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOCR.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.chkOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgFeeder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHdIndi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spncontrast.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnbrightness.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnthreshold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnblnkpg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBrit_Contr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThreshold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkduplex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkautodeskew.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSkipBlnkPg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbfileformat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbquality.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbpapersize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbscanmode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpscansettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtScanSetting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Scan Profiles:"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.picLock)
        Me.PanelControl1.Controls.Add(Me.btnClose)
        Me.PanelControl1.Controls.Add(Me.lblSecurity)
        Me.PanelControl1.Controls.Add(Me.chkLocked)
        Me.PanelControl1.Controls.Add(Me.btnCancel)
        Me.PanelControl1.Controls.Add(Me.btnSave)
        Me.PanelControl1.Controls.Add(Me.grpBatchScan)
        Me.PanelControl1.Controls.Add(Me.grpBasicScanOptions)
        Me.PanelControl1.Location = New System.Drawing.Point(3, 39)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(629, 512)
        Me.PanelControl1.TabIndex = 5
        '
        'picLock
        '
        Me.picLock.EditValue = resources.GetObject("picLock.EditValue")
        Me.picLock.Location = New System.Drawing.Point(4, 488)
        Me.picLock.Name = "picLock"
        Me.picLock.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picLock.Properties.Appearance.Options.UseBackColor = True
        Me.picLock.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picLock.Size = New System.Drawing.Size(16, 18)
        Me.picLock.TabIndex = 0
        Me.picLock.Visible = False
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(565, 487)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(50, 21)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        '
        'lblSecurity
        '
        Me.lblSecurity.Location = New System.Drawing.Point(26, 491)
        Me.lblSecurity.Name = "lblSecurity"
        Me.lblSecurity.Size = New System.Drawing.Size(43, 13)
        Me.lblSecurity.TabIndex = 1
        Me.lblSecurity.Text = "Security:"
        Me.lblSecurity.Visible = False
        '
        'chkLocked
        '
        Me.chkLocked.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.chkLocked.Location = New System.Drawing.Point(75, 488)
        Me.chkLocked.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkLocked.Name = "chkLocked"
        Me.chkLocked.Properties.Caption = "Disallow Edits by Other Users"
        Me.chkLocked.Size = New System.Drawing.Size(154, 19)
        Me.chkLocked.TabIndex = 2
        Me.chkLocked.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(503, 487)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(50, 21)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Ca&ncel"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(441, 487)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(50, 21)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "&Save"
        '
        'grpBatchScan
        '
        Me.grpBatchScan.Controls.Add(Me.ChkAutoFile)
        Me.grpBatchScan.Controls.Add(Me.popContBarcd)
        Me.grpBatchScan.Controls.Add(Me.GroupControl1)
        Me.grpBatchScan.Controls.Add(Me.pnlPreview)
        Me.grpBatchScan.Controls.Add(Me.LabelControl1)
        Me.grpBatchScan.Controls.Add(Me.lblText)
        Me.grpBatchScan.Controls.Add(Me.txtFlNmText)
        Me.grpBatchScan.Controls.Add(Me.cmbSuffix)
        Me.grpBatchScan.Controls.Add(Me.lblsuffix)
        Me.grpBatchScan.Controls.Add(Me.cmbPrefix)
        Me.grpBatchScan.Controls.Add(Me.lblPrefx)
        Me.grpBatchScan.Controls.Add(Me.cmbDateFormat)
        Me.grpBatchScan.Controls.Add(Me.lblDatefrmt)
        Me.grpBatchScan.Controls.Add(Me.lblCntrVal)
        Me.grpBatchScan.Controls.Add(Me.spnAutoIncr)
        Me.grpBatchScan.Controls.Add(Me.PanelControl2)
        Me.grpBatchScan.Location = New System.Drawing.Point(307, 4)
        Me.grpBatchScan.Name = "grpBatchScan"
        Me.grpBatchScan.ShowCaption = False
        Me.grpBatchScan.Size = New System.Drawing.Size(317, 478)
        Me.grpBatchScan.TabIndex = 1
        Me.grpBatchScan.Text = "Batch Scan Options  (For Multi File Scanning)"
        '
        'ChkAutoFile
        '
        Me.ChkAutoFile.Location = New System.Drawing.Point(11, 7)
        Me.ChkAutoFile.Name = "ChkAutoFile"
        Me.ChkAutoFile.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ChkAutoFile.Properties.Appearance.Options.UseFont = True
        Me.ChkAutoFile.Properties.Caption = "Auto Filename"
        Me.ChkAutoFile.Size = New System.Drawing.Size(188, 19)
        Me.ChkAutoFile.TabIndex = 0
        '
        'popContBarcd
        '
        Me.popContBarcd.Controls.Add(Me.gdBarcode)
        Me.popContBarcd.Controls.Add(Me.Panel2)
        Me.popContBarcd.Location = New System.Drawing.Point(35, 394)
        Me.popContBarcd.Name = "popContBarcd"
        Me.popContBarcd.Padding = New System.Windows.Forms.Padding(1)
        Me.popContBarcd.Size = New System.Drawing.Size(211, 230)
        Me.popContBarcd.TabIndex = 40
        '
        'gdBarcode
        '
        Me.gdBarcode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdBarcode.Location = New System.Drawing.Point(1, 1)
        Me.gdBarcode.MainView = Me.gvbarcode
        Me.gdBarcode.Name = "gdBarcode"
        Me.gdBarcode.Size = New System.Drawing.Size(209, 203)
        Me.gdBarcode.TabIndex = 0
        Me.gdBarcode.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvbarcode})
        '
        'gvbarcode
        '
        Me.gvbarcode.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvbarcode.GridControl = Me.gdBarcode
        Me.gvbarcode.Name = "gvbarcode"
        Me.gvbarcode.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvbarcode.OptionsView.ShowColumnHeaders = False
        Me.gvbarcode.OptionsView.ShowGroupPanel = False
        Me.gvbarcode.OptionsView.ShowIndicator = False
        Me.gvbarcode.OptionsView.ShowPreviewLines = False
        Me.gvbarcode.OptionsView.ShowVertLines = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.chkSelBrcd)
        Me.Panel2.Controls.Add(Me.btnBrcdOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(1, 204)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(209, 25)
        Me.Panel2.TabIndex = 2
        '
        'chkSelBrcd
        '
        Me.chkSelBrcd.Location = New System.Drawing.Point(3, 3)
        Me.chkSelBrcd.Name = "chkSelBrcd"
        Me.chkSelBrcd.Properties.Caption = "Select All"
        Me.chkSelBrcd.Size = New System.Drawing.Size(81, 19)
        Me.chkSelBrcd.TabIndex = 12
        '
        'btnBrcdOK
        '
        Me.btnBrcdOK.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnBrcdOK.Appearance.ForeColor = System.Drawing.Color.RoyalBlue
        Me.btnBrcdOK.Appearance.Options.UseFont = True
        Me.btnBrcdOK.Appearance.Options.UseForeColor = True
        Me.btnBrcdOK.Location = New System.Drawing.Point(171, 3)
        Me.btnBrcdOK.Name = "btnBrcdOK"
        Me.btnBrcdOK.Size = New System.Drawing.Size(25, 20)
        Me.btnBrcdOK.TabIndex = 1
        Me.btnBrcdOK.Text = "OK"
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.lblDefault)
        Me.GroupControl1.Controls.Add(Me.SpnADR)
        Me.GroupControl1.Controls.Add(Me.lbladr)
        Me.GroupControl1.Controls.Add(Me.HlinkAdd)
        Me.GroupControl1.Controls.Add(Me.popADR)
        Me.GroupControl1.Controls.Add(Me.popBarcode)
        Me.GroupControl1.Controls.Add(Me.chkfilesep)
        Me.GroupControl1.Controls.Add(Me.spnPgs)
        Me.GroupControl1.Controls.Add(Me.lblFlSepPgs)
        Me.GroupControl1.Controls.Add(Me.spnBatBlnkPg)
        Me.GroupControl1.Controls.Add(Me.lblpercent1)
        Me.GroupControl1.Controls.Add(Me.rdgFlSep)
        Me.GroupControl1.Location = New System.Drawing.Point(4, 190)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(309, 202)
        Me.GroupControl1.TabIndex = 13
        Me.GroupControl1.Text = "For Multiple File Scanning:"
        '
        'lblDefault
        '
        Me.lblDefault.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDefault.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblDefault.Appearance.Options.UseBackColor = True
        Me.lblDefault.Appearance.Options.UseFont = True
        Me.lblDefault.Location = New System.Drawing.Point(168, 181)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.Size = New System.Drawing.Size(62, 13)
        Me.lblDefault.TabIndex = 10
        Me.lblDefault.Text = "(default: 80)"
        '
        'SpnADR
        '
        Me.SpnADR.EditValue = New Decimal(New Integer() {80, 0, 0, 0})
        Me.SpnADR.Location = New System.Drawing.Point(118, 177)
        Me.SpnADR.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.SpnADR.Name = "SpnADR"
        Me.SpnADR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.SpnADR.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.SpnADR.Properties.MinValue = New Decimal(New Integer() {60, 0, 0, 0})
        Me.SpnADR.Size = New System.Drawing.Size(45, 20)
        Me.SpnADR.TabIndex = 9
        '
        'lbladr
        '
        Me.lbladr.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lbladr.Appearance.Options.UseBackColor = True
        Me.lbladr.Location = New System.Drawing.Point(30, 180)
        Me.lbladr.Name = "lbladr"
        Me.lbladr.Size = New System.Drawing.Size(83, 13)
        Me.lbladr.TabIndex = 8
        Me.lbladr.Text = "Confidence level:"
        '
        'HlinkAdd
        '
        Me.HlinkAdd.EditValue = "Add"
        Me.HlinkAdd.Location = New System.Drawing.Point(275, 152)
        Me.HlinkAdd.Name = "HlinkAdd"
        Me.HlinkAdd.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HlinkAdd.Properties.Appearance.Options.UseBackColor = True
        Me.HlinkAdd.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HlinkAdd.Size = New System.Drawing.Size(25, 18)
        Me.HlinkAdd.TabIndex = 7
        '
        'popADR
        '
        Me.popADR.Enabled = False
        Me.popADR.Location = New System.Drawing.Point(28, 151)
        Me.popADR.Name = "popADR"
        Me.popADR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.popADR.Properties.PopupControl = Me.PopCntADR
        Me.popADR.Properties.PopupSizeable = False
        Me.popADR.Properties.ShowPopupCloseButton = False
        Me.popADR.Properties.ShowPopupShadow = False
        Me.popADR.Size = New System.Drawing.Size(243, 20)
        Me.popADR.TabIndex = 6
        '
        'PopCntADR
        '
        Me.PopCntADR.Controls.Add(Me.gdadr)
        Me.PopCntADR.Controls.Add(Me.Panel1)
        Me.PopCntADR.Location = New System.Drawing.Point(285, 243)
        Me.PopCntADR.Name = "PopCntADR"
        Me.PopCntADR.Padding = New System.Windows.Forms.Padding(1)
        Me.PopCntADR.Size = New System.Drawing.Size(200, 230)
        Me.PopCntADR.TabIndex = 38
        '
        'gdadr
        '
        Me.gdadr.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.RelationName = "Level1"
        Me.gdadr.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.gdadr.Location = New System.Drawing.Point(1, 1)
        Me.gdadr.MainView = Me.gvADR
        Me.gdadr.Name = "gdadr"
        Me.gdadr.Size = New System.Drawing.Size(198, 204)
        Me.gdadr.TabIndex = 0
        Me.gdadr.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvADR})
        '
        'gvADR
        '
        Me.gvADR.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gvADR.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvADR.GridControl = Me.gdadr
        Me.gvADR.Name = "gvADR"
        Me.gvADR.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvADR.OptionsSelection.MultiSelect = True
        Me.gvADR.OptionsView.EnableAppearanceEvenRow = True
        Me.gvADR.OptionsView.EnableAppearanceOddRow = True
        Me.gvADR.OptionsView.RowAutoHeight = True
        Me.gvADR.OptionsView.ShowColumnHeaders = False
        Me.gvADR.OptionsView.ShowGroupPanel = False
        Me.gvADR.OptionsView.ShowHorzLines = False
        Me.gvADR.OptionsView.ShowIndicator = False
        Me.gvADR.OptionsView.ShowPreviewLines = False
        Me.gvADR.OptionsView.ShowVertLines = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkSelADR)
        Me.Panel1.Controls.Add(Me.btnADROk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(1, 205)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(198, 24)
        Me.Panel1.TabIndex = 1
        '
        'chkSelADR
        '
        Me.chkSelADR.Location = New System.Drawing.Point(4, 3)
        Me.chkSelADR.Name = "chkSelADR"
        Me.chkSelADR.Properties.Caption = "Select All"
        Me.chkSelADR.Size = New System.Drawing.Size(81, 19)
        Me.chkSelADR.TabIndex = 0
        '
        'btnADROk
        '
        Me.btnADROk.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnADROk.Appearance.ForeColor = System.Drawing.Color.RoyalBlue
        Me.btnADROk.Appearance.Options.UseFont = True
        Me.btnADROk.Appearance.Options.UseForeColor = True
        Me.btnADROk.Location = New System.Drawing.Point(167, 2)
        Me.btnADROk.Name = "btnADROk"
        Me.btnADROk.Size = New System.Drawing.Size(25, 20)
        Me.btnADROk.TabIndex = 1
        Me.btnADROk.Text = "OK"
        '
        'popBarcode
        '
        Me.popBarcode.Enabled = False
        Me.popBarcode.Location = New System.Drawing.Point(88, 101)
        Me.popBarcode.Name = "popBarcode"
        Me.popBarcode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.popBarcode.Properties.PopupControl = Me.popContBarcd
        Me.popBarcode.Properties.PopupSizeable = False
        Me.popBarcode.Properties.ShowPopupCloseButton = False
        Me.popBarcode.Properties.ShowPopupShadow = False
        Me.popBarcode.Size = New System.Drawing.Size(211, 20)
        Me.popBarcode.TabIndex = 5
        '
        'chkfilesep
        '
        Me.chkfilesep.Location = New System.Drawing.Point(7, 23)
        Me.chkfilesep.Name = "chkfilesep"
        Me.chkfilesep.Properties.Caption = "File Separator"
        Me.chkfilesep.Size = New System.Drawing.Size(188, 19)
        Me.chkfilesep.TabIndex = 0
        '
        'spnPgs
        '
        Me.spnPgs.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnPgs.Enabled = False
        Me.spnPgs.Location = New System.Drawing.Point(89, 75)
        Me.spnPgs.Name = "spnPgs"
        Me.spnPgs.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnPgs.Properties.IsFloatValue = False
        Me.spnPgs.Properties.Mask.EditMask = "N00"
        Me.spnPgs.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spnPgs.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnPgs.Size = New System.Drawing.Size(59, 20)
        Me.spnPgs.TabIndex = 3
        '
        'lblFlSepPgs
        '
        Me.lblFlSepPgs.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblFlSepPgs.Appearance.Options.UseBackColor = True
        Me.lblFlSepPgs.Location = New System.Drawing.Point(168, 78)
        Me.lblFlSepPgs.Name = "lblFlSepPgs"
        Me.lblFlSepPgs.Size = New System.Drawing.Size(29, 13)
        Me.lblFlSepPgs.TabIndex = 4
        Me.lblFlSepPgs.Text = "Pages"
        '
        'spnBatBlnkPg
        '
        Me.spnBatBlnkPg.EditValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.spnBatBlnkPg.Enabled = False
        Me.spnBatBlnkPg.Location = New System.Drawing.Point(206, 48)
        Me.spnBatBlnkPg.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.spnBatBlnkPg.Name = "spnBatBlnkPg"
        Me.spnBatBlnkPg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnBatBlnkPg.Properties.IsFloatValue = False
        Me.spnBatBlnkPg.Properties.Mask.EditMask = "N00"
        Me.spnBatBlnkPg.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spnBatBlnkPg.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnBatBlnkPg.Size = New System.Drawing.Size(40, 20)
        Me.spnBatBlnkPg.TabIndex = 2
        '
        'lblpercent1
        '
        Me.lblpercent1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblpercent1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblpercent1.Appearance.Options.UseBackColor = True
        Me.lblpercent1.Location = New System.Drawing.Point(248, 51)
        Me.lblpercent1.Name = "lblpercent1"
        Me.lblpercent1.Size = New System.Drawing.Size(11, 13)
        Me.lblpercent1.TabIndex = 32
        Me.lblpercent1.Text = "%"
        '
        'rdgFlSep
        '
        Me.rdgFlSep.Enabled = False
        Me.rdgFlSep.Location = New System.Drawing.Point(7, 40)
        Me.rdgFlSep.Name = "rdgFlSep"
        Me.rdgFlSep.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgFlSep.Properties.Appearance.Options.UseBackColor = True
        Me.rdgFlSep.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgFlSep.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Blank Sheet when blank pixels are >"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Every"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Barcodes"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Automatic Document Recognition")})
        Me.rdgFlSep.Size = New System.Drawing.Size(250, 117)
        Me.rdgFlSep.TabIndex = 1
        '
        'pnlPreview
        '
        Me.pnlPreview.Controls.Add(Me.lblPreview)
        Me.pnlPreview.Controls.Add(Me.txtFlNmPreview)
        Me.pnlPreview.Controls.Add(Me.lblError)
        Me.pnlPreview.Location = New System.Drawing.Point(4, 143)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(309, 43)
        Me.pnlPreview.TabIndex = 12
        '
        'lblPreview
        '
        Me.lblPreview.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblPreview.Appearance.Options.UseBackColor = True
        Me.lblPreview.Location = New System.Drawing.Point(5, 15)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(42, 13)
        Me.lblPreview.TabIndex = 2
        Me.lblPreview.Text = "Preview:"
        '
        'txtFlNmPreview
        '
        Me.txtFlNmPreview.EditValue = ""
        Me.txtFlNmPreview.Location = New System.Drawing.Point(50, 11)
        Me.txtFlNmPreview.Name = "txtFlNmPreview"
        Me.txtFlNmPreview.Properties.ReadOnly = True
        Me.txtFlNmPreview.Size = New System.Drawing.Size(221, 20)
        Me.txtFlNmPreview.TabIndex = 0
        '
        'lblError
        '
        Me.lblError.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lblError.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(163, Byte), Integer))
        Me.lblError.Appearance.Image = CType(resources.GetObject("lblError.Appearance.Image"), System.Drawing.Image)
        Me.lblError.Appearance.Options.UseFont = True
        Me.lblError.Appearance.Options.UseForeColor = True
        Me.lblError.Appearance.Options.UseImage = True
        Me.lblError.Appearance.Options.UseTextOptions = True
        Me.lblError.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblError.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblError.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.lblError.Location = New System.Drawing.Point(273, 12)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(33, 19)
        Me.lblError.TabIndex = 1
        Me.lblError.Text = "?"
        '
        'LabelControl1
        '
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.LineVisible = True
        Me.LabelControl1.Location = New System.Drawing.Point(9, 24)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(300, 13)
        Me.LabelControl1.TabIndex = 1
        '
        'lblText
        '
        Me.lblText.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Appearance.Options.UseBackColor = True
        Me.lblText.Location = New System.Drawing.Point(145, 36)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(26, 13)
        Me.lblText.TabIndex = 3
        Me.lblText.Text = "Text:"
        '
        'txtFlNmText
        '
        Me.txtFlNmText.EditValue = ""
        Me.txtFlNmText.Location = New System.Drawing.Point(101, 55)
        Me.txtFlNmText.Name = "txtFlNmText"
        Me.txtFlNmText.Size = New System.Drawing.Size(117, 20)
        Me.txtFlNmText.TabIndex = 6
        '
        'cmbSuffix
        '
        Me.cmbSuffix.Location = New System.Drawing.Point(224, 55)
        Me.cmbSuffix.Name = "cmbSuffix"
        Me.cmbSuffix.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSuffix.Properties.Items.AddRange(New Object() {"Date/Time", "Counter", "Username", "Computer Name", "<none>"})
        Me.cmbSuffix.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSuffix.Size = New System.Drawing.Size(79, 20)
        Me.cmbSuffix.TabIndex = 7
        '
        'lblsuffix
        '
        Me.lblsuffix.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblsuffix.Appearance.Options.UseBackColor = True
        Me.lblsuffix.Location = New System.Drawing.Point(227, 36)
        Me.lblsuffix.Name = "lblsuffix"
        Me.lblsuffix.Size = New System.Drawing.Size(32, 13)
        Me.lblsuffix.TabIndex = 4
        Me.lblsuffix.Text = "Suffix:"
        '
        'cmbPrefix
        '
        Me.cmbPrefix.Location = New System.Drawing.Point(13, 55)
        Me.cmbPrefix.Name = "cmbPrefix"
        Me.cmbPrefix.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPrefix.Properties.Items.AddRange(New Object() {"<none>", "Date/Time", "Counter", "Username", "Computer Name"})
        Me.cmbPrefix.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbPrefix.Size = New System.Drawing.Size(79, 20)
        Me.cmbPrefix.TabIndex = 5
        '
        'lblPrefx
        '
        Me.lblPrefx.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblPrefx.Appearance.Options.UseBackColor = True
        Me.lblPrefx.Location = New System.Drawing.Point(32, 36)
        Me.lblPrefx.Name = "lblPrefx"
        Me.lblPrefx.Size = New System.Drawing.Size(32, 13)
        Me.lblPrefx.TabIndex = 2
        Me.lblPrefx.Text = "Prefix:"
        '
        'cmbDateFormat
        '
        Me.cmbDateFormat.Location = New System.Drawing.Point(101, 85)
        Me.cmbDateFormat.Name = "cmbDateFormat"
        Me.cmbDateFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDateFormat.Properties.DropDownRows = 8
        Me.cmbDateFormat.Properties.Items.AddRange(New Object() {"MM-dd-yy", "dd-MMM-yy", "yy-MM-dd", "MM-dd-yyyy", "MM-dd-yy_h.mm.ss tt", "dd-MMM-yy_hh.mm.ss tt", "yy-MM-dd_h.mm.ss tt", "MM-dd-yyyy_hh.mm.ss tt"})
        Me.cmbDateFormat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDateFormat.Size = New System.Drawing.Size(130, 20)
        Me.cmbDateFormat.TabIndex = 9
        '
        'lblDatefrmt
        '
        Me.lblDatefrmt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDatefrmt.Appearance.Options.UseBackColor = True
        Me.lblDatefrmt.Location = New System.Drawing.Point(19, 88)
        Me.lblDatefrmt.Name = "lblDatefrmt"
        Me.lblDatefrmt.Size = New System.Drawing.Size(64, 13)
        Me.lblDatefrmt.TabIndex = 8
        Me.lblDatefrmt.Text = "Date Format:"
        '
        'lblCntrVal
        '
        Me.lblCntrVal.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCntrVal.Appearance.Options.UseBackColor = True
        Me.lblCntrVal.Location = New System.Drawing.Point(20, 119)
        Me.lblCntrVal.Name = "lblCntrVal"
        Me.lblCntrVal.Size = New System.Drawing.Size(72, 13)
        Me.lblCntrVal.TabIndex = 10
        Me.lblCntrVal.Text = "Counter Value:"
        '
        'spnAutoIncr
        '
        Me.spnAutoIncr.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnAutoIncr.Location = New System.Drawing.Point(101, 116)
        Me.spnAutoIncr.Name = "spnAutoIncr"
        Me.spnAutoIncr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnAutoIncr.Properties.IsFloatValue = False
        Me.spnAutoIncr.Properties.Mask.EditMask = "N00"
        Me.spnAutoIncr.Properties.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.spnAutoIncr.Size = New System.Drawing.Size(70, 20)
        Me.spnAutoIncr.TabIndex = 11
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.Label13)
        Me.PanelControl2.Controls.Add(Me.Label16)
        Me.PanelControl2.Controls.Add(Me.Label14)
        Me.PanelControl2.Location = New System.Drawing.Point(18, 403)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(276, 69)
        Me.PanelControl2.TabIndex = 28
        Me.PanelControl2.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(251, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Note: For automated file naming, indexing and filing "
        '
        'Label16
        '
        Me.Label16.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.Label16.Appearance.Options.UseFont = True
        Me.Label16.Location = New System.Drawing.Point(39, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(159, 16)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Melranex Capture Suite"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(5, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(256, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "using barcodes, Zone OCR and document types,  use"
        '
        'grpBasicScanOptions
        '
        Me.grpBasicScanOptions.Controls.Add(Me.PopCntADR)
        Me.grpBasicScanOptions.Controls.Add(Me.chkNeg)
        Me.grpBasicScanOptions.Controls.Add(Me.grpOCR)
        Me.grpBasicScanOptions.Controls.Add(Me.rdgFeeder)
        Me.grpBasicScanOptions.Controls.Add(Me.chkHdIndi)
        Me.grpBasicScanOptions.Controls.Add(Me.spncontrast)
        Me.grpBasicScanOptions.Controls.Add(Me.lblContrast)
        Me.grpBasicScanOptions.Controls.Add(Me.spnbrightness)
        Me.grpBasicScanOptions.Controls.Add(Me.lblbrigt)
        Me.grpBasicScanOptions.Controls.Add(Me.spnthreshold)
        Me.grpBasicScanOptions.Controls.Add(Me.lblthresh)
        Me.grpBasicScanOptions.Controls.Add(Me.spnblnkpg)
        Me.grpBasicScanOptions.Controls.Add(Me.lblskipblkpg)
        Me.grpBasicScanOptions.Controls.Add(Me.chkBrit_Contr)
        Me.grpBasicScanOptions.Controls.Add(Me.chkThreshold)
        Me.grpBasicScanOptions.Controls.Add(Me.chkduplex)
        Me.grpBasicScanOptions.Controls.Add(Me.chkautodeskew)
        Me.grpBasicScanOptions.Controls.Add(Me.chkSkipBlnkPg)
        Me.grpBasicScanOptions.Controls.Add(Me.cmbfileformat)
        Me.grpBasicScanOptions.Controls.Add(Me.cmbquality)
        Me.grpBasicScanOptions.Controls.Add(Me.cmbpapersize)
        Me.grpBasicScanOptions.Controls.Add(Me.cmbscanmode)
        Me.grpBasicScanOptions.Controls.Add(Me.lblfeeder)
        Me.grpBasicScanOptions.Controls.Add(Me.lblpapersize)
        Me.grpBasicScanOptions.Controls.Add(Me.lblfileformat)
        Me.grpBasicScanOptions.Controls.Add(Me.lblquality)
        Me.grpBasicScanOptions.Controls.Add(Me.lblscanmode)
        Me.grpBasicScanOptions.Controls.Add(Me.lblpercent)
        Me.grpBasicScanOptions.Location = New System.Drawing.Point(4, 4)
        Me.grpBasicScanOptions.Name = "grpBasicScanOptions"
        Me.grpBasicScanOptions.ShowCaption = False
        Me.grpBasicScanOptions.Size = New System.Drawing.Size(300, 478)
        Me.grpBasicScanOptions.TabIndex = 0
        Me.grpBasicScanOptions.Text = "Basic Scan Options"
        '
        'chkNeg
        '
        Me.chkNeg.Location = New System.Drawing.Point(179, 314)
        Me.chkNeg.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkNeg.Name = "chkNeg"
        Me.chkNeg.Properties.Caption = "Negate"
        Me.chkNeg.Size = New System.Drawing.Size(89, 19)
        Me.chkNeg.TabIndex = 19
        '
        'grpOCR
        '
        Me.grpOCR.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpOCR.AppearanceCaption.Options.UseFont = True
        Me.grpOCR.Controls.Add(Me.PanelControl3)
        Me.grpOCR.Controls.Add(Me.lblTrail)
        Me.grpOCR.Controls.Add(Me.lbladdon)
        Me.grpOCR.Controls.Add(Me.chkOCR)
        Me.grpOCR.Location = New System.Drawing.Point(4, 344)
        Me.grpOCR.Name = "grpOCR"
        Me.grpOCR.Padding = New System.Windows.Forms.Padding(3)
        Me.grpOCR.Size = New System.Drawing.Size(292, 128)
        Me.grpOCR.TabIndex = 20
        Me.grpOCR.Text = "OCR Add-on Settings"
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.lblocr1)
        Me.PanelControl3.Location = New System.Drawing.Point(5, 71)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(282, 52)
        Me.PanelControl3.TabIndex = 3
        '
        'lblocr1
        '
        Me.lblocr1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblocr1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblocr1.Appearance.Options.UseBackColor = True
        Me.lblocr1.Appearance.Options.UseFont = True
        Me.lblocr1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblocr1.Location = New System.Drawing.Point(7, 8)
        Me.lblocr1.Name = "lblocr1"
        Me.lblocr1.Size = New System.Drawing.Size(260, 26)
        Me.lblocr1.TabIndex = 0
        Me.lblocr1.Text = "The OCR process enables you to search for text even" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "within scanned PDF files."
        '
        'lblTrail
        '
        Me.lblTrail.Location = New System.Drawing.Point(95, 27)
        Me.lblTrail.Name = "lblTrail"
        Me.lblTrail.Size = New System.Drawing.Size(20, 13)
        Me.lblTrail.TabIndex = 1
        Me.lblTrail.Text = "Trial"
        '
        'lbladdon
        '
        Me.lbladdon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lbladdon.Appearance.Options.UseBackColor = True
        Me.lbladdon.Location = New System.Drawing.Point(9, 27)
        Me.lbladdon.Name = "lbladdon"
        Me.lbladdon.Size = New System.Drawing.Size(70, 13)
        Me.lbladdon.TabIndex = 0
        Me.lbladdon.Text = "Add-On Mode:"
        '
        'chkOCR
        '
        Me.chkOCR.Location = New System.Drawing.Point(9, 44)
        Me.chkOCR.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkOCR.Name = "chkOCR"
        Me.chkOCR.Properties.Caption = "OCR Scanned Files"
        Me.chkOCR.Size = New System.Drawing.Size(188, 19)
        Me.chkOCR.TabIndex = 2
        '
        'rdgFeeder
        '
        Me.rdgFeeder.Location = New System.Drawing.Point(82, 105)
        Me.rdgFeeder.Name = "rdgFeeder"
        Me.rdgFeeder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgFeeder.Properties.Appearance.Options.UseBackColor = True
        Me.rdgFeeder.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Yes"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "No")})
        Me.rdgFeeder.Size = New System.Drawing.Size(201, 20)
        Me.rdgFeeder.TabIndex = 4
        '
        'chkHdIndi
        '
        Me.chkHdIndi.Location = New System.Drawing.Point(9, 314)
        Me.chkHdIndi.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.chkHdIndi.Name = "chkHdIndi"
        Me.chkHdIndi.Properties.Caption = "Hide Scanner Progress Bar"
        Me.chkHdIndi.Size = New System.Drawing.Size(158, 19)
        Me.chkHdIndi.TabIndex = 18
        '
        'spncontrast
        '
        Me.spncontrast.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spncontrast.Enabled = False
        Me.spncontrast.Location = New System.Drawing.Point(229, 290)
        Me.spncontrast.Name = "spncontrast"
        Me.spncontrast.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spncontrast.Properties.IsFloatValue = False
        Me.spncontrast.Properties.Mask.EditMask = "N00"
        Me.spncontrast.Properties.MaxValue = New Decimal(New Integer() {50, 0, 0, 0})
        Me.spncontrast.Properties.MinValue = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.spncontrast.Size = New System.Drawing.Size(43, 20)
        Me.spncontrast.TabIndex = 17
        '
        'lblContrast
        '
        Me.lblContrast.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblContrast.Appearance.Options.UseBackColor = True
        Me.lblContrast.Location = New System.Drawing.Point(179, 294)
        Me.lblContrast.Name = "lblContrast"
        Me.lblContrast.Size = New System.Drawing.Size(46, 13)
        Me.lblContrast.TabIndex = 16
        Me.lblContrast.Text = "Contrast:"
        '
        'spnbrightness
        '
        Me.spnbrightness.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnbrightness.Enabled = False
        Me.spnbrightness.Location = New System.Drawing.Point(90, 291)
        Me.spnbrightness.Name = "spnbrightness"
        Me.spnbrightness.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnbrightness.Properties.IsFloatValue = False
        Me.spnbrightness.Properties.Mask.EditMask = "N00"
        Me.spnbrightness.Properties.MaxValue = New Decimal(New Integer() {50, 0, 0, 0})
        Me.spnbrightness.Properties.MinValue = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.spnbrightness.Size = New System.Drawing.Size(43, 20)
        Me.spnbrightness.TabIndex = 15
        '
        'lblbrigt
        '
        Me.lblbrigt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblbrigt.Appearance.Options.UseBackColor = True
        Me.lblbrigt.Location = New System.Drawing.Point(30, 294)
        Me.lblbrigt.Name = "lblbrigt"
        Me.lblbrigt.Size = New System.Drawing.Size(54, 13)
        Me.lblbrigt.TabIndex = 14
        Me.lblbrigt.Text = "Brightness:"
        '
        'spnthreshold
        '
        Me.spnthreshold.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnthreshold.Enabled = False
        Me.spnthreshold.Location = New System.Drawing.Point(90, 246)
        Me.spnthreshold.Name = "spnthreshold"
        Me.spnthreshold.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnthreshold.Properties.IsFloatValue = False
        Me.spnthreshold.Properties.Mask.EditMask = "N00"
        Me.spnthreshold.Properties.MaxValue = New Decimal(New Integer() {25, 0, 0, 0})
        Me.spnthreshold.Properties.MinValue = New Decimal(New Integer() {25, 0, 0, -2147483648})
        Me.spnthreshold.Size = New System.Drawing.Size(43, 20)
        Me.spnthreshold.TabIndex = 12
        '
        'lblthresh
        '
        Me.lblthresh.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblthresh.Appearance.Options.UseBackColor = True
        Me.lblthresh.Location = New System.Drawing.Point(30, 250)
        Me.lblthresh.Name = "lblthresh"
        Me.lblthresh.Size = New System.Drawing.Size(51, 13)
        Me.lblthresh.TabIndex = 11
        Me.lblthresh.Text = "Threshold:"
        '
        'spnblnkpg
        '
        Me.spnblnkpg.EditValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.spnblnkpg.Enabled = False
        Me.spnblnkpg.Location = New System.Drawing.Point(201, 152)
        Me.spnblnkpg.Name = "spnblnkpg"
        Me.spnblnkpg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnblnkpg.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spnblnkpg.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnblnkpg.Size = New System.Drawing.Size(40, 20)
        Me.spnblnkpg.TabIndex = 7
        '
        'lblskipblkpg
        '
        Me.lblskipblkpg.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblskipblkpg.Appearance.Options.UseBackColor = True
        Me.lblskipblkpg.Location = New System.Drawing.Point(30, 156)
        Me.lblskipblkpg.Name = "lblskipblkpg"
        Me.lblskipblkpg.Size = New System.Drawing.Size(168, 13)
        Me.lblskipblkpg.TabIndex = 6
        Me.lblskipblkpg.Text = "Treat as Blank if Blank Pixels are > "
        '
        'chkBrit_Contr
        '
        Me.chkBrit_Contr.Location = New System.Drawing.Point(9, 269)
        Me.chkBrit_Contr.Name = "chkBrit_Contr"
        Me.chkBrit_Contr.Properties.Caption = "Set Brightness and Contrast"
        Me.chkBrit_Contr.Size = New System.Drawing.Size(188, 19)
        Me.chkBrit_Contr.TabIndex = 13
        '
        'chkThreshold
        '
        Me.chkThreshold.Location = New System.Drawing.Point(9, 225)
        Me.chkThreshold.Name = "chkThreshold"
        Me.chkThreshold.Properties.Caption = "Set Threshold (For B&&W only)"
        Me.chkThreshold.Size = New System.Drawing.Size(168, 19)
        Me.chkThreshold.TabIndex = 10
        '
        'chkduplex
        '
        Me.chkduplex.Location = New System.Drawing.Point(9, 200)
        Me.chkduplex.Name = "chkduplex"
        Me.chkduplex.Properties.Caption = "Duplex Scanning (If Available)"
        Me.chkduplex.Size = New System.Drawing.Size(168, 19)
        Me.chkduplex.TabIndex = 9
        '
        'chkautodeskew
        '
        Me.chkautodeskew.Location = New System.Drawing.Point(9, 175)
        Me.chkautodeskew.Name = "chkautodeskew"
        Me.chkautodeskew.Properties.Caption = "Auto Straighten Pages (Auto Deskew)"
        Me.chkautodeskew.Properties.PictureChecked = My.Resources.Resources.plusgreen
        Me.chkautodeskew.Size = New System.Drawing.Size(218, 19)
        Me.chkautodeskew.TabIndex = 8
        '
        'chkSkipBlnkPg
        '
        Me.chkSkipBlnkPg.Location = New System.Drawing.Point(9, 131)
        Me.chkSkipBlnkPg.Name = "chkSkipBlnkPg"
        Me.chkSkipBlnkPg.Properties.Caption = "Skip Blank Pages"
        Me.chkSkipBlnkPg.Size = New System.Drawing.Size(113, 19)
        Me.chkSkipBlnkPg.TabIndex = 5
        '
        'cmbfileformat
        '
        Me.cmbfileformat.Location = New System.Drawing.Point(82, 80)
        Me.cmbfileformat.Name = "cmbfileformat"
        Me.cmbfileformat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbfileformat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbfileformat.Size = New System.Drawing.Size(202, 20)
        Me.cmbfileformat.TabIndex = 3
        '
        'cmbquality
        '
        Me.cmbquality.Location = New System.Drawing.Point(82, 30)
        Me.cmbquality.Name = "cmbquality"
        Me.cmbquality.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbquality.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbquality.Size = New System.Drawing.Size(202, 20)
        Me.cmbquality.TabIndex = 1
        '
        'cmbpapersize
        '
        Me.cmbpapersize.Location = New System.Drawing.Point(82, 55)
        Me.cmbpapersize.Name = "cmbpapersize"
        Me.cmbpapersize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbpapersize.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbpapersize.Size = New System.Drawing.Size(202, 20)
        Me.cmbpapersize.TabIndex = 2
        '
        'cmbscanmode
        '
        Me.cmbscanmode.Location = New System.Drawing.Point(82, 5)
        Me.cmbscanmode.Name = "cmbscanmode"
        Me.cmbscanmode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbscanmode.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbscanmode.Size = New System.Drawing.Size(202, 20)
        Me.cmbscanmode.TabIndex = 0
        '
        'lblfeeder
        '
        Me.lblfeeder.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblfeeder.Appearance.Options.UseBackColor = True
        Me.lblfeeder.Location = New System.Drawing.Point(13, 109)
        Me.lblfeeder.Name = "lblfeeder"
        Me.lblfeeder.Size = New System.Drawing.Size(38, 13)
        Me.lblfeeder.TabIndex = 5
        Me.lblfeeder.Text = "Feeder:"
        '
        'lblpapersize
        '
        Me.lblpapersize.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblpapersize.Appearance.Options.UseBackColor = True
        Me.lblpapersize.Location = New System.Drawing.Point(13, 59)
        Me.lblpapersize.Name = "lblpapersize"
        Me.lblpapersize.Size = New System.Drawing.Size(54, 13)
        Me.lblpapersize.TabIndex = 4
        Me.lblpapersize.Text = "Paper Size:"
        '
        'lblfileformat
        '
        Me.lblfileformat.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblfileformat.Appearance.Options.UseBackColor = True
        Me.lblfileformat.Location = New System.Drawing.Point(13, 84)
        Me.lblfileformat.Name = "lblfileformat"
        Me.lblfileformat.Size = New System.Drawing.Size(57, 13)
        Me.lblfileformat.TabIndex = 3
        Me.lblfileformat.Text = "File Format:"
        '
        'lblquality
        '
        Me.lblquality.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblquality.Appearance.Options.UseBackColor = True
        Me.lblquality.Location = New System.Drawing.Point(13, 34)
        Me.lblquality.Name = "lblquality"
        Me.lblquality.Size = New System.Drawing.Size(38, 13)
        Me.lblquality.TabIndex = 2
        Me.lblquality.Text = "Quality:"
        '
        'lblscanmode
        '
        Me.lblscanmode.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblscanmode.Appearance.Options.UseBackColor = True
        Me.lblscanmode.Location = New System.Drawing.Point(13, 9)
        Me.lblscanmode.Name = "lblscanmode"
        Me.lblscanmode.Size = New System.Drawing.Size(56, 13)
        Me.lblscanmode.TabIndex = 1
        Me.lblscanmode.Text = "Scan Mode:"
        '
        'lblpercent
        '
        Me.lblpercent.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblpercent.Appearance.Options.UseBackColor = True
        Me.lblpercent.Location = New System.Drawing.Point(245, 156)
        Me.lblpercent.Name = "lblpercent"
        Me.lblpercent.Size = New System.Drawing.Size(11, 13)
        Me.lblpercent.TabIndex = 18
        Me.lblpercent.Text = "%"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "cabinet09.png")
        Me.ImageList1.Images.SetKeyName(1, "cabinet10.png")
        Me.ImageList1.Images.SetKeyName(2, "cabinet11.png")
        Me.ImageList1.Images.SetKeyName(3, "cabinet12.png")
        Me.ImageList1.Images.SetKeyName(4, "cabinet16.png")
        Me.ImageList1.Images.SetKeyName(5, "cabinet17.png")
        Me.ImageList1.Images.SetKeyName(6, "cabinet18.png")
        Me.ImageList1.Images.SetKeyName(7, "cabinet19.png")
        Me.ImageList1.Images.SetKeyName(8, "cabinet23.png")
        Me.ImageList1.Images.SetKeyName(9, "cabinet24.png")
        Me.ImageList1.Images.SetKeyName(10, "cabinet25.png")
        Me.ImageList1.Images.SetKeyName(11, "cabinet26.png")
        Me.ImageList1.Images.SetKeyName(12, "cabinet30.png")
        Me.ImageList1.Images.SetKeyName(13, "delete_16.png")
        Me.ImageList1.Images.SetKeyName(14, "TaskList_16.png")
        Me.ImageList1.Images.SetKeyName(15, "zoomin.png")
        Me.ImageList1.Images.SetKeyName(16, "page8.bmp")
        Me.ImageList1.Images.SetKeyName(17, "page8.jpg")
        '
        'lkpscansettings
        '
        Me.lkpscansettings.Location = New System.Drawing.Point(82, 8)
        Me.lkpscansettings.Name = "lkpscansettings"
        Me.lkpscansettings.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkpscansettings.Properties.NullText = ""
        Me.lkpscansettings.Properties.ShowFooter = False
        Me.lkpscansettings.Properties.ShowHeader = False
        Me.lkpscansettings.Size = New System.Drawing.Size(265, 20)
        Me.lkpscansettings.TabIndex = 6
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "cabinet09.png")
        Me.ImageList2.Images.SetKeyName(1, "cabinet10.png")
        Me.ImageList2.Images.SetKeyName(2, "cabinet11.png")
        Me.ImageList2.Images.SetKeyName(3, "cabinet12.png")
        Me.ImageList2.Images.SetKeyName(4, "cabinet16.png")
        Me.ImageList2.Images.SetKeyName(5, "cabinet17.png")
        Me.ImageList2.Images.SetKeyName(6, "cabinet18.png")
        Me.ImageList2.Images.SetKeyName(7, "cabinet19.png")
        Me.ImageList2.Images.SetKeyName(8, "cabinet23.png")
        Me.ImageList2.Images.SetKeyName(9, "cabinet24.png")
        Me.ImageList2.Images.SetKeyName(10, "cabinet25.png")
        Me.ImageList2.Images.SetKeyName(11, "cabinet26.png")
        Me.ImageList2.Images.SetKeyName(12, "cabinet30.png")
        Me.ImageList2.Images.SetKeyName(13, "delete_16.png")
        Me.ImageList2.Images.SetKeyName(14, "TaskList_16.png")
        Me.ImageList2.Images.SetKeyName(15, "zoomin.png")
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "code3of9.png")
        Me.ImageList3.Images.SetKeyName(1, "code11.png")
        Me.ImageList3.Images.SetKeyName(2, "code128.png")
        Me.ImageList3.Images.SetKeyName(3, "codebar.png")
        Me.ImageList3.Images.SetKeyName(4, "matrix2from5.png")
        Me.ImageList3.Images.SetKeyName(5, "plessey.png")
        '
        'txtScanSetting
        '
        Me.txtScanSetting.Location = New System.Drawing.Point(82, 8)
        Me.txtScanSetting.Name = "txtScanSetting"
        Me.txtScanSetting.Size = New System.Drawing.Size(265, 20)
        Me.txtScanSetting.TabIndex = 0
        Me.txtScanSetting.Visible = False
        '
        'btnnew
        '
        Me.btnnew.Image = CType(resources.GetObject("btnnew.Image"), System.Drawing.Image)
        Me.btnnew.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnnew.Location = New System.Drawing.Point(353, 7)
        Me.btnnew.Name = "btnnew"
        Me.btnnew.Size = New System.Drawing.Size(55, 21)
        Me.btnnew.TabIndex = 1
        Me.btnnew.Text = "New   "
        '
        'btnEdit
        '
        Me.btnEdit.Image = CType(resources.GetObject("btnEdit.Image"), System.Drawing.Image)
        Me.btnEdit.Location = New System.Drawing.Point(414, 7)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(55, 21)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "Edit   "
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(475, 7)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(55, 21)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        '
        'frmScanSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(634, 554)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnnew)
        Me.Controls.Add(Me.txtScanSetting)
        Me.Controls.Add(Me.lkpscansettings)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScanSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Melranex Professional-Scan Profiles"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.picLock.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocked.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBatchScan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBatchScan.ResumeLayout(False)
        Me.grpBatchScan.PerformLayout()
        CType(Me.ChkAutoFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popContBarcd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popContBarcd.ResumeLayout(False)
        CType(Me.gdBarcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvbarcode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.chkSelBrcd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.SpnADR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HlinkAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popADR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopCntADR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopCntADR.ResumeLayout(False)
        CType(Me.gdadr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvADR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.chkSelADR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkfilesep.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnPgs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnBatBlnkPg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgFlSep.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPreview.ResumeLayout(False)
        Me.pnlPreview.PerformLayout()
        CType(Me.txtFlNmPreview.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFlNmText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSuffix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPrefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDateFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnAutoIncr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.grpBasicScanOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBasicScanOptions.ResumeLayout(False)
        Me.grpBasicScanOptions.PerformLayout()
        CType(Me.chkNeg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOCR.ResumeLayout(False)
        Me.grpOCR.PerformLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.chkOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgFeeder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHdIndi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spncontrast.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnbrightness.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnthreshold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnblnkpg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBrit_Contr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThreshold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkduplex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkautodeskew.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSkipBlnkPg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbfileformat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbquality.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbpapersize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbscanmode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpscansettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtScanSetting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
End Namespace
