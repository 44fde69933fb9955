Partial Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvSetting))
        '
        'lblP43
        '
        Me.lblP43.Size = New System.Drawing.Size(70, 13)
        Me.lblP43.TabIndex = 2
        Me.lblP43.Text = "Failed to OCR:"
        '
        'lblP42
        '
        Me.lblP42.Location = New System.Drawing.Point(13, 65)
        Me.lblP42.Name = "lblP42"
        Me.lblP42.Size = New System.Drawing.Size(107, 13)
        Me.lblP42.TabIndex = 1
        Me.lblP42.Text = "Pending to be OCRed:"
        '
        'lblP41
        '
        Me.lblP41.Location = New System.Drawing.Point(13, 34)
        Me.lblP41.Name = "lblP41"
        Me.lblP41.Size = New System.Drawing.Size(62, 13)
        Me.lblP41.TabIndex = 0
        Me.lblP41.Text = "Files OCRed:"
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.Note)
        Me.PanelControl3.Controls.Add(Me.ceOCRPDF)
        Me.PanelControl3.Location = New System.Drawing.Point(9, 240)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(511, 69)
        Me.PanelControl3.TabIndex = 2
        '
        'Note
        '
        Me.Note.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Note.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.Note.Appearance.Options.UseBackColor = True
        Me.Note.Appearance.Options.UseFont = True
        Me.Note.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.Note.Location = New System.Drawing.Point(32, 37)
        Me.Note.Name = "Note"
        Me.Note.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.Note.Size = New System.Drawing.Size(389, 19)
        Me.Note.TabIndex = 0
        Me.Note.Text = "Note: Docsvault will skip OCR for PDF files that have any text content in them."
        '
        'ceOCRPDF
        '
        Me.ceOCRPDF.Location = New System.Drawing.Point(11, 13)
        Me.ceOCRPDF.MenuManager = Me.bmGuard
        Me.ceOCRPDF.Name = "ceOCRPDF"
        Me.ceOCRPDF.Properties.Caption = "OCR PDF files imported into Docsvault that were scanned by other applications"
        Me.ceOCRPDF.Size = New System.Drawing.Size(406, 18)
        Me.ceOCRPDF.TabIndex = 0
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.pnlP21)
        Me.PanelControl2.Controls.Add(Me.rgOCRService)
        Me.PanelControl2.Controls.Add(Me.lblP22)
        Me.PanelControl2.Controls.Add(Me.lblP21)
        Me.PanelControl2.Location = New System.Drawing.Point(10, 63)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(511, 169)
        Me.PanelControl2.TabIndex = 1
        '
        'pnlP21
        '
        Me.pnlP21.Controls.Add(Me.lblP24)
        Me.pnlP21.Controls.Add(Me.lblP23)
        Me.pnlP21.Controls.Add(Me.teFrom)
        Me.pnlP21.Controls.Add(Me.spCPU)
        Me.pnlP21.Controls.Add(Me.teTo)
        Me.pnlP21.Controls.Add(Me.rgOCRProcess)
        Me.pnlP21.Location = New System.Drawing.Point(13, 53)
        Me.pnlP21.Name = "pnlP21"
        Me.pnlP21.Size = New System.Drawing.Size(480, 105)
        Me.pnlP21.TabIndex = 4
        '
        'lblP24
        '
        Me.lblP24.Location = New System.Drawing.Point(215, 67)
        Me.lblP24.Name = "lblP24"
        Me.lblP24.Size = New System.Drawing.Size(11, 13)
        Me.lblP24.TabIndex = 11
        Me.lblP24.Text = "%"
        '
        'lblP23
        '
        Me.lblP23.Location = New System.Drawing.Point(216, 40)
        Me.lblP23.Name = "lblP23"
        Me.lblP23.Size = New System.Drawing.Size(18, 13)
        Me.lblP23.TabIndex = 5
        Me.lblP23.Text = "and"
        '
        'teFrom
        '
        Me.teFrom.EditValue = New Date(2010, 5, 7, 6, 0, 0, 0)
        Me.teFrom.Location = New System.Drawing.Point(240, 37)
        Me.teFrom.MenuManager = Me.bmGuard
        Me.teFrom.Name = "teFrom"
        Me.teFrom.Properties.AllowFocused = False
        Me.teFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.teFrom.Properties.DisplayFormat.FormatString = "hh:mm tt"
        Me.teFrom.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.teFrom.Properties.EditFormat.FormatString = "d"
        Me.teFrom.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.teFrom.Properties.Mask.EditMask = "t"
        Me.teFrom.Size = New System.Drawing.Size(72, 20)
        Me.teFrom.TabIndex = 10
        '
        'spCPU
        '
        Me.spCPU.EditValue = New Decimal(New Integer() {70, 0, 0, 0})
        Me.spCPU.Location = New System.Drawing.Point(165, 64)
        Me.spCPU.MenuManager = Me.bmGuard
        Me.spCPU.Name = "spCPU"
        Me.spCPU.Properties.AllowFocused = False
        Me.spCPU.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spCPU.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spCPU.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spCPU.Properties.IsFloatValue = False
        Me.spCPU.Properties.Mask.EditMask = "N00"
        Me.spCPU.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spCPU.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spCPU.Size = New System.Drawing.Size(44, 20)
        Me.spCPU.TabIndex = 8
        '
        'teTo
        '
        Me.teTo.EditValue = New Date(2010, 5, 7, 22, 0, 0, 0)
        Me.teTo.Location = New System.Drawing.Point(138, 37)
        Me.teTo.MenuManager = Me.bmGuard
        Me.teTo.Name = "teTo"
        Me.teTo.Properties.AllowFocused = False
        Me.teTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.teTo.Properties.DisplayFormat.FormatString = "hh:mm tt"
        Me.teTo.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.teTo.Properties.EditFormat.FormatString = "d"
        Me.teTo.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.teTo.Properties.Mask.EditMask = "t"
        Me.teTo.Size = New System.Drawing.Size(71, 20)
        Me.teTo.TabIndex = 9
        '
        'rgOCRProcess
        '
        Me.rgOCRProcess.EditValue = True
        Me.rgOCRProcess.Location = New System.Drawing.Point(7, 1)
        Me.rgOCRProcess.MenuManager = Me.bmGuard
        Me.rgOCRProcess.Name = "rgOCRProcess"
        Me.rgOCRProcess.Properties.AllowFocused = False
        Me.rgOCRProcess.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgOCRProcess.Properties.Appearance.Options.UseBackColor = True
        Me.rgOCRProcess.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgOCRProcess.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Normally"), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "On schedule between"), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "When CPU load is less than")})
        Me.rgOCRProcess.Size = New System.Drawing.Size(356, 97)
        Me.rgOCRProcess.TabIndex = 3
        '
        'rgOCRService
        '
        Me.rgOCRService.EditValue = True
        Me.rgOCRService.Location = New System.Drawing.Point(87, 9)
        Me.rgOCRService.MenuManager = Me.bmGuard
        Me.rgOCRService.Name = "rgOCRService"
        Me.rgOCRService.Properties.AllowFocused = False
        Me.rgOCRService.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgOCRService.Properties.Appearance.Options.UseBackColor = True
        Me.rgOCRService.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgOCRService.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Enabled"), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Disabled")})
        Me.rgOCRService.Size = New System.Drawing.Size(178, 19)
        Me.rgOCRService.TabIndex = 4
        '
        'lblP22
        '
        Me.lblP22.Location = New System.Drawing.Point(16, 36)
        Me.lblP22.Name = "lblP22"
        Me.lblP22.Size = New System.Drawing.Size(162, 13)
        Me.lblP22.TabIndex = 2
        Me.lblP22.Text = "Run the background OCR process"
        '
        'lblP21
        '
        Me.lblP21.Location = New System.Drawing.Point(16, 11)
        Me.lblP21.Name = "lblP21"
        Me.lblP21.Size = New System.Drawing.Size(64, 13)
        Me.lblP21.TabIndex = 1
        Me.lblP21.Text = "OCR Service:"
        '
        'pnlOCR1
        '
        Me.pnlOCR1.Controls.Add(Me.OCRStatus)
        Me.pnlOCR1.Controls.Add(Me.lblOCRMode)
        Me.pnlOCR1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOCR1.Location = New System.Drawing.Point(10, 10)
        Me.pnlOCR1.Name = "pnlOCR1"
        Me.pnlOCR1.Size = New System.Drawing.Size(510, 49)
        Me.pnlOCR1.TabIndex = 0
        '
        'OCRStatus
        '
        Me.OCRStatus.Location = New System.Drawing.Point(115, 16)
        Me.OCRStatus.Name = "OCRStatus"
        Me.OCRStatus.Size = New System.Drawing.Size(20, 13)
        Me.OCRStatus.TabIndex = 1
        Me.OCRStatus.Text = "Trial"
        '
        'lblOCRMode
        '
        Me.lblOCRMode.Location = New System.Drawing.Point(16, 16)
        Me.lblOCRMode.Name = "lblOCRMode"
        Me.lblOCRMode.Size = New System.Drawing.Size(93, 13)
        Me.lblOCRMode.TabIndex = 0
        Me.lblOCRMode.Text = "OCR Add-on Mode:"
        '
        'tpBackupRestore
        '
        Me.tpBackupRestore.Controls.Add(Me.lblRbstatus)
        Me.tpBackupRestore.Controls.Add(Me.pnlOwn)
        Me.tpBackupRestore.Controls.Add(Me.pnlUser)
        Me.tpBackupRestore.Name = "tpBackupRestore"
        Me.tpBackupRestore.Padding = New System.Windows.Forms.Padding(10)
        Me.tpBackupRestore.Size = New System.Drawing.Size(530, 489)
        Me.tpBackupRestore.Tag = "BR"
        Me.tpBackupRestore.Text = "Backup"
        '
        'lblRbstatus
        '
        Me.lblRbstatus.Location = New System.Drawing.Point(34, 449)
        Me.lblRbstatus.Name = "lblRbstatus"
        Me.lblRbstatus.Size = New System.Drawing.Size(53, 13)
        Me.lblRbstatus.TabIndex = 7
        Me.lblRbstatus.Text = "lblRbstatus"
        Me.lblRbstatus.Visible = False
        '
        'pnlOwn
        '
        Me.pnlOwn.Controls.Add(Me.grpManualBackup)
        Me.pnlOwn.Controls.Add(Me.grpSechBackup)
        Me.pnlOwn.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOwn.Location = New System.Drawing.Point(10, 140)
        Me.pnlOwn.Name = "pnlOwn"
        Me.pnlOwn.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlOwn.Size = New System.Drawing.Size(510, 289)
        Me.pnlOwn.TabIndex = 0
        '
        'grpManualBackup
        '
        Me.grpManualBackup.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpManualBackup.AppearanceCaption.Options.UseFont = True
        Me.grpManualBackup.Controls.Add(Me.txtBackupLoc)
        Me.grpManualBackup.Controls.Add(Me.btnBrowLoc)
        Me.grpManualBackup.Controls.Add(Me.btnBackup)
        Me.grpManualBackup.Controls.Add(Me.LabelControl2)
        Me.grpManualBackup.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpManualBackup.Location = New System.Drawing.Point(12, 12)
        Me.grpManualBackup.Name = "grpManualBackup"
        Me.grpManualBackup.Size = New System.Drawing.Size(486, 107)
        Me.grpManualBackup.TabIndex = 3
        Me.grpManualBackup.Text = "Manual Backup"
        '
        'txtBackupLoc
        '
        Me.txtBackupLoc.Location = New System.Drawing.Point(57, 38)
        Me.txtBackupLoc.MenuManager = Me.bmGuard
        Me.txtBackupLoc.Name = "txtBackupLoc"
        Me.txtBackupLoc.Properties.ReadOnly = True
        Me.txtBackupLoc.Size = New System.Drawing.Size(384, 20)
        Me.txtBackupLoc.TabIndex = 4
        '
        'btnBrowLoc
        '
        Me.btnBrowLoc.Location = New System.Drawing.Point(447, 38)
        Me.btnBrowLoc.Name = "btnBrowLoc"
        Me.btnBrowLoc.Size = New System.Drawing.Size(25, 21)
        Me.btnBrowLoc.TabIndex = 2
        Me.btnBrowLoc.Text = "..."
        '
        'btnBackup
        '
        Me.btnBackup.Location = New System.Drawing.Point(399, 75)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(73, 21)
        Me.btnBackup.TabIndex = 3
        Me.btnBackup.Text = "Start Backup"
        '
        'LabelControl2
        '
        Me.LabelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl2.Location = New System.Drawing.Point(11, 42)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Location:"
        '
        'grpSechBackup
        '
        Me.grpSechBackup.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpSechBackup.AppearanceCaption.Options.UseFont = True
        Me.grpSechBackup.Controls.Add(Me.btnIncreCancel)
        Me.grpSechBackup.Controls.Add(Me.LabelControl3)
        Me.grpSechBackup.Controls.Add(Me.btnCancelMain)
        Me.grpSechBackup.Controls.Add(Me.brnIncBackup)
        Me.grpSechBackup.Controls.Add(Me.btnFullbackup)
        Me.grpSechBackup.Controls.Add(Me.txtBackupSchLoc)
        Me.grpSechBackup.Controls.Add(Me.lblIncbackup)
        Me.grpSechBackup.Controls.Add(Me.btnBrowSche)
        Me.grpSechBackup.Controls.Add(Me.lblFullbackup)
        Me.grpSechBackup.Controls.Add(Me.lblMainBackup)
        Me.grpSechBackup.Controls.Add(Me.lblIncrBackup)
        Me.grpSechBackup.Location = New System.Drawing.Point(12, 130)
        Me.grpSechBackup.Name = "grpSechBackup"
        Me.grpSechBackup.Size = New System.Drawing.Size(486, 155)
        Me.grpSechBackup.TabIndex = 2
        Me.grpSechBackup.Text = "Schedule Backup"
        '
        'btnIncreCancel
        '
        Me.btnIncreCancel.Location = New System.Drawing.Point(451, 114)
        Me.btnIncreCancel.Name = "btnIncreCancel"
        Me.btnIncreCancel.Size = New System.Drawing.Size(21, 21)
        Me.btnIncreCancel.TabIndex = 14
        Me.btnIncreCancel.Text = "X"
        '
        'LabelControl3
        '
        Me.LabelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl3.Location = New System.Drawing.Point(11, 48)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(44, 13)
        Me.LabelControl3.TabIndex = 3
        Me.LabelControl3.Text = "Location:"
        '
        'btnCancelMain
        '
        Me.btnCancelMain.Location = New System.Drawing.Point(451, 82)
        Me.btnCancelMain.Name = "btnCancelMain"
        Me.btnCancelMain.Size = New System.Drawing.Size(21, 21)
        Me.btnCancelMain.TabIndex = 13
        Me.btnCancelMain.Text = "X"
        Me.btnCancelMain.Visible = False
        '
        'brnIncBackup
        '
        Me.brnIncBackup.Location = New System.Drawing.Point(113, 114)
        Me.brnIncBackup.Name = "brnIncBackup"
        Me.brnIncBackup.Size = New System.Drawing.Size(94, 21)
        Me.brnIncBackup.TabIndex = 10
        Me.brnIncBackup.Text = "Set schedule..."
        '
        'btnFullbackup
        '
        Me.btnFullbackup.Location = New System.Drawing.Point(113, 82)
        Me.btnFullbackup.Name = "btnFullbackup"
        Me.btnFullbackup.Size = New System.Drawing.Size(94, 21)
        Me.btnFullbackup.TabIndex = 9
        Me.btnFullbackup.Text = "Set schedule..."
        '
        'txtBackupSchLoc
        '
        Me.txtBackupSchLoc.Location = New System.Drawing.Point(57, 45)
        Me.txtBackupSchLoc.MenuManager = Me.bmGuard
        Me.txtBackupSchLoc.Name = "txtBackupSchLoc"
        Me.txtBackupSchLoc.Properties.ReadOnly = True
        Me.txtBackupSchLoc.Size = New System.Drawing.Size(384, 20)
        Me.txtBackupSchLoc.TabIndex = 5
        '
        'lblIncbackup
        '
        Me.lblIncbackup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblIncbackup.Location = New System.Drawing.Point(11, 118)
        Me.lblIncbackup.Name = "lblIncbackup"
        Me.lblIncbackup.Size = New System.Drawing.Size(98, 13)
        Me.lblIncbackup.TabIndex = 8
        Me.lblIncbackup.Text = "Incremental Backup:"
        '
        'btnBrowSche
        '
        Me.btnBrowSche.Location = New System.Drawing.Point(447, 44)
        Me.btnBrowSche.Name = "btnBrowSche"
        Me.btnBrowSche.Size = New System.Drawing.Size(25, 21)
        Me.btnBrowSche.TabIndex = 6
        Me.btnBrowSche.Text = "..."
        '
        'lblFullbackup
        '
        Me.lblFullbackup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblFullbackup.Location = New System.Drawing.Point(11, 86)
        Me.lblFullbackup.Name = "lblFullbackup"
        Me.lblFullbackup.Size = New System.Drawing.Size(57, 13)
        Me.lblFullbackup.TabIndex = 7
        Me.lblFullbackup.Text = "Full Backup:"
        '
        'lblMainBackup
        '
        Me.lblMainBackup.AutoEllipsis = True
        Me.lblMainBackup.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblMainBackup.Location = New System.Drawing.Point(113, 86)
        Me.lblMainBackup.Name = "lblMainBackup"
        Me.lblMainBackup.Size = New System.Drawing.Size(328, 13)
        Me.lblMainBackup.TabIndex = 15
        Me.lblMainBackup.Text = "Full Backup Schedule"
        '
        'lblIncrBackup
        '
        Me.lblIncrBackup.AutoEllipsis = True
        Me.lblIncrBackup.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblIncrBackup.Location = New System.Drawing.Point(115, 117)
        Me.lblIncrBackup.Name = "lblIncrBackup"
        Me.lblIncrBackup.Size = New System.Drawing.Size(326, 16)
        Me.lblIncrBackup.TabIndex = 16
        Me.lblIncrBackup.Text = "Incremental Backup Schedule"
        '
        'pnlUser
        '
        Me.pnlUser.Controls.Add(Me.PanelControl11)
        Me.pnlUser.Controls.Add(Me.lblDBName)
        Me.pnlUser.Controls.Add(Me.lblDocsName)
        Me.pnlUser.Controls.Add(Me.LabelControl8)
        Me.pnlUser.Controls.Add(Me.LabelControl7)
        Me.pnlUser.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUser.Location = New System.Drawing.Point(10, 10)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlUser.Size = New System.Drawing.Size(510, 130)
        Me.pnlUser.TabIndex = 1
        Me.pnlUser.Visible = False
        '
        'PanelControl11
        '
        Me.PanelControl11.Controls.Add(Me.lblMsg)
        Me.PanelControl11.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl11.Location = New System.Drawing.Point(7, 7)
        Me.PanelControl11.Name = "PanelControl11"
        Me.PanelControl11.Size = New System.Drawing.Size(496, 44)
        Me.PanelControl11.TabIndex = 5
        '
        'lblMsg
        '
        Me.lblMsg.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMsg.Appearance.Options.UseBackColor = True
        Me.lblMsg.Appearance.Options.UseTextOptions = True
        Me.lblMsg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblMsg.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblMsg.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMsg.Location = New System.Drawing.Point(2, 2)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Padding = New System.Windows.Forms.Padding(5)
        Me.lblMsg.Size = New System.Drawing.Size(492, 40)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "Since you have specified your own database server Docsvault will not be able to b" & _
            "ackup your data. To backup complete Docsvault data, please backup the following:" & _
            ""
        '
        'lblDBName
        '
        Me.lblDBName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDBName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.lblDBName.Location = New System.Drawing.Point(83, 59)
        Me.lblDBName.Name = "lblDBName"
        Me.lblDBName.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDBName.Size = New System.Drawing.Size(420, 22)
        Me.lblDBName.TabIndex = 4
        Me.lblDBName.Text = "LabelControl10"
        '
        'lblDocsName
        '
        Me.lblDocsName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDocsName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.lblDocsName.Location = New System.Drawing.Point(83, 92)
        Me.lblDocsName.Name = "lblDocsName"
        Me.lblDocsName.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDocsName.Size = New System.Drawing.Size(420, 26)
        Me.lblDocsName.TabIndex = 3
        Me.lblDocsName.Text = "LabelControl9"
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(7, 99)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl8.TabIndex = 2
        Me.LabelControl8.Text = "2. Documents:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(7, 64)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(63, 13)
        Me.LabelControl7.TabIndex = 1
        Me.LabelControl7.Text = "1. Database:"
        '
        'tpRestore
        '
        Me.tpRestore.Controls.Add(Me.pnlRestoremain)
        Me.tpRestore.Name = "tpRestore"
        Me.tpRestore.Padding = New System.Windows.Forms.Padding(5)
        Me.tpRestore.Size = New System.Drawing.Size(530, 489)
        Me.tpRestore.Tag = "RESTORE"
        Me.tpRestore.Text = "Restore"
        '
        'pnlRestoremain
        '
        Me.pnlRestoremain.Controls.Add(Me.pnlRestoreMesssage)
        Me.pnlRestoremain.Controls.Add(Me.grpRestore)
        Me.pnlRestoremain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRestoremain.Location = New System.Drawing.Point(5, 5)
        Me.pnlRestoremain.Name = "pnlRestoremain"
        Me.pnlRestoremain.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlRestoremain.Size = New System.Drawing.Size(520, 479)
        Me.pnlRestoremain.TabIndex = 4
        '
        'pnlRestoreMesssage
        '
        Me.pnlRestoreMesssage.Controls.Add(Me.lblSqlinstallbyus)
        Me.pnlRestoreMesssage.Location = New System.Drawing.Point(12, 231)
        Me.pnlRestoreMesssage.Name = "pnlRestoreMesssage"
        Me.pnlRestoreMesssage.Size = New System.Drawing.Size(496, 110)
        Me.pnlRestoreMesssage.TabIndex = 5
        Me.pnlRestoreMesssage.Visible = False
        '
        'lblSqlinstallbyus
        '
        Me.lblSqlinstallbyus.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSqlinstallbyus.Appearance.Options.UseBackColor = True
        Me.lblSqlinstallbyus.Appearance.Options.UseTextOptions = True
        Me.lblSqlinstallbyus.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblSqlinstallbyus.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblSqlinstallbyus.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblSqlinstallbyus.Location = New System.Drawing.Point(2, 2)
        Me.lblSqlinstallbyus.Name = "lblSqlinstallbyus"
        Me.lblSqlinstallbyus.Padding = New System.Windows.Forms.Padding(5)
        Me.lblSqlinstallbyus.Size = New System.Drawing.Size(492, 106)
        Me.lblSqlinstallbyus.TabIndex = 0
        Me.lblSqlinstallbyus.Text = resources.GetString("lblSqlinstallbyus.Text")
        '
        'grpRestore
        '
        Me.grpRestore.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpRestore.AppearanceCaption.Options.UseFont = True
        Me.grpRestore.Controls.Add(Me.lblRestore)
        Me.grpRestore.Controls.Add(Me.cmbIncRestoreFile)
        Me.grpRestore.Controls.Add(Me.cmbFullRestoreFile)
        Me.grpRestore.Controls.Add(Me.lblRestoreLocation)
        Me.grpRestore.Controls.Add(Me.btnRestore)
        Me.grpRestore.Controls.Add(Me.txtRestoreLocation)
        Me.grpRestore.Controls.Add(Me.lblRestoreIncrBackup)
        Me.grpRestore.Controls.Add(Me.btnBrowseLocation)
        Me.grpRestore.Controls.Add(Me.lblRestoreFullBackup)
        Me.grpRestore.Location = New System.Drawing.Point(12, 12)
        Me.grpRestore.Name = "grpRestore"
        Me.grpRestore.Size = New System.Drawing.Size(496, 219)
        Me.grpRestore.TabIndex = 4
        Me.grpRestore.Text = "Restore Data"
        '
        'lblRestore
        '
        Me.lblRestore.Location = New System.Drawing.Point(24, 35)
        Me.lblRestore.Name = "lblRestore"
        Me.lblRestore.Size = New System.Drawing.Size(441, 26)
        Me.lblRestore.TabIndex = 14
        Me.lblRestore.Text = "Select the backup folder set to be used for restore and then specify the full and" & _
            " incremental " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "backups to be resto" & _
            "red"
        '
        'cmbIncRestoreFile
        '
        Me.cmbIncRestoreFile.Enabled = False
        Me.cmbIncRestoreFile.Location = New System.Drawing.Point(124, 150)
        Me.cmbIncRestoreFile.MenuManager = Me.bmGuard
        Me.cmbIncRestoreFile.Name = "cmbIncRestoreFile"
        Me.cmbIncRestoreFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIncRestoreFile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbIncRestoreFile.Size = New System.Drawing.Size(320, 20)
        Me.cmbIncRestoreFile.TabIndex = 13
        '
        'cmbFullRestoreFile
        '
        Me.cmbFullRestoreFile.Location = New System.Drawing.Point(123, 113)
        Me.cmbFullRestoreFile.MenuManager = Me.bmGuard
        Me.cmbFullRestoreFile.Name = "cmbFullRestoreFile"
        Me.cmbFullRestoreFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFullRestoreFile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbFullRestoreFile.Size = New System.Drawing.Size(321, 20)
        Me.cmbFullRestoreFile.TabIndex = 12
        '
        'lblRestoreLocation
        '
        Me.lblRestoreLocation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblRestoreLocation.Location = New System.Drawing.Point(23, 80)
        Me.lblRestoreLocation.Name = "lblRestoreLocation"
        Me.lblRestoreLocation.Size = New System.Drawing.Size(81, 13)
        Me.lblRestoreLocation.TabIndex = 3
        Me.lblRestoreLocation.Text = "Backup Location:"
        '
        'btnRestore
        '
        Me.btnRestore.Location = New System.Drawing.Point(399, 187)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(82, 21)
        Me.btnRestore.TabIndex = 11
        Me.btnRestore.Text = "Start Restore"
        '
        'txtRestoreLocation
        '
        Me.txtRestoreLocation.Location = New System.Drawing.Point(124, 76)
        Me.txtRestoreLocation.MenuManager = Me.bmGuard
        Me.txtRestoreLocation.Name = "txtRestoreLocation"
        Me.txtRestoreLocation.Properties.ReadOnly = True
        Me.txtRestoreLocation.Size = New System.Drawing.Size(320, 20)
        Me.txtRestoreLocation.TabIndex = 5
        '
        'lblRestoreIncrBackup
        '
        Me.lblRestoreIncrBackup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblRestoreIncrBackup.Location = New System.Drawing.Point(23, 152)
        Me.lblRestoreIncrBackup.Name = "lblRestoreIncrBackup"
        Me.lblRestoreIncrBackup.Size = New System.Drawing.Size(95, 13)
        Me.lblRestoreIncrBackup.TabIndex = 8
        Me.lblRestoreIncrBackup.Text = "Increments Backup:"
        '
        'btnBrowseLocation
        '
        Me.btnBrowseLocation.Location = New System.Drawing.Point(456, 75)
        Me.btnBrowseLocation.Name = "btnBrowseLocation"
        Me.btnBrowseLocation.Size = New System.Drawing.Size(25, 23)
        Me.btnBrowseLocation.TabIndex = 6
        Me.btnBrowseLocation.Text = "..."
        '
        'lblRestoreFullBackup
        '
        Me.lblRestoreFullBackup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblRestoreFullBackup.Location = New System.Drawing.Point(23, 116)
        Me.lblRestoreFullBackup.Name = "lblRestoreFullBackup"
        Me.lblRestoreFullBackup.Size = New System.Drawing.Size(57, 13)
        Me.lblRestoreFullBackup.TabIndex = 7
        Me.lblRestoreFullBackup.Text = "Full Backup:"
        '
        'tpAbout
        '
        Me.tpAbout.Controls.Add(Me.grpAbout)
        Me.tpAbout.Name = "tpAbout"
        Me.tpAbout.Padding = New System.Windows.Forms.Padding(5)
        Me.tpAbout.Size = New System.Drawing.Size(530, 489)
        Me.tpAbout.Tag = "ABOUT"
        Me.tpAbout.Text = "About"
        '
        'grpAbout
        '
        Me.grpAbout.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpAbout.AppearanceCaption.Options.UseFont = True
        Me.grpAbout.ContentImage = CType(resources.GetObject("grpAbout.ContentImage"), System.Drawing.Image)
        Me.grpAbout.Controls.Add(Me.lblAbout)
        Me.grpAbout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpAbout.Location = New System.Drawing.Point(5, 5)
        Me.grpAbout.Name = "grpAbout"
        Me.grpAbout.Padding = New System.Windows.Forms.Padding(5)
        Me.grpAbout.Size = New System.Drawing.Size(520, 479)
        Me.grpAbout.TabIndex = 6
        Me.grpAbout.Text = "About Docsvault"
        '
        'lblAbout
        '
        Me.lblAbout.AllowHtmlString = True
        Me.lblAbout.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAbout.Appearance.Options.UseBackColor = True
        Me.lblAbout.Appearance.Options.UseTextOptions = True
        Me.lblAbout.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblAbout.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblAbout.Location = New System.Drawing.Point(31, 112)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(461, 255)
        Me.lblAbout.TabIndex = 4
        Me.lblAbout.Text = resources.GetString("lblAbout.Text")
        '
        'tpEmailAlerts
        '
        Me.tpEmailAlerts.Controls.Add(Me.PanelControl4)
        Me.tpEmailAlerts.Name = "tpEmailAlerts"
        Me.tpEmailAlerts.Padding = New System.Windows.Forms.Padding(5)
        Me.tpEmailAlerts.Size = New System.Drawing.Size(530, 489)
        Me.tpEmailAlerts.Tag = "EMAILALERT"
        Me.tpEmailAlerts.Text = "Email Alerts"
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.grpbroadcast)
        Me.PanelControl4.Controls.Add(Me.txtEmailCheckFreq)
        Me.PanelControl4.Controls.Add(Me.LabelControl10)
        Me.PanelControl4.Controls.Add(Me.LabelControl6)
        Me.PanelControl4.Controls.Add(Me.chkEnableEmailAlerts)
        Me.PanelControl4.Controls.Add(Me.grpServerEmail)
        Me.PanelControl4.Controls.Add(Me.grpClientEmail)
        Me.PanelControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl4.Location = New System.Drawing.Point(5, 5)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelControl4.Size = New System.Drawing.Size(520, 479)
        Me.PanelControl4.TabIndex = 0
        '
        'grpbroadcast
        '
        Me.grpbroadcast.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpbroadcast.AppearanceCaption.Options.UseFont = True
        Me.grpbroadcast.Controls.Add(Me.lblBroadcast)
        Me.grpbroadcast.Controls.Add(Me.btnBroadcast)
        Me.grpbroadcast.Location = New System.Drawing.Point(10, 355)
        Me.grpbroadcast.Name = "grpbroadcast"
        Me.grpbroadcast.Size = New System.Drawing.Size(501, 83)
        Me.grpbroadcast.TabIndex = 8
        Me.grpbroadcast.Text = "Email Broadcast "
        '
        'lblBroadcast
        '
        Me.lblBroadcast.Appearance.Options.UseTextOptions = True
        Me.lblBroadcast.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblBroadcast.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblBroadcast.Location = New System.Drawing.Point(8, 36)
        Me.lblBroadcast.Name = "lblBroadcast"
        Me.lblBroadcast.Size = New System.Drawing.Size(381, 30)
        Me.lblBroadcast.TabIndex = 9
        Me.lblBroadcast.Text = "Send announcement email to all active Docsvault users in the system with this emai" & _
            "l broadcast feature. "
        '
        'btnBroadcast
        '
        Me.btnBroadcast.Location = New System.Drawing.Point(423, 41)
        Me.btnBroadcast.Name = "btnBroadcast"
        Me.btnBroadcast.Size = New System.Drawing.Size(73, 21)
        Me.btnBroadcast.TabIndex = 8
        Me.btnBroadcast.Text = "Broadcast..."
        '
        'txtEmailCheckFreq
        '
        Me.txtEmailCheckFreq.EditValue = "5"
        Me.txtEmailCheckFreq.Location = New System.Drawing.Point(208, 30)

    End Sub

End Class
