Namespace DranoLia
Partial Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBackupRestore))
        Me.tcBackupRestore = New DevExpress.XtraTab.XtraTabControl()
        Me.tpBackup = New DevExpress.XtraTab.XtraTabPage()
        Me.lblBackupDescription = New System.Windows.Forms.Label()
        Me.picBackup = New DevExpress.XtraEditors.PictureEdit()
        Me.rbtnBackup = New DevExpress.XtraEditors.RadioGroup()
        Me.tpManualBackup = New DevExpress.XtraTab.XtraTabPage()
        Me.rbtnBackupType = New DevExpress.XtraEditors.RadioGroup()
        Me.pnlLocalBackup = New DevExpress.XtraEditors.PanelControl()
        Me.lblManualBackupDescription = New System.Windows.Forms.Label()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.txtLocalBackupFileName = New DevExpress.XtraEditors.TextEdit()
        Me.lblLocalBackupName = New System.Windows.Forms.Label()
        Me.rbtnFullIncremental = New DevExpress.XtraEditors.RadioGroup()
        Me.cmdBrowse1 = New DevExpress.XtraEditors.SimpleButton()
        Me.txtBackupLocation = New DevExpress.XtraEditors.TextEdit()
        Me.lblBackupLocation = New System.Windows.Forms.Label()
        Me.pnlMediaBackup = New DevExpress.XtraEditors.PanelControl()
        Me.cbxVerifyDisk = New DevExpress.XtraEditors.CheckEdit()
        Me.txtMediaBackupFileName = New DevExpress.XtraEditors.TextEdit()
        Me.lblMediaBackupName = New System.Windows.Forms.Label()
        Me.lblWriteSpeed = New System.Windows.Forms.Label()
        Me.lblMediaType = New System.Windows.Forms.Label()
        Me.rbtnDiskType = New DevExpress.XtraEditors.RadioGroup()
        Me.lblMedia = New System.Windows.Forms.Label()
        Me.cmbEraseType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cbxEraseDisk = New DevExpress.XtraEditors.CheckEdit()
        Me.cbxFinalizeDisk = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbSpeed = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbBackupDevice = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblDiskBackup = New System.Windows.Forms.Label()
        Me.lblBackupDrive = New System.Windows.Forms.Label()
        Me.tpAutomaticBackup = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.lblBackupNameText = New System.Windows.Forms.Label()
        Me.txtSchBackupFileName = New DevExpress.XtraEditors.TextEdit()
        Me.txtSchBackupLocation = New DevExpress.XtraEditors.TextEdit()
        Me.cmdBackupLocationSchFull = New System.Windows.Forms.Button()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.lblBackupName = New System.Windows.Forms.Label()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.cmdDeleteIncrementalBackup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdScheduleIncrementalBackup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteFullBackup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdScheduleFullBackup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbIncrementalBackupSchedule = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbFullBackupSchedule = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblIncrementalBackup = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tpRestore = New DevExpress.XtraTab.XtraTabPage()
        Me.rbtnRestoreType = New DevExpress.XtraEditors.RadioGroup()
        Me.pnlLocalRestore = New DevExpress.XtraEditors.PanelControl()
        Me.lblRestoreDescription = New System.Windows.Forms.Label()
        Me.cmdRestorePath = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbBackupIncrements = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmdRestorePath1 = New DevExpress.XtraEditors.SimpleButton()
        Me.txtRestorePath = New DevExpress.XtraEditors.TextEdit()
        Me.lblLocFileName = New System.Windows.Forms.Label()
        Me.lblLocDateTime = New System.Windows.Forms.Label()
        Me.lblLocalBackupFolder = New System.Windows.Forms.Label()
        Me.pnlMediaRestore = New DevExpress.XtraEditors.PanelControl()
        Me.cmbBackupFolder = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbRestoreDevice = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblRestoreDrive = New System.Windows.Forms.Label()
        Me.lblMediaFileDescription = New System.Windows.Forms.Label()
        Me.lblMediaFileName = New System.Windows.Forms.Label()
        Me.lblMediaDateTime = New System.Windows.Forms.Label()
        Me.lblDiskBackupFolder = New System.Windows.Forms.Label()
        Me.tpProcess = New DevExpress.XtraTab.XtraTabPage()
        Me.lblVerifyMessage = New System.Windows.Forms.Label()
        Me.pBarProgress = New DevExpress.XtraEditors.ProgressBarControl()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.picProcessImage = New System.Windows.Forms.PictureBox()
        Me.cmdBack = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNext = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.tmrMediaCheck = New System.Windows.Forms.Timer(Me.components)
        Me.MCDBurner = New AxMCDBXLib.AxMCDBControl()
        CType(Me.tcBackupRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcBackupRestore.SuspendLayout()
        Me.tpBackup.SuspendLayout()
        CType(Me.picBackup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnBackup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpManualBackup.SuspendLayout()
        CType(Me.rbtnBackupType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLocalBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLocalBackup.SuspendLayout()
        CType(Me.txtLocalBackupFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnFullIncremental.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBackupLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMediaBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMediaBackup.SuspendLayout()
        CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMediaBackupFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnDiskType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEraseType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxEraseDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBackupDevice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAutomaticBackup.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txtSchBackupFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSchBackupLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.cmbIncrementalBackupSchedule.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFullBackupSchedule.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRestore.SuspendLayout()
        CType(Me.rbtnRestoreType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLocalRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLocalRestore.SuspendLayout()
        CType(Me.cmbBackupIncrements.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRestorePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMediaRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMediaRestore.SuspendLayout()
        CType(Me.cmbBackupFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRestoreDevice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpProcess.SuspendLayout()
        CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picProcessImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcBackupRestore
        '
        Me.tcBackupRestore.Dock = System.Windows.Forms.DockStyle.Top
        Me.tcBackupRestore.HeaderButtons = DevExpress.XtraTab.TabButtons.None
        Me.tcBackupRestore.Location = New System.Drawing.Point(0, 0)
        Me.tcBackupRestore.Name = "tcBackupRestore"
        Me.tcBackupRestore.SelectedTabPage = Me.tpBackup
        Me.tcBackupRestore.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.tcBackupRestore.ShowToolTips = DevExpress.Utils.DefaultBoolean.[True]
        Me.tcBackupRestore.Size = New System.Drawing.Size(528, 290)
        Me.tcBackupRestore.TabIndex = 0
        Me.tcBackupRestore.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpBackup, Me.tpManualBackup, Me.tpAutomaticBackup, Me.tpRestore, Me.tpProcess})
        '
        'tpBackup
        '
        Me.tpBackup.Controls.Add(Me.lblBackupDescription)
        Me.tpBackup.Controls.Add(Me.picBackup)
        Me.tpBackup.Controls.Add(Me.rbtnBackup)
        Me.tpBackup.Name = "tpBackup"
        Me.tpBackup.Size = New System.Drawing.Size(519, 281)
        Me.tpBackup.Text = "Backup"
        '
        'lblBackupDescription
        '
        Me.lblBackupDescription.Location = New System.Drawing.Point(200, 112)
        Me.lblBackupDescription.Name = "lblBackupDescription"
        Me.lblBackupDescription.Size = New System.Drawing.Size(288, 120)
        Me.lblBackupDescription.TabIndex = 2
        '
        'picBackup
        '
        Me.picBackup.EditValue = resources.GetObject("picBackup.EditValue")
        Me.picBackup.Location = New System.Drawing.Point(24, 112)
        Me.picBackup.Name = "picBackup"
        Me.picBackup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picBackup.Properties.Appearance.Options.UseBackColor = True
        Me.picBackup.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picBackup.Properties.ShowMenu = False
        Me.picBackup.Size = New System.Drawing.Size(152, 120)
        Me.picBackup.TabIndex = 1
        '
        'rbtnBackup
        '
        Me.rbtnBackup.Location = New System.Drawing.Point(16, 24)
        Me.rbtnBackup.Name = "rbtnBackup"
        Me.rbtnBackup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnBackup.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnBackup.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnBackup.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Manual Backup"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Set Automatic Backup")})
        Me.rbtnBackup.Size = New System.Drawing.Size(184, 56)
        Me.rbtnBackup.TabIndex = 0
        '
        'tpManualBackup
        '
        Me.tpManualBackup.Controls.Add(Me.rbtnBackupType)
        Me.tpManualBackup.Controls.Add(Me.pnlLocalBackup)
        Me.tpManualBackup.Controls.Add(Me.pnlMediaBackup)
        Me.tpManualBackup.Name = "tpManualBackup"
        Me.tpManualBackup.Size = New System.Drawing.Size(519, 281)
        Me.tpManualBackup.Tag = ""
        Me.tpManualBackup.Text = "Manual Backup"
        '
        'rbtnBackupType
        '
        Me.rbtnBackupType.Location = New System.Drawing.Point(16, 8)
        Me.rbtnBackupType.Name = "rbtnBackupType"
        Me.rbtnBackupType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnBackupType.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnBackupType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnBackupType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Local or Network Location"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CD/DVD Media")})
        Me.rbtnBackupType.Size = New System.Drawing.Size(184, 56)
        Me.rbtnBackupType.TabIndex = 6
        '
        'pnlLocalBackup
        '
        Me.pnlLocalBackup.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlLocalBackup.Appearance.Options.UseBackColor = True
        Me.pnlLocalBackup.Controls.Add(Me.lblManualBackupDescription)
        Me.pnlLocalBackup.Controls.Add(Me.cmdBrowse)
        Me.pnlLocalBackup.Controls.Add(Me.txtLocalBackupFileName)
        Me.pnlLocalBackup.Controls.Add(Me.lblLocalBackupName)
        Me.pnlLocalBackup.Controls.Add(Me.rbtnFullIncremental)
        Me.pnlLocalBackup.Controls.Add(Me.cmdBrowse1)
        Me.pnlLocalBackup.Controls.Add(Me.txtBackupLocation)
        Me.pnlLocalBackup.Controls.Add(Me.lblBackupLocation)
        Me.pnlLocalBackup.Location = New System.Drawing.Point(16, 64)
        Me.pnlLocalBackup.Name = "pnlLocalBackup"
        Me.pnlLocalBackup.Size = New System.Drawing.Size(486, 204)
        Me.pnlLocalBackup.TabIndex = 8
        '
        'lblManualBackupDescription
        '
        Me.lblManualBackupDescription.Location = New System.Drawing.Point(24, 48)
        Me.lblManualBackupDescription.Name = "lblManualBackupDescription"
        Me.lblManualBackupDescription.Size = New System.Drawing.Size(424, 48)
        Me.lblManualBackupDescription.TabIndex = 17
        '
        'cmdBrowse
        '
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBrowse.Location = New System.Drawing.Point(373, 168)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(75, 25)
        Me.cmdBrowse.TabIndex = 16
        Me.cmdBrowse.Text = "Browse"
        '
        'txtLocalBackupFileName
        '
        Me.txtLocalBackupFileName.EditValue = ""
        Me.txtLocalBackupFileName.Location = New System.Drawing.Point(112, 104)
        Me.txtLocalBackupFileName.Name = "txtLocalBackupFileName"
        Me.txtLocalBackupFileName.Size = New System.Drawing.Size(336, 20)
        Me.txtLocalBackupFileName.TabIndex = 15
        '
        'lblLocalBackupName
        '
        Me.lblLocalBackupName.Location = New System.Drawing.Point(32, 104)
        Me.lblLocalBackupName.Name = "lblLocalBackupName"
        Me.lblLocalBackupName.Size = New System.Drawing.Size(80, 16)
        Me.lblLocalBackupName.TabIndex = 14
        Me.lblLocalBackupName.Text = "Backup Name:"
        '
        'rbtnFullIncremental
        '
        Me.rbtnFullIncremental.Location = New System.Drawing.Point(16, 16)
        Me.rbtnFullIncremental.Name = "rbtnFullIncremental"
        Me.rbtnFullIncremental.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnFullIncremental.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnFullIncremental.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnFullIncremental.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Full"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Incremental")})
        Me.rbtnFullIncremental.Size = New System.Drawing.Size(184, 24)
        Me.rbtnFullIncremental.TabIndex = 13
        '
        'cmdBrowse1
        '
        Me.cmdBrowse1.Location = New System.Drawing.Point(272, 168)
        Me.cmdBrowse1.Name = "cmdBrowse1"
        Me.cmdBrowse1.Size = New System.Drawing.Size(88, 24)
        Me.cmdBrowse1.TabIndex = 12
        Me.cmdBrowse1.Text = "Browse"
        Me.cmdBrowse1.Visible = False
        '
        'txtBackupLocation
        '
        Me.txtBackupLocation.EditValue = ""
        Me.txtBackupLocation.Location = New System.Drawing.Point(112, 136)
        Me.txtBackupLocation.Name = "txtBackupLocation"
        Me.txtBackupLocation.Properties.ReadOnly = True
        Me.txtBackupLocation.Size = New System.Drawing.Size(336, 20)
        Me.txtBackupLocation.TabIndex = 11
        '
        'lblBackupLocation
        '
        Me.lblBackupLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblBackupLocation.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblBackupLocation.Location = New System.Drawing.Point(22, 136)
        Me.lblBackupLocation.Name = "lblBackupLocation"
        Me.lblBackupLocation.Size = New System.Drawing.Size(88, 18)
        Me.lblBackupLocation.TabIndex = 10
        Me.lblBackupLocation.Text = "Backup location:"
        '
        'pnlMediaBackup
        '
        Me.pnlMediaBackup.Controls.Add(Me.cbxVerifyDisk)
        Me.pnlMediaBackup.Controls.Add(Me.txtMediaBackupFileName)
        Me.pnlMediaBackup.Controls.Add(Me.lblMediaBackupName)
        Me.pnlMediaBackup.Controls.Add(Me.lblWriteSpeed)
        Me.pnlMediaBackup.Controls.Add(Me.lblMediaType)
        Me.pnlMediaBackup.Controls.Add(Me.rbtnDiskType)
        Me.pnlMediaBackup.Controls.Add(Me.lblMedia)
        Me.pnlMediaBackup.Controls.Add(Me.cmbEraseType)
        Me.pnlMediaBackup.Controls.Add(Me.cbxEraseDisk)
        Me.pnlMediaBackup.Controls.Add(Me.cbxFinalizeDisk)
        Me.pnlMediaBackup.Controls.Add(Me.cmbSpeed)
        Me.pnlMediaBackup.Controls.Add(Me.cmbBackupDevice)
        Me.pnlMediaBackup.Controls.Add(Me.lblDiskBackup)
        Me.pnlMediaBackup.Controls.Add(Me.lblBackupDrive)
        Me.pnlMediaBackup.Location = New System.Drawing.Point(16, 64)
        Me.pnlMediaBackup.Name = "pnlMediaBackup"
        Me.pnlMediaBackup.Size = New System.Drawing.Size(486, 204)
        Me.pnlMediaBackup.TabIndex = 9
        '
        'cbxVerifyDisk
        '
        Me.cbxVerifyDisk.Location = New System.Drawing.Point(16, 183)
        Me.cbxVerifyDisk.Name = "cbxVerifyDisk"
        Me.cbxVerifyDisk.Properties.Caption = "Verify data after burning"
        Me.cbxVerifyDisk.Size = New System.Drawing.Size(153, 19)
        Me.cbxVerifyDisk.TabIndex = 60
        '
        'txtMediaBackupFileName
        '
        Me.txtMediaBackupFileName.EditValue = ""
        Me.txtMediaBackupFileName.Location = New System.Drawing.Point(88, 32)
        Me.txtMediaBackupFileName.Name = "txtMediaBackupFileName"
        Me.txtMediaBackupFileName.Size = New System.Drawing.Size(256, 20)
        Me.txtMediaBackupFileName.TabIndex = 59
        '
        'lblMediaBackupName
        '
        Me.lblMediaBackupName.Location = New System.Drawing.Point(16, 32)
        Me.lblMediaBackupName.Name = "lblMediaBackupName"
        Me.lblMediaBackupName.Size = New System.Drawing.Size(80, 16)
        Me.lblMediaBackupName.TabIndex = 58
        Me.lblMediaBackupName.Text = "Backup Name:"
        '
        'lblWriteSpeed
        '
        Me.lblWriteSpeed.AutoSize = True
        Me.lblWriteSpeed.Location = New System.Drawing.Point(18, 108)
        Me.lblWriteSpeed.Name = "lblWriteSpeed"
        Me.lblWriteSpeed.Size = New System.Drawing.Size(70, 13)
        Me.lblWriteSpeed.TabIndex = 57
        Me.lblWriteSpeed.Text = "Write Speed:"
        Me.lblWriteSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMediaType
        '
        Me.lblMediaType.Location = New System.Drawing.Point(24, 58)
        Me.lblMediaType.Name = "lblMediaType"
        Me.lblMediaType.Size = New System.Drawing.Size(68, 16)
        Me.lblMediaType.TabIndex = 56
        Me.lblMediaType.Text = "Media Type:"
        '
        'rbtnDiskType
        '
        Me.rbtnDiskType.Location = New System.Drawing.Point(88, 55)
        Me.rbtnDiskType.Name = "rbtnDiskType"
        Me.rbtnDiskType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnDiskType.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnDiskType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnDiskType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CD"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "DVD")})
        Me.rbtnDiskType.Size = New System.Drawing.Size(96, 23)
        Me.rbtnDiskType.TabIndex = 55
        '
        'lblMedia
        '
        Me.lblMedia.Location = New System.Drawing.Point(352, 81)
        Me.lblMedia.Name = "lblMedia"
        Me.lblMedia.Size = New System.Drawing.Size(123, 16)
        Me.lblMedia.TabIndex = 31
        '
        'cmbEraseType
        '
        Me.cmbEraseType.EditValue = "Quick Erase"
        Me.cmbEraseType.Location = New System.Drawing.Point(296, 160)
        Me.cmbEraseType.Name = "cmbEraseType"
        Me.cmbEraseType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbEraseType.Properties.Items.AddRange(New Object() {"Quick Erase", "Full Erase"})
        Me.cmbEraseType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbEraseType.Size = New System.Drawing.Size(72, 20)
        Me.cmbEraseType.TabIndex = 30
        '
        'cbxEraseDisk
        '
        Me.cbxEraseDisk.Location = New System.Drawing.Point(16, 160)
        Me.cbxEraseDisk.Name = "cbxEraseDisk"
        Me.cbxEraseDisk.Properties.Caption = "Erase contents of rewritable CD/DVD before backup"
        Me.cbxEraseDisk.Size = New System.Drawing.Size(288, 19)
        Me.cbxEraseDisk.TabIndex = 29
        '
        'cbxFinalizeDisk
        '
        Me.cbxFinalizeDisk.Location = New System.Drawing.Point(16, 136)
        Me.cbxFinalizeDisk.Name = "cbxFinalizeDisk"
        Me.cbxFinalizeDisk.Properties.Caption = "Finalize disk (No further writing to the disk will be possible)"
        Me.cbxFinalizeDisk.Size = New System.Drawing.Size(304, 19)
        Me.cbxFinalizeDisk.TabIndex = 28
        Me.cbxFinalizeDisk.Visible = False
        '
        'cmbSpeed
        '
        Me.cmbSpeed.EditValue = ""
        Me.cmbSpeed.Location = New System.Drawing.Point(88, 108)
        Me.cmbSpeed.Name = "cmbSpeed"
        Me.cmbSpeed.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbSpeed.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSpeed.Size = New System.Drawing.Size(88, 20)
        Me.cmbSpeed.TabIndex = 26
        '
        'cmbBackupDevice
        '
        Me.cmbBackupDevice.EditValue = ""
        Me.cmbBackupDevice.Location = New System.Drawing.Point(88, 80)
        Me.cmbBackupDevice.Name = "cmbBackupDevice"
        Me.cmbBackupDevice.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbBackupDevice.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbBackupDevice.Size = New System.Drawing.Size(256, 20)
        Me.cmbBackupDevice.TabIndex = 25
        '
        'lblDiskBackup
        '
        Me.lblDiskBackup.Location = New System.Drawing.Point(16, 8)
        Me.lblDiskBackup.Name = "lblDiskBackup"
        Me.lblDiskBackup.Size = New System.Drawing.Size(413, 15)
        Me.lblDiskBackup.TabIndex = 22
        Me.lblDiskBackup.Text = "Backup to supported CD-R, CD-RW, DVD-R, DVD-RW,  DVD+R, DVD+RW"
        '
        'lblBackupDrive
        '
        Me.lblBackupDrive.AutoSize = True
        Me.lblBackupDrive.Location = New System.Drawing.Point(53, 80)
        Me.lblBackupDrive.Name = "lblBackupDrive"
        Me.lblBackupDrive.Size = New System.Drawing.Size(36, 13)
        Me.lblBackupDrive.TabIndex = 24
        Me.lblBackupDrive.Text = "Drive:"
        Me.lblBackupDrive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tpAutomaticBackup
        '
        Me.tpAutomaticBackup.Controls.Add(Me.PanelControl1)
        Me.tpAutomaticBackup.Name = "tpAutomaticBackup"
        Me.tpAutomaticBackup.Size = New System.Drawing.Size(519, 281)
        Me.tpAutomaticBackup.Text = "Automatic Backup"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.GroupControl2)
        Me.PanelControl1.Controls.Add(Me.GroupControl1)
        Me.PanelControl1.Location = New System.Drawing.Point(6, 8)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(506, 260)
        Me.PanelControl1.TabIndex = 0
        Me.PanelControl1.Text = "PanelControl1"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.lblBackupNameText)
        Me.GroupControl2.Controls.Add(Me.txtSchBackupFileName)
        Me.GroupControl2.Controls.Add(Me.txtSchBackupLocation)
        Me.GroupControl2.Controls.Add(Me.cmdBackupLocationSchFull)
        Me.GroupControl2.Controls.Add(Me.lblLocation)
        Me.GroupControl2.Controls.Add(Me.lblBackupName)
        Me.GroupControl2.Location = New System.Drawing.Point(16, 16)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(472, 104)
        Me.GroupControl2.TabIndex = 23
        Me.GroupControl2.Text = "Backup Information"
        '
        'lblBackupNameText
        '
        Me.lblBackupNameText.Location = New System.Drawing.Point(104, 32)
        Me.lblBackupNameText.Name = "lblBackupNameText"
        Me.lblBackupNameText.Size = New System.Drawing.Size(96, 16)
        Me.lblBackupNameText.TabIndex = 25
        Me.lblBackupNameText.Text = "Docsvault Backup"
        '
        'txtSchBackupFileName
        '
        Me.txtSchBackupFileName.EditValue = "Docsvault Backup"
        Me.txtSchBackupFileName.Location = New System.Drawing.Point(208, 32)
        Me.txtSchBackupFileName.Name = "txtSchBackupFileName"
        Me.txtSchBackupFileName.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtSchBackupFileName.Properties.Appearance.Options.UseBackColor = True
        Me.txtSchBackupFileName.Properties.ReadOnly = True
        Me.txtSchBackupFileName.Size = New System.Drawing.Size(288, 20)
        Me.txtSchBackupFileName.TabIndex = 23
        Me.txtSchBackupFileName.Visible = False
        '
        'txtSchBackupLocation
        '
        Me.txtSchBackupLocation.Location = New System.Drawing.Point(104, 72)
        Me.txtSchBackupLocation.Name = "txtSchBackupLocation"
        Me.txtSchBackupLocation.Properties.ReadOnly = True
        Me.txtSchBackupLocation.Size = New System.Drawing.Size(288, 20)
        Me.txtSchBackupLocation.TabIndex = 24
        '
        'cmdBackupLocationSchFull
        '
        Me.cmdBackupLocationSchFull.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBackupLocationSchFull.Location = New System.Drawing.Point(400, 72)
        Me.cmdBackupLocationSchFull.Name = "cmdBackupLocationSchFull"
        Me.cmdBackupLocationSchFull.Size = New System.Drawing.Size(64, 20)
        Me.cmdBackupLocationSchFull.TabIndex = 22
        Me.cmdBackupLocationSchFull.Text = "Browse"
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(18, 72)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(96, 16)
        Me.lblLocation.TabIndex = 21
        Me.lblLocation.Text = "Backup Location:"
        '
        'lblBackupName
        '
        Me.lblBackupName.Location = New System.Drawing.Point(30, 32)
        Me.lblBackupName.Name = "lblBackupName"
        Me.lblBackupName.Size = New System.Drawing.Size(80, 16)
        Me.lblBackupName.TabIndex = 20
        Me.lblBackupName.Text = "Backup Name:"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.cmdDeleteIncrementalBackup)
        Me.GroupControl1.Controls.Add(Me.cmdScheduleIncrementalBackup)
        Me.GroupControl1.Controls.Add(Me.cmdDeleteFullBackup)
        Me.GroupControl1.Controls.Add(Me.cmdScheduleFullBackup)
        Me.GroupControl1.Controls.Add(Me.cmbIncrementalBackupSchedule)
        Me.GroupControl1.Controls.Add(Me.cmbFullBackupSchedule)
        Me.GroupControl1.Controls.Add(Me.lblIncrementalBackup)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Location = New System.Drawing.Point(17, 140)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(472, 104)
        Me.GroupControl1.TabIndex = 22
        Me.GroupControl1.Text = "Schedule Information"
        '
        'cmdDeleteIncrementalBackup
        '
        Me.cmdDeleteIncrementalBackup.Image = CType(resources.GetObject("cmdDeleteIncrementalBackup.Image"), System.Drawing.Image)
        Me.cmdDeleteIncrementalBackup.Location = New System.Drawing.Point(432, 72)
        Me.cmdDeleteIncrementalBackup.Name = "cmdDeleteIncrementalBackup"
        Me.cmdDeleteIncrementalBackup.Size = New System.Drawing.Size(24, 24)
        Me.cmdDeleteIncrementalBackup.TabIndex = 31
        Me.cmdDeleteIncrementalBackup.ToolTip = "Delete Schedule Job"
        '
        'cmdScheduleIncrementalBackup
        '
        Me.cmdScheduleIncrementalBackup.Image = CType(resources.GetObject("cmdScheduleIncrementalBackup.Image"), System.Drawing.Image)
        Me.cmdScheduleIncrementalBackup.Location = New System.Drawing.Point(400, 72)
        Me.cmdScheduleIncrementalBackup.Name = "cmdScheduleIncrementalBackup"
        Me.cmdScheduleIncrementalBackup.Size = New System.Drawing.Size(24, 24)
        Me.cmdScheduleIncrementalBackup.TabIndex = 30
        Me.cmdScheduleIncrementalBackup.ToolTip = "Create/Edit Schedule Job"
        '
        'cmdDeleteFullBackup
        '
        Me.cmdDeleteFullBackup.Image = CType(resources.GetObject("cmdDeleteFullBackup.Image"), System.Drawing.Image)
        Me.cmdDeleteFullBackup.Location = New System.Drawing.Point(432, 30)
        Me.cmdDeleteFullBackup.Name = "cmdDeleteFullBackup"
        Me.cmdDeleteFullBackup.Size = New System.Drawing.Size(24, 24)
        Me.cmdDeleteFullBackup.TabIndex = 29
        Me.cmdDeleteFullBackup.ToolTip = "Delete Schedule Job"
        '
        'cmdScheduleFullBackup
        '
        Me.cmdScheduleFullBackup.Image = CType(resources.GetObject("cmdScheduleFullBackup.Image"), System.Drawing.Image)
        Me.cmdScheduleFullBackup.Location = New System.Drawing.Point(400, 30)
        Me.cmdScheduleFullBackup.Name = "cmdScheduleFullBackup"
        Me.cmdScheduleFullBackup.Size = New System.Drawing.Size(24, 24)
        Me.cmdScheduleFullBackup.TabIndex = 28
        Me.cmdScheduleFullBackup.ToolTip = "Create/Edit Schedule Job"
        '
        'cmbIncrementalBackupSchedule
        '
        Me.cmbIncrementalBackupSchedule.Location = New System.Drawing.Point(104, 72)
        Me.cmbIncrementalBackupSchedule.Name = "cmbIncrementalBackupSchedule"
        Me.cmbIncrementalBackupSchedule.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbIncrementalBackupSchedule.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbIncrementalBackupSchedule.Size = New System.Drawing.Size(288, 20)
        Me.cmbIncrementalBackupSchedule.TabIndex = 26
        '
        'cmbFullBackupSchedule
        '
        Me.cmbFullBackupSchedule.Location = New System.Drawing.Point(104, 32)
        Me.cmbFullBackupSchedule.Name = "cmbFullBackupSchedule"
        Me.cmbFullBackupSchedule.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbFullBackupSchedule.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbFullBackupSchedule.Size = New System.Drawing.Size(288, 20)
        Me.cmbFullBackupSchedule.TabIndex = 27
        '
        'lblIncrementalBackup
        '
        Me.lblIncrementalBackup.Location = New System.Drawing.Point(2, 72)
        Me.lblIncrementalBackup.Name = "lblIncrementalBackup"
        Me.lblIncrementalBackup.Size = New System.Drawing.Size(112, 16)
        Me.lblIncrementalBackup.TabIndex = 24
        Me.lblIncrementalBackup.Text = "Incremental Backup:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(42, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Full Backup:"
        '
        'tpRestore
        '
        Me.tpRestore.Controls.Add(Me.rbtnRestoreType)
        Me.tpRestore.Controls.Add(Me.pnlLocalRestore)
        Me.tpRestore.Controls.Add(Me.pnlMediaRestore)
        Me.tpRestore.Name = "tpRestore"
        Me.tpRestore.Size = New System.Drawing.Size(519, 281)
        Me.tpRestore.Text = "Restore"
        '
        'rbtnRestoreType
        '
        Me.rbtnRestoreType.Location = New System.Drawing.Point(16, 16)
        Me.rbtnRestoreType.Name = "rbtnRestoreType"
        Me.rbtnRestoreType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnRestoreType.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnRestoreType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnRestoreType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Restore from local or network location"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Restore from CD/DVD")})
        Me.rbtnRestoreType.Size = New System.Drawing.Size(216, 44)
        Me.rbtnRestoreType.TabIndex = 4
        '
        'pnlLocalRestore
        '
        Me.pnlLocalRestore.Controls.Add(Me.lblRestoreDescription)
        Me.pnlLocalRestore.Controls.Add(Me.cmdRestorePath)
        Me.pnlLocalRestore.Controls.Add(Me.Label3)
        Me.pnlLocalRestore.Controls.Add(Me.cmbBackupIncrements)
        Me.pnlLocalRestore.Controls.Add(Me.cmdRestorePath1)
        Me.pnlLocalRestore.Controls.Add(Me.txtRestorePath)
        Me.pnlLocalRestore.Controls.Add(Me.lblLocFileName)
        Me.pnlLocalRestore.Controls.Add(Me.lblLocDateTime)
        Me.pnlLocalRestore.Controls.Add(Me.lblLocalBackupFolder)
        Me.pnlLocalRestore.Location = New System.Drawing.Point(19, 68)
        Me.pnlLocalRestore.Name = "pnlLocalRestore"
        Me.pnlLocalRestore.Size = New System.Drawing.Size(480, 200)
        Me.pnlLocalRestore.TabIndex = 7
        Me.pnlLocalRestore.Text = "PanelControl3"
        '
        'lblRestoreDescription
        '
        Me.lblRestoreDescription.Location = New System.Drawing.Point(16, 8)
        Me.lblRestoreDescription.Name = "lblRestoreDescription"
        Me.lblRestoreDescription.Size = New System.Drawing.Size(416, 32)
        Me.lblRestoreDescription.TabIndex = 22
        '
        'cmdRestorePath
        '
        Me.cmdRestorePath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRestorePath.Location = New System.Drawing.Point(360, 53)
        Me.cmdRestorePath.Name = "cmdRestorePath"
        Me.cmdRestorePath.Size = New System.Drawing.Size(75, 25)
        Me.cmdRestorePath.TabIndex = 21
        Me.cmdRestorePath.Text = "Browse"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Backup Increments:"
        '
        'cmbBackupIncrements
        '
        Me.cmbBackupIncrements.Location = New System.Drawing.Point(16, 96)
        Me.cmbBackupIncrements.Name = "cmbBackupIncrements"
        Me.cmbBackupIncrements.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbBackupIncrements.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbBackupIncrements.Size = New System.Drawing.Size(336, 20)
        Me.cmbBackupIncrements.TabIndex = 19
        '
        'cmdRestorePath1
        '
        Me.cmdRestorePath1.Location = New System.Drawing.Point(360, 96)
        Me.cmdRestorePath1.Name = "cmdRestorePath1"
        Me.cmdRestorePath1.Size = New System.Drawing.Size(88, 24)
        Me.cmdRestorePath1.TabIndex = 18
        Me.cmdRestorePath1.Text = "Browse"
        Me.cmdRestorePath1.Visible = False
        '
        'txtRestorePath
        '
        Me.txtRestorePath.EditValue = ""
        Me.txtRestorePath.Location = New System.Drawing.Point(16, 56)
        Me.txtRestorePath.Name = "txtRestorePath"
        Me.txtRestorePath.Properties.ReadOnly = True
        Me.txtRestorePath.Size = New System.Drawing.Size(336, 20)
        Me.txtRestorePath.TabIndex = 17
        '
        'lblLocFileName
        '
        Me.lblLocFileName.Location = New System.Drawing.Point(16, 136)
        Me.lblLocFileName.Name = "lblLocFileName"
        Me.lblLocFileName.Size = New System.Drawing.Size(392, 16)
        Me.lblLocFileName.TabIndex = 15
        '
        'lblLocDateTime
        '
        Me.lblLocDateTime.Location = New System.Drawing.Point(16, 168)
        Me.lblLocDateTime.Name = "lblLocDateTime"
        Me.lblLocDateTime.Size = New System.Drawing.Size(245, 16)
        Me.lblLocDateTime.TabIndex = 14
        '
        'lblLocalBackupFolder
        '
        Me.lblLocalBackupFolder.BackColor = System.Drawing.Color.Transparent
        Me.lblLocalBackupFolder.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblLocalBackupFolder.ForeColor = System.Drawing.Color.Black
        Me.lblLocalBackupFolder.Location = New System.Drawing.Point(16, 40)
        Me.lblLocalBackupFolder.Name = "lblLocalBackupFolder"
        Me.lblLocalBackupFolder.Size = New System.Drawing.Size(72, 16)
        Me.lblLocalBackupFolder.TabIndex = 13
        Me.lblLocalBackupFolder.Text = "Backup File:"
        '
        'pnlMediaRestore
        '
        Me.pnlMediaRestore.Controls.Add(Me.cmbBackupFolder)
        Me.pnlMediaRestore.Controls.Add(Me.cmbRestoreDevice)
        Me.pnlMediaRestore.Controls.Add(Me.lblRestoreDrive)
        Me.pnlMediaRestore.Controls.Add(Me.lblMediaFileDescription)
        Me.pnlMediaRestore.Controls.Add(Me.lblMediaFileName)
        Me.pnlMediaRestore.Controls.Add(Me.lblMediaDateTime)
        Me.pnlMediaRestore.Controls.Add(Me.lblDiskBackupFolder)
        Me.pnlMediaRestore.Location = New System.Drawing.Point(19, 68)
        Me.pnlMediaRestore.Name = "pnlMediaRestore"
        Me.pnlMediaRestore.Size = New System.Drawing.Size(480, 200)
        Me.pnlMediaRestore.TabIndex = 6
        Me.pnlMediaRestore.Text = "PanelControl2"
        '
        'cmbBackupFolder
        '
        Me.cmbBackupFolder.EditValue = ""
        Me.cmbBackupFolder.Location = New System.Drawing.Point(16, 64)
        Me.cmbBackupFolder.Name = "cmbBackupFolder"
        Me.cmbBackupFolder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbBackupFolder.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbBackupFolder.Size = New System.Drawing.Size(304, 20)
        Me.cmbBackupFolder.TabIndex = 15
        '
        'cmbRestoreDevice
        '
        Me.cmbRestoreDevice.EditValue = ""
        Me.cmbRestoreDevice.Location = New System.Drawing.Point(16, 24)
        Me.cmbRestoreDevice.Name = "cmbRestoreDevice"
        Me.cmbRestoreDevice.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.cmbRestoreDevice.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRestoreDevice.Size = New System.Drawing.Size(304, 20)
        Me.cmbRestoreDevice.TabIndex = 14
        '
        'lblRestoreDrive
        '
        Me.lblRestoreDrive.AutoSize = True
        Me.lblRestoreDrive.Location = New System.Drawing.Point(16, 8)
        Me.lblRestoreDrive.Name = "lblRestoreDrive"
        Me.lblRestoreDrive.Size = New System.Drawing.Size(36, 13)
        Me.lblRestoreDrive.TabIndex = 11
        Me.lblRestoreDrive.Text = "Drive:"
        '
        'lblMediaFileDescription
        '
        Me.lblMediaFileDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblMediaFileDescription.Location = New System.Drawing.Point(16, 96)
        Me.lblMediaFileDescription.Name = "lblMediaFileDescription"
        Me.lblMediaFileDescription.Size = New System.Drawing.Size(250, 16)
        Me.lblMediaFileDescription.TabIndex = 13
        '
        'lblMediaFileName
        '
        Me.lblMediaFileName.BackColor = System.Drawing.Color.Transparent
        Me.lblMediaFileName.Location = New System.Drawing.Point(16, 120)
        Me.lblMediaFileName.Name = "lblMediaFileName"
        Me.lblMediaFileName.Size = New System.Drawing.Size(336, 16)
        Me.lblMediaFileName.TabIndex = 7
        '
        'lblMediaDateTime
        '
        Me.lblMediaDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblMediaDateTime.Location = New System.Drawing.Point(16, 144)
        Me.lblMediaDateTime.Name = "lblMediaDateTime"
        Me.lblMediaDateTime.Size = New System.Drawing.Size(250, 16)
        Me.lblMediaDateTime.TabIndex = 8
        '
        'lblDiskBackupFolder
        '
        Me.lblDiskBackupFolder.AutoSize = True
        Me.lblDiskBackupFolder.Location = New System.Drawing.Point(16, 48)
        Me.lblDiskBackupFolder.Name = "lblDiskBackupFolder"
        Me.lblDiskBackupFolder.Size = New System.Drawing.Size(78, 13)
        Me.lblDiskBackupFolder.TabIndex = 9
        Me.lblDiskBackupFolder.Text = "Backup Folder:"
        '
        'tpProcess
        '
        Me.tpProcess.Controls.Add(Me.lblVerifyMessage)
        Me.tpProcess.Controls.Add(Me.pBarProgress)
        Me.tpProcess.Controls.Add(Me.lblMessage)
        Me.tpProcess.Controls.Add(Me.picProcessImage)
        Me.tpProcess.Name = "tpProcess"
        Me.tpProcess.Size = New System.Drawing.Size(519, 281)
        Me.tpProcess.Text = "Process"
        '
        'lblVerifyMessage
        '
        Me.lblVerifyMessage.Location = New System.Drawing.Point(24, 192)
        Me.lblVerifyMessage.Name = "lblVerifyMessage"
        Me.lblVerifyMessage.Size = New System.Drawing.Size(256, 16)
        Me.lblVerifyMessage.TabIndex = 52
        '
        'pBarProgress
        '
        Me.pBarProgress.Location = New System.Drawing.Point(24, 128)
        Me.pBarProgress.Name = "pBarProgress"
        Me.pBarProgress.Properties.ShowTitle = True
        Me.pBarProgress.Size = New System.Drawing.Size(472, 20)
        Me.pBarProgress.TabIndex = 50
        Me.pBarProgress.TabStop = False
        Me.pBarProgress.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblMessage.Location = New System.Drawing.Point(24, 160)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(472, 16)
        Me.lblMessage.TabIndex = 2
        '
        'picProcessImage
        '
        Me.picProcessImage.Location = New System.Drawing.Point(119, 48)
        Me.picProcessImage.Name = "picProcessImage"
        Me.picProcessImage.Size = New System.Drawing.Size(280, 64)
        Me.picProcessImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picProcessImage.TabIndex = 0
        Me.picProcessImage.TabStop = False
        '
        'cmdBack
        '
        Me.cmdBack.Location = New System.Drawing.Point(272, 296)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(75, 25)
        Me.cmdBack.TabIndex = 1
        Me.cmdBack.Text = "&Back"
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(352, 296)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 25)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "&Next"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(432, 296)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'tmrMediaCheck
        '
        Me.tmrMediaCheck.Interval = 1000
        '
        'MCDBurner
        '
        Me.MCDBurner.Enabled = True
        Me.MCDBurner.Location = New System.Drawing.Point(19, 296)
        Me.MCDBurner.Name = "MCDBurner"
        Me.MCDBurner.OcxState = CType(resources.GetObject("MCDBurner.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MCDBurner.Size = New System.Drawing.Size(32, 32)
        Me.MCDBurner.TabIndex = 26
        Me.MCDBurner.Visible = False
        '
        'frmBackupRestore
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(528, 333)
        Me.Controls.Add(Me.MCDBurner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.tcBackupRestore)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.LookAndFeel.SkinName = "Money Twins"
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBackupRestore"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup/Restore Wizard"
        CType(Me.tcBackupRestore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcBackupRestore.ResumeLayout(False)
        Me.tpBackup.ResumeLayout(False)
        CType(Me.picBackup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnBackup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpManualBackup.ResumeLayout(False)
        CType(Me.rbtnBackupType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLocalBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLocalBackup.ResumeLayout(False)
        CType(Me.txtLocalBackupFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnFullIncremental.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBackupLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMediaBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMediaBackup.ResumeLayout(False)
        Me.pnlMediaBackup.PerformLayout()
        CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMediaBackupFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnDiskType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEraseType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxEraseDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBackupDevice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAutomaticBackup.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.txtSchBackupFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSchBackupLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.cmbIncrementalBackupSchedule.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFullBackupSchedule.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRestore.ResumeLayout(False)
        CType(Me.rbtnRestoreType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLocalRestore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLocalRestore.ResumeLayout(False)
        CType(Me.cmbBackupIncrements.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRestorePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMediaRestore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMediaRestore.ResumeLayout(False)
        Me.pnlMediaRestore.PerformLayout()
        CType(Me.cmbBackupFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRestoreDevice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpProcess.ResumeLayout(False)
        CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picProcessImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
