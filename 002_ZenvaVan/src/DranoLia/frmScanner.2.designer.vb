Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Namespace DranoLia
Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScanner))
        Me.pnlFileInfo = New DevExpress.XtraEditors.PanelControl
        Me.cmdflname = New DevExpress.XtraEditors.ButtonEdit
        Me.txtflname = New DevExpress.XtraEditors.TextEdit
        Me.lblFileName = New System.Windows.Forms.Label
        Me.cmdSaveTo = New DevExpress.XtraEditors.ButtonEdit
        Me.lblDesc = New System.Windows.Forms.Label
        Me.lblSaveto = New System.Windows.Forms.Label
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.lblProfile = New System.Windows.Forms.Label
        Me.cmbProfile = New DevExpress.XtraEditors.ComboBoxEdit
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.chkMultiplePage = New DevExpress.XtraEditors.CheckEdit
        Me.cmbFileFormat = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblFileFormat = New System.Windows.Forms.Label
        Me.cmbPaperSize = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblPaperSize = New System.Windows.Forms.Label
        Me.cmbQuality = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblQuality = New System.Windows.Forms.Label
        Me.cmbScanMode = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblScanMode = New System.Windows.Forms.Label
        Me.chkScanUI = New DevExpress.XtraEditors.CheckEdit
        Me.lblSource = New System.Windows.Forms.Label
        Me.pnlpicbox = New DevExpress.XtraEditors.PanelControl
        Me.pnlPrevBtns = New DevExpress.XtraEditors.PanelControl
        Me.txtPageNo = New DevExpress.XtraEditors.TextEdit
        Me.btnNextPg = New DevExpress.XtraEditors.SimpleButton
        Me.imglstPreview = New DevExpress.Utils.ImageCollection(Me.components)
        Me.btnPrevPg = New DevExpress.XtraEditors.SimpleButton
        Me.btnActualSize = New DevExpress.XtraEditors.SimpleButton
        Me.btnFitWidth = New DevExpress.XtraEditors.SimpleButton
        Me.btnFitwin = New DevExpress.XtraEditors.SimpleButton
        Me.btnZoomout = New DevExpress.XtraEditors.SimpleButton
        Me.btnzoomin = New DevExpress.XtraEditors.SimpleButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblscan1 = New System.Windows.Forms.Label
        Me.lblscan = New System.Windows.Forms.Label
        Me.pbxImagePreview = New DevExpress.XtraEditors.PictureEdit
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.cmdScan = New DevExpress.XtraEditors.SimpleButton
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.BarbtnStatusbar = New DevExpress.XtraBars.BarButtonItem
        Me.barStatus = New DevExpress.XtraBars.Bar
        Me.BarbtnPageCount = New DevExpress.XtraBars.BarButtonItem
        Me.barScanStatus = New DevExpress.XtraBars.BarManager
        Me.grpScanner = New DevExpress.XtraEditors.GroupControl
        Me.LnkChngScanner = New DevExpress.XtraEditors.HyperLinkEdit
        Me.lblSelScan = New System.Windows.Forms.Label
        Me.grpOptions = New DevExpress.XtraEditors.GroupControl
        Me.chkblnkpage = New DevExpress.XtraEditors.CheckEdit
        Me.lblpages = New DevExpress.XtraEditors.CheckEdit
        Me.spnNoOfPages = New DevExpress.XtraEditors.SpinEdit
        Me.chkMakeNewFile = New DevExpress.XtraEditors.CheckEdit
        Me.SpinEdit1 = New DevExpress.XtraEditors.SpinEdit
        Me.CheckEdit2 = New DevExpress.XtraEditors.CheckEdit
        Me.lnkAdvSetting = New DevExpress.XtraEditors.HyperLinkEdit
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl
        Me.cmdPreview = New DevExpress.XtraEditors.SimpleButton
        Me.ImglstScan1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.Imglstscan2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.grpOCR = New DevExpress.XtraEditors.GroupControl
        Me.chkOCR = New DevExpress.XtraEditors.CheckEdit
        Me.rdgnew_apndScan = New DevExpress.XtraEditors.RadioGroup
        Me.Panel2 = New System.Windows.Forms.Panel
        CType(Me.pnlFileInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFileInfo.SuspendLayout()
        CType(Me.cmdflname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtflname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSaveTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMultiplePage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFileFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPaperSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbQuality.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbScanMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanUI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlpicbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlpicbox.SuspendLayout()
        CType(Me.pnlPrevBtns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrevBtns.SuspendLayout()
        CType(Me.txtPageNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbxImagePreview.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barScanStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpScanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpScanner.SuspendLayout()
        CType(Me.LnkChngScanner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptions.SuspendLayout()
        CType(Me.chkblnkpage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblpages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnNoOfPages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMakeNewFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpinEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkAdvSetting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.ImglstScan1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Imglstscan2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOCR.SuspendLayout()
        CType(Me.chkOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgnew_apndScan.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFileInfo
        '
        Me.pnlFileInfo.Controls.Add(Me.cmdflname)
        Me.pnlFileInfo.Controls.Add(Me.txtflname)
        Me.pnlFileInfo.Controls.Add(Me.lblFileName)
        Me.pnlFileInfo.Controls.Add(Me.cmdSaveTo)
        Me.pnlFileInfo.Controls.Add(Me.lblDesc)
        Me.pnlFileInfo.Controls.Add(Me.lblSaveto)
        Me.pnlFileInfo.Controls.Add(Me.txtDesc)
        Me.pnlFileInfo.Location = New System.Drawing.Point(4, 33)
        Me.pnlFileInfo.Name = "pnlFileInfo"
        Me.pnlFileInfo.Size = New System.Drawing.Size(318, 85)
        Me.pnlFileInfo.TabIndex = 0
        Me.pnlFileInfo.Text = "PanelControl4"
        '
        'cmdflname
        '
        Me.cmdflname.EditValue = ""
        Me.cmdflname.Location = New System.Drawing.Point(72, 6)
        Me.cmdflname.Name = "cmdflname"
        Me.cmdflname.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.cmdflname.Properties.ReadOnly = True
        Me.cmdflname.Size = New System.Drawing.Size(240, 20)
        Me.cmdflname.TabIndex = 6
        Me.cmdflname.Visible = False
        '
        'txtflname
        '
        Me.txtflname.Location = New System.Drawing.Point(72, 6)
        Me.txtflname.Name = "txtflname"
        Me.txtflname.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.txtflname.Properties.Appearance.Options.UseForeColor = True
        Me.txtflname.Properties.MaxLength = 50
        Me.txtflname.Size = New System.Drawing.Size(240, 20)
        Me.txtflname.TabIndex = 1
        '
        'lblFileName
        '
        Me.lblFileName.BackColor = System.Drawing.Color.Transparent
        Me.lblFileName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFileName.ForeColor = System.Drawing.Color.Black
        Me.lblFileName.Location = New System.Drawing.Point(6, 8)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(64, 16)
        Me.lblFileName.TabIndex = 0
        Me.lblFileName.Text = "File Name:"
        '
        'cmdSaveTo
        '
        Me.cmdSaveTo.EditValue = ""
        Me.cmdSaveTo.Location = New System.Drawing.Point(72, 59)
        Me.cmdSaveTo.Name = "cmdSaveTo"
        Me.cmdSaveTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.cmdSaveTo.Properties.ReadOnly = True
        Me.cmdSaveTo.Size = New System.Drawing.Size(240, 20)
        Me.cmdSaveTo.TabIndex = 5
        '
        'lblDesc
        '
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblDesc.ForeColor = System.Drawing.Color.Black
        Me.lblDesc.Location = New System.Drawing.Point(6, 35)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(64, 16)
        Me.lblDesc.TabIndex = 2
        Me.lblDesc.Text = "Description:"
        '
        'lblSaveto
        '
        Me.lblSaveto.BackColor = System.Drawing.Color.Transparent
        Me.lblSaveto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblSaveto.ForeColor = System.Drawing.Color.Black
        Me.lblSaveto.Location = New System.Drawing.Point(6, 61)
        Me.lblSaveto.Name = "lblSaveto"
        Me.lblSaveto.Size = New System.Drawing.Size(56, 16)
        Me.lblSaveto.TabIndex = 4
        Me.lblSaveto.Text = "Save to:"
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(72, 33)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 250
        Me.txtDesc.Size = New System.Drawing.Size(240, 20)
        Me.txtDesc.TabIndex = 3
        '
        'lblProfile
        '
        Me.lblProfile.AutoSize = True
        Me.lblProfile.BackColor = System.Drawing.Color.Transparent
        Me.lblProfile.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblProfile.ForeColor = System.Drawing.Color.Black
        Me.lblProfile.Location = New System.Drawing.Point(6, 8)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(41, 13)
        Me.lblProfile.TabIndex = 0
        Me.lblProfile.Text = "Profile:"
        '
        'cmbProfile
        '
        Me.cmbProfile.EditValue = ""
        Me.cmbProfile.Location = New System.Drawing.Point(72, 6)
        Me.cmbProfile.Name = "cmbProfile"
        Me.cmbProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProfile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbProfile.Size = New System.Drawing.Size(240, 20)
        Me.cmbProfile.TabIndex = 1
        '
        'gdProfile
        '
        Me.gdProfile.EmbeddedNavigator.Name = ""
        Me.gdProfile.Location = New System.Drawing.Point(8, 31)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(304, 121)
        Me.gdProfile.TabIndex = 3
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsCustomization.AllowColumnMoving = False
        Me.gvProfile.OptionsCustomization.AllowFilter = False
        Me.gvProfile.OptionsCustomization.AllowSort = False
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfile.OptionsView.ShowFilterPanel = False
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'chkMultiplePage
        '
        Me.chkMultiplePage.EditValue = True
        Me.chkMultiplePage.Location = New System.Drawing.Point(26, 132)
        Me.chkMultiplePage.Name = "chkMultiplePage"
        Me.chkMultiplePage.Properties.Caption = "Create multiple page file"
        Me.chkMultiplePage.Size = New System.Drawing.Size(144, 19)
        Me.chkMultiplePage.TabIndex = 8
        '
        'cmbFileFormat
        '
        Me.cmbFileFormat.EditValue = ""
        Me.cmbFileFormat.Location = New System.Drawing.Point(72, 108)
        Me.cmbFileFormat.Name = "cmbFileFormat"
        Me.cmbFileFormat.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmbFileFormat.Properties.Appearance.Options.UseForeColor = True
        Me.cmbFileFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFileFormat.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbFileFormat.Size = New System.Drawing.Size(240, 20)
        Me.cmbFileFormat.TabIndex = 7
        '
        'lblFileFormat
        '
        Me.lblFileFormat.BackColor = System.Drawing.Color.Transparent
        Me.lblFileFormat.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFileFormat.ForeColor = System.Drawing.Color.Black
        Me.lblFileFormat.Location = New System.Drawing.Point(8, 108)
        Me.lblFileFormat.Name = "lblFileFormat"
        Me.lblFileFormat.Size = New System.Drawing.Size(64, 16)
        Me.lblFileFormat.TabIndex = 6
        Me.lblFileFormat.Text = "File Format:"
        '
        'cmbPaperSize
        '
        Me.cmbPaperSize.EditValue = ""
        Me.cmbPaperSize.Location = New System.Drawing.Point(72, 80)
        Me.cmbPaperSize.Name = "cmbPaperSize"
        Me.cmbPaperSize.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmbPaperSize.Properties.Appearance.Options.UseForeColor = True
        Me.cmbPaperSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPaperSize.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbPaperSize.Size = New System.Drawing.Size(240, 20)
        Me.cmbPaperSize.TabIndex = 5
        '
        'lblPaperSize
        '
        Me.lblPaperSize.BackColor = System.Drawing.Color.Transparent
        Me.lblPaperSize.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblPaperSize.ForeColor = System.Drawing.Color.Black
        Me.lblPaperSize.Location = New System.Drawing.Point(8, 80)
        Me.lblPaperSize.Name = "lblPaperSize"
        Me.lblPaperSize.Size = New System.Drawing.Size(63, 16)
        Me.lblPaperSize.TabIndex = 4
        Me.lblPaperSize.Text = "Paper Size:"
        '
        'cmbQuality
        '
        Me.cmbQuality.EditValue = ""
        Me.cmbQuality.Location = New System.Drawing.Point(72, 52)
        Me.cmbQuality.Name = "cmbQuality"
        Me.cmbQuality.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmbQuality.Properties.Appearance.Options.UseForeColor = True
        Me.cmbQuality.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbQuality.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbQuality.Size = New System.Drawing.Size(240, 20)
        Me.cmbQuality.TabIndex = 3
        '
        'lblQuality
        '
        Me.lblQuality.BackColor = System.Drawing.Color.Transparent
        Me.lblQuality.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblQuality.ForeColor = System.Drawing.Color.Black
        Me.lblQuality.Location = New System.Drawing.Point(8, 52)
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.Size = New System.Drawing.Size(56, 16)
        Me.lblQuality.TabIndex = 2
        Me.lblQuality.Text = "Quality:"
        '
        'cmbScanMode
        '
        Me.cmbScanMode.EditValue = ""
        Me.cmbScanMode.Location = New System.Drawing.Point(72, 25)
        Me.cmbScanMode.Name = "cmbScanMode"
        Me.cmbScanMode.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmbScanMode.Properties.Appearance.Options.UseForeColor = True
        Me.cmbScanMode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbScanMode.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbScanMode.Size = New System.Drawing.Size(240, 20)
        Me.cmbScanMode.TabIndex = 1
        '
        'lblScanMode
        '
        Me.lblScanMode.BackColor = System.Drawing.Color.Transparent
        Me.lblScanMode.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblScanMode.ForeColor = System.Drawing.Color.Black
        Me.lblScanMode.Location = New System.Drawing.Point(8, 27)
        Me.lblScanMode.Name = "lblScanMode"
        Me.lblScanMode.Size = New System.Drawing.Size(64, 16)
        Me.lblScanMode.TabIndex = 0
        Me.lblScanMode.Text = "Scan Mode:"
        '
        'chkScanUI
        '
        Me.chkScanUI.Location = New System.Drawing.Point(4, 23)
        Me.chkScanUI.Name = "chkScanUI"
        Me.chkScanUI.Properties.Caption = "Use scanner's interface"
        Me.chkScanUI.Size = New System.Drawing.Size(144, 19)
        Me.chkScanUI.TabIndex = 2
        '
        'lblSource
        '
        Me.lblSource.BackColor = System.Drawing.Color.Transparent
        Me.lblSource.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblSource.ForeColor = System.Drawing.Color.Black
        Me.lblSource.Location = New System.Drawing.Point(104, 4)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(208, 17)
        Me.lblSource.TabIndex = 1
        Me.lblSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlpicbox
        '
        Me.pnlpicbox.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.pnlpicbox.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.pnlpicbox.Appearance.Options.UseBackColor = True
        Me.pnlpicbox.Appearance.Options.UseFont = True
        Me.pnlpicbox.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.pnlpicbox.Controls.Add(Me.pnlPrevBtns)
        Me.pnlpicbox.Controls.Add(Me.Panel1)
        Me.pnlpicbox.Location = New System.Drawing.Point(330, 1)
        Me.pnlpicbox.Name = "pnlpicbox"
        Me.pnlpicbox.Size = New System.Drawing.Size(404, 613)
        Me.pnlpicbox.TabIndex = 25
        Me.pnlpicbox.Text = "pnlpicbox"
        '
        'pnlPrevBtns
        '
        Me.pnlPrevBtns.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.pnlPrevBtns.Appearance.Options.UseBackColor = True
        Me.pnlPrevBtns.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.pnlPrevBtns.Controls.Add(Me.txtPageNo)
        Me.pnlPrevBtns.Controls.Add(Me.btnNextPg)
        Me.pnlPrevBtns.Controls.Add(Me.btnPrevPg)
        Me.pnlPrevBtns.Controls.Add(Me.btnActualSize)
        Me.pnlPrevBtns.Controls.Add(Me.btnFitWidth)
        Me.pnlPrevBtns.Controls.Add(Me.btnFitwin)
        Me.pnlPrevBtns.Controls.Add(Me.btnZoomout)
        Me.pnlPrevBtns.Controls.Add(Me.btnzoomin)
        Me.pnlPrevBtns.Location = New System.Drawing.Point(3, 3)
        Me.pnlPrevBtns.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlPrevBtns.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlPrevBtns.Name = "pnlPrevBtns"
        Me.pnlPrevBtns.Size = New System.Drawing.Size(398, 30)
        Me.pnlPrevBtns.TabIndex = 4
        Me.pnlPrevBtns.Text = "PanelControl1"
        '
        'txtPageNo
        '
        Me.txtPageNo.EditValue = "Page:"
        Me.txtPageNo.Location = New System.Drawing.Point(165, 5)
        Me.txtPageNo.Name = "txtPageNo"
        Me.txtPageNo.Properties.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.txtPageNo.Properties.Appearance.Options.UseBackColor = True
        Me.txtPageNo.Properties.ReadOnly = True
        Me.txtPageNo.Size = New System.Drawing.Size(80, 20)
        Me.txtPageNo.TabIndex = 7
        '
        'btnNextPg
        '
        Me.btnNextPg.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.btnNextPg.Appearance.Options.UseBackColor = True
        Me.btnNextPg.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnNextPg.ImageIndex = 12
        Me.btnNextPg.ImageList = Me.imglstPreview
        Me.btnNextPg.Location = New System.Drawing.Point(252, 5)
        Me.btnNextPg.Name = "btnNextPg"
        Me.btnNextPg.Size = New System.Drawing.Size(20, 20)
        Me.btnNextPg.TabIndex = 6
        Me.btnNextPg.Text = "Next Page"
        Me.btnNextPg.ToolTip = "Next Page"
        '
        'imglstPreview
        '
        Me.imglstPreview.ImageStream = CType(resources.GetObject("imglstPreview.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'btnPrevPg
        '
        Me.btnPrevPg.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.btnPrevPg.Appearance.Options.UseBackColor = True
        Me.btnPrevPg.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnPrevPg.ImageAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.btnPrevPg.ImageIndex = 13
        Me.btnPrevPg.ImageList = Me.imglstPreview
        Me.btnPrevPg.Location = New System.Drawing.Point(138, 5)
        Me.btnPrevPg.Name = "btnPrevPg"
        Me.btnPrevPg.Size = New System.Drawing.Size(20, 20)
        Me.btnPrevPg.TabIndex = 5
        Me.btnPrevPg.Text = "Previous Page"
        '
        'btnActualSize
        '
        Me.btnActualSize.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.btnActualSize.Appearance.Options.UseBackColor = True
        Me.btnActualSize.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnActualSize.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnActualSize.ImageIndex = 18
        Me.btnActualSize.ImageList = Me.imglstPreview
        Me.btnActualSize.Location = New System.Drawing.Point(111, 5)
        Me.btnActualSize.Name = "btnActualSize"
        Me.btnActualSize.Size = New System.Drawing.Size(20, 20)
        Me.btnActualSize.TabIndex = 4
        Me.btnActualSize.Text = "Actual Size"
        Me.btnActualSize.ToolTip = "Actual Size"
        '
        'btnFitWidth
        '
        Me.btnFitWidth.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.btnFitWidth.Appearance.Options.UseBackColor = True
        Me.btnFitWidth.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnFitWidth.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnFitWidth.ImageIndex = 22
        Me.btnFitWidth.ImageList = Me.imglstPreview
        Me.btnFitWidth.Location = New System.Drawing.Point(84, 5)
        Me.btnFitWidth.Name = "btnFitWidth"
        Me.btnFitWidth.Size = New System.Drawing.Size(20, 20)
        Me.btnFitWidth.TabIndex = 3
        Me.btnFitWidth.Text = "Fit Width"
        Me.btnFitWidth.ToolTip = "Fit Width"
        '
        'btnFitwin
        '
        Me.btnFitwin.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.btnFitwin.Appearance.Options.UseBackColor = True
        Me.btnFitwin.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnFitwin.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnFitwin.ImageIndex = 17
        Me.btnFitwin.ImageList = Me.imglstPreview
        Me.btnFitwin.Location = New System.Drawing.Point(57, 5)
        Me.btnFitwin.Name = "btnFitwin"
        Me.btnFitwin.Size = New System.Drawing.Size(20, 20)
        Me.btnFitwin.TabIndex = 2
        Me.btnFitwin.Text = "Fit Screen"
        Me.btnFitwin.ToolTip = "Fit Screen"
        '
        'btnZoomout
        '
        Me.btnZoomout.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.btnZoomout.Appearance.Options.UseBackColor = True
        Me.btnZoomout.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnZoomout.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnZoomout.ImageIndex = 7
        Me.btnZoomout.ImageList = Me.imglstPreview
        Me.btnZoomout.Location = New System.Drawing.Point(30, 5)
        Me.btnZoomout.Name = "btnZoomout"
        Me.btnZoomout.Size = New System.Drawing.Size(20, 20)
        Me.btnZoomout.TabIndex = 1
        Me.btnZoomout.Text = "ZoomOut"
        '
        'btnzoomin
        '
        Me.btnzoomin.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.btnzoomin.Appearance.Options.UseBackColor = True
        Me.btnzoomin.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnzoomin.ImageAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnzoomin.ImageIndex = 6
        Me.btnzoomin.ImageList = Me.imglstPreview
        Me.btnzoomin.Location = New System.Drawing.Point(3, 5)
        Me.btnzoomin.Name = "btnzoomin"
        Me.btnzoomin.Size = New System.Drawing.Size(20, 20)
        Me.btnzoomin.TabIndex = 0
        Me.btnzoomin.Text = "ZoomIn"
        Me.btnzoomin.ToolTip = "ZoomIn"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblscan1)
        Me.Panel1.Controls.Add(Me.lblscan)
        Me.Panel1.Controls.Add(Me.pbxImagePreview)
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(402, 580)
        Me.Panel1.TabIndex = 5
        '
        'lblscan1
        '
        Me.lblscan1.BackColor = System.Drawing.Color.Transparent
        Me.lblscan1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblscan1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblscan1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblscan1.Location = New System.Drawing.Point(4, 3)
        Me.lblscan1.Name = "lblscan1"
        Me.lblscan1.Size = New System.Drawing.Size(398, 22)
        Me.lblscan1.TabIndex = 3
        Me.lblscan1.Text = "Blank Page Separator"
        Me.lblscan1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblscan1.Visible = False
        '
        'lblscan
        '
        Me.lblscan.BackColor = System.Drawing.Color.Transparent
        Me.lblscan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblscan.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblscan.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblscan.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblscan.Location = New System.Drawing.Point(4, 3)
        Me.lblscan.Name = "lblscan"
        Me.lblscan.Size = New System.Drawing.Size(398, 61)
        Me.lblscan.TabIndex = 1
        Me.lblscan.Text = "CONSIDERED AS BLANK " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " as per ink coverage value in ""Advanced Settings"" in the sc" & _
            "anner form"
        Me.lblscan.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblscan.Visible = False
        '
        'pbxImagePreview
        '
        Me.pbxImagePreview.Location = New System.Drawing.Point(3, 3)
        Me.pbxImagePreview.Name = "pbxImagePreview"
        Me.pbxImagePreview.Properties.AllowFocused = False
        Me.pbxImagePreview.Properties.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.pbxImagePreview.Properties.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.pbxImagePreview.Properties.Appearance.Options.UseBackColor = True
        Me.pbxImagePreview.Properties.Appearance.Options.UseForeColor = True
        Me.pbxImagePreview.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.pbxImagePreview.Properties.ShowMenu = False
        Me.pbxImagePreview.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.pbxImagePreview.Size = New System.Drawing.Size(398, 576)
        Me.pbxImagePreview.TabIndex = 0
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(248, 592)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 25)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "&Close"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(167, 592)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "Sa&ve"
        '
        'cmdScan
        '
        Me.cmdScan.Location = New System.Drawing.Point(86, 592)
        Me.cmdScan.Name = "cmdScan"
        Me.cmdScan.Size = New System.Drawing.Size(75, 25)
        Me.cmdScan.TabIndex = 5
        Me.cmdScan.Text = "&Scan"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.barDockControlTop.ForeColor = System.Drawing.Color.Black
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.barDockControlBottom.ForeColor = System.Drawing.Color.Black
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.barDockControlLeft.ForeColor = System.Drawing.Color.Black
        '
        'barDockControlRight
        '
        Me.barDockControlRight.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.barDockControlRight.ForeColor = System.Drawing.Color.Black
        '
        'BarbtnStatusbar
        '
        Me.BarbtnStatusbar.Caption = "Ready..."
        Me.BarbtnStatusbar.Id = 0
        Me.BarbtnStatusbar.Name = "BarbtnStatusbar"
        '
        'barStatus
        '
        Me.barStatus.BarName = "Custom 1"
        Me.barStatus.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.barStatus.DockCol = 0
        Me.barStatus.DockRow = 0
        Me.barStatus.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.barStatus.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarbtnStatusbar), New DevExpress.XtraBars.LinkPersistInfo(Me.BarbtnPageCount)})
        Me.barStatus.OptionsBar.AllowQuickCustomization = False
        Me.barStatus.OptionsBar.DrawDragBorder = False
        Me.barStatus.OptionsBar.UseWholeRow = True
        Me.barStatus.Text = "Custom 1"
        '
        'BarbtnPageCount
        '
        Me.BarbtnPageCount.Id = 1
        Me.BarbtnPageCount.Name = "BarbtnPageCount"
        '
        'barScanStatus
        '
        Me.barScanStatus.AllowCustomization = False
        Me.barScanStatus.AllowQuickCustomization = False
        Me.barScanStatus.AllowShowToolbarsPopup = False
        Me.barScanStatus.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.barStatus})
        Me.barScanStatus.DockControls.Add(Me.barDockControlTop)
        Me.barScanStatus.DockControls.Add(Me.barDockControlBottom)
        Me.barScanStatus.DockControls.Add(Me.barDockControlLeft)
        Me.barScanStatus.DockControls.Add(Me.barDockControlRight)
        Me.barScanStatus.Form = Me
        Me.barScanStatus.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarbtnStatusbar, Me.BarbtnPageCount})
        Me.barScanStatus.MaxItemId = 2
        Me.barScanStatus.StatusBar = Me.barStatus
        Me.barScanStatus.UseAltKeyForMenu = False
        Me.barScanStatus.UseF10KeyForMenu = False
        '
        'grpScanner
        '
        Me.grpScanner.Controls.Add(Me.LnkChngScanner)
        Me.grpScanner.Controls.Add(Me.lblSelScan)
        Me.grpScanner.Controls.Add(Me.lblSource)
        Me.grpScanner.Controls.Add(Me.chkScanUI)
        Me.grpScanner.Location = New System.Drawing.Point(4, 282)
        Me.grpScanner.Name = "grpScanner"
        Me.grpScanner.ShowCaption = False
        Me.grpScanner.Size = New System.Drawing.Size(318, 47)
        Me.grpScanner.TabIndex = 2
        Me.grpScanner.Text = "Scanner"
        '
        'LnkChngScanner
        '
        Me.LnkChngScanner.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.LnkChngScanner.EditValue = "Change Scanner..."
        Me.LnkChngScanner.Location = New System.Drawing.Point(209, 23)
        Me.LnkChngScanner.Name = "LnkChngScanner"
        Me.LnkChngScanner.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LnkChngScanner.Properties.Appearance.Options.UseBackColor = True
        Me.LnkChngScanner.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LnkChngScanner.Size = New System.Drawing.Size(96, 18)
        Me.LnkChngScanner.TabIndex = 3
        '
        'lblSelScan
        '
        Me.lblSelScan.AutoSize = True
        Me.lblSelScan.BackColor = System.Drawing.Color.Transparent
        Me.lblSelScan.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblSelScan.ForeColor = System.Drawing.Color.Black
        Me.lblSelScan.Location = New System.Drawing.Point(8, 6)
        Me.lblSelScan.Name = "lblSelScan"
        Me.lblSelScan.Size = New System.Drawing.Size(94, 13)
        Me.lblSelScan.TabIndex = 0
        Me.lblSelScan.Text = "Selected Scanner:"
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.chkblnkpage)
        Me.grpOptions.Controls.Add(Me.lblpages)
        Me.grpOptions.Controls.Add(Me.spnNoOfPages)
        Me.grpOptions.Controls.Add(Me.chkMakeNewFile)
        Me.grpOptions.Controls.Add(Me.cmbScanMode)
        Me.grpOptions.Controls.Add(Me.lblScanMode)
        Me.grpOptions.Controls.Add(Me.chkMultiplePage)
        Me.grpOptions.Controls.Add(Me.cmbFileFormat)
        Me.grpOptions.Controls.Add(Me.lblFileFormat)
        Me.grpOptions.Controls.Add(Me.cmbPaperSize)
        Me.grpOptions.Controls.Add(Me.lblPaperSize)
        Me.grpOptions.Controls.Add(Me.cmbQuality)
        Me.grpOptions.Controls.Add(Me.lblQuality)
        Me.grpOptions.Controls.Add(Me.SpinEdit1)
        Me.grpOptions.Controls.Add(Me.CheckEdit2)
        Me.grpOptions.Controls.Add(Me.lnkAdvSetting)
        Me.grpOptions.Location = New System.Drawing.Point(4, 376)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(318, 211)
        Me.grpOptions.TabIndex = 4
        Me.grpOptions.Text = "Options"
        '
        'chkblnkpage
        '
        Me.chkblnkpage.Location = New System.Drawing.Point(36, 174)
        Me.chkblnkpage.Name = "chkblnkpage"
        Me.chkblnkpage.Properties.Caption = "Use blank page as file separator"
        Me.chkblnkpage.Size = New System.Drawing.Size(185, 19)
        Me.chkblnkpage.TabIndex = 13
        '
        'lblpages
        '
        Me.lblpages.Location = New System.Drawing.Point(220, 153)
        Me.lblpages.Name = "lblpages"
        Me.lblpages.Properties.Caption = "pages"
        Me.lblpages.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.lblpages.Size = New System.Drawing.Size(40, 18)
        Me.lblpages.TabIndex = 11
        Me.lblpages.TabStop = False
        '
        'spnNoOfPages
        '
        Me.spnNoOfPages.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnNoOfPages.Location = New System.Drawing.Point(172, 153)
        Me.spnNoOfPages.Name = "spnNoOfPages"
        Me.spnNoOfPages.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spnNoOfPages.Properties.IsFloatValue = False
        Me.spnNoOfPages.Properties.Mask.EditMask = "N00"
        Me.spnNoOfPages.Properties.MaxValue = New Decimal(New Integer() {-1, 0, 0, 0})
        Me.spnNoOfPages.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnNoOfPages.Properties.NullText = "1"
        Me.spnNoOfPages.Size = New System.Drawing.Size(39, 20)
        Me.spnNoOfPages.TabIndex = 10
        '
        'chkMakeNewFile
        '
        Me.chkMakeNewFile.EditValue = True
        Me.chkMakeNewFile.Location = New System.Drawing.Point(36, 153)
        Me.chkMakeNewFile.Name = "chkMakeNewFile"
        Me.chkMakeNewFile.Properties.Caption = "Make a new file every "
        Me.chkMakeNewFile.Size = New System.Drawing.Size(128, 19)
        Me.chkMakeNewFile.TabIndex = 9
        '
        'SpinEdit1
        '
        Me.SpinEdit1.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEdit1.Location = New System.Drawing.Point(152, 264)
        Me.SpinEdit1.Name = "SpinEdit1"
        Me.SpinEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.SpinEdit1.Properties.IsFloatValue = False
        Me.SpinEdit1.Properties.Mask.EditMask = "N00"
        Me.SpinEdit1.Properties.MaxValue = New Decimal(New Integer() {-1, 0, 0, 0})
        Me.SpinEdit1.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpinEdit1.Size = New System.Drawing.Size(39, 20)
        Me.SpinEdit1.TabIndex = 1
        '
        'CheckEdit2
        '
        Me.CheckEdit2.EditValue = True
        Me.CheckEdit2.Location = New System.Drawing.Point(24, 264)
        Me.CheckEdit2.Name = "CheckEdit2"
        Me.CheckEdit2.Properties.Caption = "Make a new file every "
        Me.CheckEdit2.Size = New System.Drawing.Size(128, 19)
        Me.CheckEdit2.TabIndex = 6
        '
        'lnkAdvSetting
        '
        Me.lnkAdvSetting.EditValue = "Advanced Settings..."
        Me.lnkAdvSetting.Location = New System.Drawing.Point(209, 191)
        Me.lnkAdvSetting.Name = "lnkAdvSetting"
        Me.lnkAdvSetting.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkAdvSetting.Properties.Appearance.Options.UseBackColor = True
        Me.lnkAdvSetting.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkAdvSetting.Size = New System.Drawing.Size(108, 18)
        Me.lnkAdvSetting.TabIndex = 12
        '
        'grpProfile
        '
        Me.grpProfile.Controls.Add(Me.gdProfile)
        Me.grpProfile.Controls.Add(Me.lblProfile)
        Me.grpProfile.Controls.Add(Me.cmbProfile)
        Me.grpProfile.Location = New System.Drawing.Point(4, 121)
        Me.grpProfile.Name = "grpProfile"
        Me.grpProfile.ShowCaption = False
        Me.grpProfile.Size = New System.Drawing.Size(318, 158)
        Me.grpProfile.TabIndex = 1
        '
        'cmdPreview
        '
        Me.cmdPreview.Location = New System.Drawing.Point(6, 592)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(75, 25)
        Me.cmdPreview.TabIndex = 0
        Me.cmdPreview.Text = "&Preview"
        Me.cmdPreview.Visible = False
        '
        'ImglstScan1
        '
        Me.ImglstScan1.ImageSize = New System.Drawing.Size(350, 46)
        Me.ImglstScan1.ImageStream = CType(resources.GetObject("ImglstScan1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'Imglstscan2
        '
        Me.Imglstscan2.ImageSize = New System.Drawing.Size(350, 70)
        Me.Imglstscan2.ImageStream = CType(resources.GetObject("Imglstscan2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'grpOCR
        '
        Me.grpOCR.Controls.Add(Me.chkOCR)
        Me.grpOCR.Location = New System.Drawing.Point(4, 332)
        Me.grpOCR.Name = "grpOCR"
        Me.grpOCR.Size = New System.Drawing.Size(318, 41)
        Me.grpOCR.TabIndex = 3
        Me.grpOCR.Text = "OCR"
        '
        'chkOCR
        '
        Me.chkOCR.Location = New System.Drawing.Point(10, 19)
        Me.chkOCR.Name = "chkOCR"
        Me.chkOCR.Properties.Caption = "OCR scanned files"
        Me.chkOCR.Size = New System.Drawing.Size(144, 19)
        Me.chkOCR.TabIndex = 0
        '
        'rdgnew_apndScan
        '
        Me.rdgnew_apndScan.Location = New System.Drawing.Point(4, 4)
        Me.rdgnew_apndScan.Name = "rdgnew_apndScan"
        Me.rdgnew_apndScan.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgnew_apndScan.Properties.Appearance.Options.UseBackColor = True
        Me.rdgnew_apndScan.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "New File"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Append...")})
        Me.rdgnew_apndScan.Size = New System.Drawing.Size(318, 25)
        Me.rdgnew_apndScan.TabIndex = 26
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.rdgnew_apndScan)
        Me.Panel2.Controls.Add(Me.grpOCR)
        Me.Panel2.Controls.Add(Me.cmdPreview)
        Me.Panel2.Controls.Add(Me.grpProfile)
        Me.Panel2.Controls.Add(Me.grpOptions)
        Me.Panel2.Controls.Add(Me.grpScanner)
        Me.Panel2.Controls.Add(Me.pnlFileInfo)
        Me.Panel2.Controls.Add(Me.cmdClose)
        Me.Panel2.Controls.Add(Me.cmdSave)
        Me.Panel2.Controls.Add(Me.cmdScan)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(328, 619)
        Me.Panel2.TabIndex = 27
        '
        'frmScanner
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(734, 643)
        Me.Controls.Add(Me.pnlpicbox)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmScanner"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scanner"
        CType(Me.pnlFileInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFileInfo.ResumeLayout(False)
        CType(Me.cmdflname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtflname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSaveTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMultiplePage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFileFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPaperSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbQuality.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbScanMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanUI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlpicbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlpicbox.ResumeLayout(False)
        CType(Me.pnlPrevBtns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrevBtns.ResumeLayout(False)
        CType(Me.txtPageNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbxImagePreview.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barScanStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpScanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpScanner.ResumeLayout(False)
        Me.grpScanner.PerformLayout()
        CType(Me.LnkChngScanner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOptions.ResumeLayout(False)
        CType(Me.chkblnkpage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblpages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnNoOfPages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMakeNewFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpinEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkAdvSetting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        Me.grpProfile.PerformLayout()
        CType(Me.ImglstScan1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Imglstscan2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOCR.ResumeLayout(False)
        CType(Me.chkOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgnew_apndScan.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
