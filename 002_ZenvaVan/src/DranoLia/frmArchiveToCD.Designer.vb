Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchiveToCD
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents picCDBurning As System.Windows.Forms.PictureBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmdBurn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tmrMediaCheck As System.Windows.Forms.Timer
    Friend WithEvents pnlExportProcess As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblMedia As System.Windows.Forms.Label
    Friend WithEvents pnlExportData As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cbxVerifyDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rbtnExportType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmbSpeed As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbxFinalizeDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbDevices As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pBarProgress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblVerifyMessage As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchiveToCD))
        Me.picCDBurning = New System.Windows.Forms.PictureBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.cmdBurn = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.tmrMediaCheck = New System.Windows.Forms.Timer(Me.components)
        Me.pnlExportProcess = New DevExpress.XtraEditors.PanelControl
        Me.lblVerifyMessage = New System.Windows.Forms.Label
        Me.pBarProgress = New DevExpress.XtraEditors.ProgressBarControl
        Me.lblMedia = New System.Windows.Forms.Label
        Me.pnlExportData = New DevExpress.XtraEditors.PanelControl
        Me.cbxVerifyDisk = New DevExpress.XtraEditors.CheckEdit
        Me.rbtnExportType = New DevExpress.XtraEditors.RadioGroup
        Me.cmbSpeed = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbxFinalizeDisk = New DevExpress.XtraEditors.CheckEdit
        Me.cmbDevices = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.MCDBurner = New AxMCDBXLib.AxMCDBControl
        CType(Me.picCDBurning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlExportProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExportProcess.SuspendLayout()
        CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlExportData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExportData.SuspendLayout()
        CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnExportType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDevices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picCDBurning
        '
        Me.picCDBurning.Image = CType(resources.GetObject("picCDBurning.Image"), System.Drawing.Image)
        Me.picCDBurning.Location = New System.Drawing.Point(8, 56)
        Me.picCDBurning.Name = "picCDBurning"
        Me.picCDBurning.Size = New System.Drawing.Size(72, 64)
        Me.picCDBurning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCDBurning.TabIndex = 43
        Me.picCDBurning.TabStop = False
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(8, 120)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(280, 16)
        Me.lblMessage.TabIndex = 35
        '
        'cmdBurn
        '
        Me.cmdBurn.Location = New System.Drawing.Point(256, 216)
        Me.cmdBurn.Name = "cmdBurn"
        Me.cmdBurn.Size = New System.Drawing.Size(75, 25)
        Me.cmdBurn.TabIndex = 25
        Me.cmdBurn.Text = "&Burn"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(336, 216)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 26
        Me.cmdCancel.Text = "&Cancel"
        '
        'tmrMediaCheck
        '
        Me.tmrMediaCheck.Interval = 1000
        '
        'pnlExportProcess
        '
        Me.pnlExportProcess.Controls.Add(Me.lblVerifyMessage)
        Me.pnlExportProcess.Controls.Add(Me.pBarProgress)
        Me.pnlExportProcess.Controls.Add(Me.picCDBurning)
        Me.pnlExportProcess.Controls.Add(Me.lblMessage)
        Me.pnlExportProcess.Location = New System.Drawing.Point(9, 8)
        Me.pnlExportProcess.Name = "pnlExportProcess"
        Me.pnlExportProcess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlExportProcess.Size = New System.Drawing.Size(408, 200)
        Me.pnlExportProcess.TabIndex = 49
        Me.pnlExportProcess.Text = "PanelControl1"
        '
        'lblVerifyMessage
        '
        Me.lblVerifyMessage.Location = New System.Drawing.Point(8, 144)
        Me.lblVerifyMessage.Name = "lblVerifyMessage"
        Me.lblVerifyMessage.Size = New System.Drawing.Size(280, 16)
        Me.lblVerifyMessage.TabIndex = 50
        '
        'pBarProgress
        '
        Me.pBarProgress.Location = New System.Drawing.Point(8, 80)
        Me.pBarProgress.Name = "pBarProgress"
        Me.pBarProgress.Properties.ShowTitle = True
        Me.pBarProgress.Size = New System.Drawing.Size(392, 20)
        Me.pBarProgress.TabIndex = 49
        Me.pBarProgress.TabStop = False
        Me.pBarProgress.Visible = False
        '
        'lblMedia
        '
        Me.lblMedia.BackColor = System.Drawing.Color.Transparent
        Me.lblMedia.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblMedia.ForeColor = System.Drawing.Color.Black
        Me.lblMedia.Location = New System.Drawing.Point(269, 83)
        Me.lblMedia.Name = "lblMedia"
        Me.lblMedia.Size = New System.Drawing.Size(120, 16)
        Me.lblMedia.TabIndex = 49
        '
        'pnlExportData
        '
        Me.pnlExportData.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlExportData.Appearance.Options.UseBackColor = True
        Me.pnlExportData.Controls.Add(Me.cbxVerifyDisk)
        Me.pnlExportData.Controls.Add(Me.rbtnExportType)
        Me.pnlExportData.Controls.Add(Me.lblMedia)
        Me.pnlExportData.Controls.Add(Me.cmbSpeed)
        Me.pnlExportData.Controls.Add(Me.cbxFinalizeDisk)
        Me.pnlExportData.Controls.Add(Me.cmbDevices)
        Me.pnlExportData.Controls.Add(Me.Label2)
        Me.pnlExportData.Controls.Add(Me.Label3)
        Me.pnlExportData.Controls.Add(Me.Label1)
        Me.pnlExportData.Location = New System.Drawing.Point(8, 8)
        Me.pnlExportData.Name = "pnlExportData"
        Me.pnlExportData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlExportData.Size = New System.Drawing.Size(408, 200)
        Me.pnlExportData.TabIndex = 50
        Me.pnlExportData.Text = "PanelControl1"
        '
        'cbxVerifyDisk
        '
        Me.cbxVerifyDisk.Location = New System.Drawing.Point(16, 164)
        Me.cbxVerifyDisk.Name = "cbxVerifyDisk"
        Me.cbxVerifyDisk.Properties.Caption = "Verify data after burning"
        Me.cbxVerifyDisk.Size = New System.Drawing.Size(176, 19)
        Me.cbxVerifyDisk.TabIndex = 54
        '
        'rbtnExportType
        '
        Me.rbtnExportType.Location = New System.Drawing.Point(20, 29)
        Me.rbtnExportType.Name = "rbtnExportType"
        Me.rbtnExportType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnExportType.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnExportType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnExportType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "CD"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "DVD")})
        Me.rbtnExportType.Size = New System.Drawing.Size(96, 23)
        Me.rbtnExportType.TabIndex = 52
        '
        'cmbSpeed
        '
        Me.cmbSpeed.EditValue = ""
        Me.cmbSpeed.Location = New System.Drawing.Point(20, 129)
        Me.cmbSpeed.Name = "cmbSpeed"
        Me.cmbSpeed.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSpeed.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSpeed.Size = New System.Drawing.Size(112, 20)
        Me.cmbSpeed.TabIndex = 48
        '
        'cbxFinalizeDisk
        '
        Me.cbxFinalizeDisk.Location = New System.Drawing.Point(16, 160)
        Me.cbxFinalizeDisk.Name = "cbxFinalizeDisk"
        Me.cbxFinalizeDisk.Properties.Caption = "Finalize disk (No further writing to the disk will be possible)"
        Me.cbxFinalizeDisk.Size = New System.Drawing.Size(304, 19)
        Me.cbxFinalizeDisk.TabIndex = 47
        Me.cbxFinalizeDisk.Visible = False
        '
        'cmbDevices
        '
        Me.cmbDevices.EditValue = ""
        Me.cmbDevices.Location = New System.Drawing.Point(20, 82)
        Me.cmbDevices.Name = "cmbDevices"
        Me.cmbDevices.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDevices.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDevices.Size = New System.Drawing.Size(236, 20)
        Me.cmbDevices.TabIndex = 46
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 51
        Me.Label2.Tag = ""
        Me.Label2.Text = "Write Speed:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(16, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 16)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Media Type:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(16, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Select Device:"
        '
        'MCDBurner
        '
        Me.MCDBurner.Enabled = True
        Me.MCDBurner.Location = New System.Drawing.Point(17, 209)
        Me.MCDBurner.Name = "MCDBurner"
        Me.MCDBurner.OcxState = CType(resources.GetObject("MCDBurner.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MCDBurner.Size = New System.Drawing.Size(32, 32)
        Me.MCDBurner.TabIndex = 51
        Me.MCDBurner.Visible = False
        '
        'frmArchiveToCD
        '
        Me.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(426, 247)
        Me.Controls.Add(Me.MCDBurner)
        Me.Controls.Add(Me.cmdBurn)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pnlExportData)
        Me.Controls.Add(Me.pnlExportProcess)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArchiveToCD"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picCDBurning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlExportProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExportProcess.ResumeLayout(False)
        CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlExportData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExportData.ResumeLayout(False)
        CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnExportType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDevices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MCDBurner As AxMCDBXLib.AxMCDBControl
End Class
End Namespace
