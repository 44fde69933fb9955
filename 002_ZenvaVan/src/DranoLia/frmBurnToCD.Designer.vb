Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBurnToCD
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

    Friend WithEvents tmrMediaCheck As System.Windows.Forms.Timer
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdBurn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gbDiskSize As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblSelectedSpace As System.Windows.Forms.Label
    Friend WithEvents lblUsedSpace As System.Windows.Forms.Label
    Friend WithEvents lblExceedSize As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents lblUsed As System.Windows.Forms.Label
    Friend WithEvents picCDBurning As System.Windows.Forms.PictureBox
    Friend WithEvents lblMedia As System.Windows.Forms.Label
    Friend WithEvents cmbSpeed As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbxFinalizeDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbDevices As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MCDBurner As AxMCDBXLib.AxMCDBControl
    Friend WithEvents cbxVerifyDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pBarProgress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblVerifyMessage As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBurnToCD))
        Me.tmrMediaCheck = New System.Windows.Forms.Timer(Me.components)
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.MCDBurner = New AxMCDBXLib.AxMCDBControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.gbDiskSize = New DevExpress.XtraEditors.GroupControl
        Me.lblSelectedSpace = New System.Windows.Forms.Label
        Me.lblUsedSpace = New System.Windows.Forms.Label
        Me.lblExceedSize = New System.Windows.Forms.Label
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblVerifyMessage = New System.Windows.Forms.Label
        Me.pBarProgress = New DevExpress.XtraEditors.ProgressBarControl
        Me.cbxVerifyDisk = New DevExpress.XtraEditors.CheckEdit
        Me.lblSize = New System.Windows.Forms.Label
        Me.lblSelected = New System.Windows.Forms.Label
        Me.lblUsed = New System.Windows.Forms.Label
        Me.lblMedia = New System.Windows.Forms.Label
        Me.cmbSpeed = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbxFinalizeDisk = New DevExpress.XtraEditors.CheckEdit
        Me.cmbDevices = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.picCDBurning = New System.Windows.Forms.PictureBox
        Me.cmdBurn = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.gbDiskSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDiskSize.SuspendLayout()
        CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDevices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrMediaCheck
        '
        Me.tmrMediaCheck.Enabled = True
        Me.tmrMediaCheck.Interval = 2000
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.MCDBurner)
        Me.GroupControl1.Controls.Add(Me.GroupControl2)
        Me.GroupControl1.Controls.Add(Me.cmdBurn)
        Me.GroupControl1.Controls.Add(Me.cmdCancel)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(448, 231)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        '
        'MCDBurner
        '
        Me.MCDBurner.ContainingControl = Me
        Me.MCDBurner.Enabled = True
        Me.MCDBurner.Location = New System.Drawing.Point(8, 216)
        Me.MCDBurner.Name = "MCDBurner"
        Me.MCDBurner.OcxState = CType(resources.GetObject("MCDBurner.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MCDBurner.Size = New System.Drawing.Size(32, 32)
        Me.MCDBurner.TabIndex = 25
        Me.MCDBurner.Visible = False
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.gbDiskSize)
        Me.GroupControl2.Controls.Add(Me.lblMessage)
        Me.GroupControl2.Controls.Add(Me.lblVerifyMessage)
        Me.GroupControl2.Controls.Add(Me.pBarProgress)
        Me.GroupControl2.Controls.Add(Me.cbxVerifyDisk)
        Me.GroupControl2.Controls.Add(Me.lblSize)
        Me.GroupControl2.Controls.Add(Me.lblSelected)
        Me.GroupControl2.Controls.Add(Me.lblUsed)
        Me.GroupControl2.Controls.Add(Me.lblMedia)
        Me.GroupControl2.Controls.Add(Me.cmbSpeed)
        Me.GroupControl2.Controls.Add(Me.cbxFinalizeDisk)
        Me.GroupControl2.Controls.Add(Me.cmbDevices)
        Me.GroupControl2.Controls.Add(Me.Label1)
        Me.GroupControl2.Controls.Add(Me.Label2)
        Me.GroupControl2.Controls.Add(Me.picCDBurning)
        Me.GroupControl2.Location = New System.Drawing.Point(8, 8)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(432, 184)
        Me.GroupControl2.TabIndex = 23
        Me.GroupControl2.Text = "GroupControl2"
        '
        'gbDiskSize
        '
        Me.gbDiskSize.Appearance.BackColor = System.Drawing.Color.Silver
        Me.gbDiskSize.Appearance.BorderColor = System.Drawing.Color.DimGray
        Me.gbDiskSize.Appearance.Options.UseBackColor = True
        Me.gbDiskSize.Appearance.Options.UseBorderColor = True
        Me.gbDiskSize.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbDiskSize.Controls.Add(Me.lblSelectedSpace)
        Me.gbDiskSize.Controls.Add(Me.lblUsedSpace)
        Me.gbDiskSize.Controls.Add(Me.lblExceedSize)
        Me.gbDiskSize.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.gbDiskSize.Location = New System.Drawing.Point(7, 136)
        Me.gbDiskSize.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbDiskSize.Name = "gbDiskSize"
        Me.gbDiskSize.ShowCaption = False
        Me.gbDiskSize.Size = New System.Drawing.Size(416, 20)
        Me.gbDiskSize.TabIndex = 39
        '
        'lblSelectedSpace
        '
        Me.lblSelectedSpace.BackColor = System.Drawing.Color.Yellow
        Me.lblSelectedSpace.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSelectedSpace.Location = New System.Drawing.Point(146, 2)
        Me.lblSelectedSpace.Name = "lblSelectedSpace"
        Me.lblSelectedSpace.Size = New System.Drawing.Size(104, 16)
        Me.lblSelectedSpace.TabIndex = 12
        Me.lblSelectedSpace.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUsedSpace
        '
        Me.lblUsedSpace.BackColor = System.Drawing.Color.Blue
        Me.lblUsedSpace.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUsedSpace.Location = New System.Drawing.Point(2, 2)
        Me.lblUsedSpace.Name = "lblUsedSpace"
        Me.lblUsedSpace.Size = New System.Drawing.Size(144, 16)
        Me.lblUsedSpace.TabIndex = 11
        Me.lblUsedSpace.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExceedSize
        '
        Me.lblExceedSize.BackColor = System.Drawing.Color.Red
        Me.lblExceedSize.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblExceedSize.Location = New System.Drawing.Point(402, 2)
        Me.lblExceedSize.Name = "lblExceedSize"
        Me.lblExceedSize.Size = New System.Drawing.Size(12, 16)
        Me.lblExceedSize.TabIndex = 13
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(8, 144)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(320, 16)
        Me.lblMessage.TabIndex = 35
        '
        'lblVerifyMessage
        '
        Me.lblVerifyMessage.Location = New System.Drawing.Point(8, 160)
        Me.lblVerifyMessage.Name = "lblVerifyMessage"
        Me.lblVerifyMessage.Size = New System.Drawing.Size(248, 16)
        Me.lblVerifyMessage.TabIndex = 49
        '
        'pBarProgress
        '
        Me.pBarProgress.Location = New System.Drawing.Point(8, 112)
        Me.pBarProgress.Name = "pBarProgress"
        Me.pBarProgress.Properties.ShowTitle = True
        Me.pBarProgress.Size = New System.Drawing.Size(416, 20)
        Me.pBarProgress.TabIndex = 48
        Me.pBarProgress.TabStop = False
        Me.pBarProgress.Visible = False
        '
        'cbxVerifyDisk
        '
        Me.cbxVerifyDisk.Location = New System.Drawing.Point(9, 72)
        Me.cbxVerifyDisk.Name = "cbxVerifyDisk"
        Me.cbxVerifyDisk.Properties.Caption = "Verify data after burning"
        Me.cbxVerifyDisk.Size = New System.Drawing.Size(303, 19)
        Me.cbxVerifyDisk.TabIndex = 47
        '
        'lblSize
        '
        Me.lblSize.Location = New System.Drawing.Point(296, 120)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(120, 16)
        Me.lblSize.TabIndex = 46
        Me.lblSize.Text = "Total Size:"
        '
        'lblSelected
        '
        Me.lblSelected.Location = New System.Drawing.Point(120, 120)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(112, 16)
        Me.lblSelected.TabIndex = 45
        Me.lblSelected.Text = "Selected:"
        '
        'lblUsed
        '
        Me.lblUsed.Location = New System.Drawing.Point(12, 120)
        Me.lblUsed.Name = "lblUsed"
        Me.lblUsed.Size = New System.Drawing.Size(100, 16)
        Me.lblUsed.TabIndex = 44
        Me.lblUsed.Tag = ""
        Me.lblUsed.Text = "Used:"
        '
        'lblMedia
        '
        Me.lblMedia.Location = New System.Drawing.Point(305, 10)
        Me.lblMedia.Name = "lblMedia"
        Me.lblMedia.Size = New System.Drawing.Size(120, 16)
        Me.lblMedia.TabIndex = 38
        '
        'cmbSpeed
        '
        Me.cmbSpeed.EditValue = ""
        Me.cmbSpeed.Location = New System.Drawing.Point(84, 40)
        Me.cmbSpeed.Name = "cmbSpeed"
        Me.cmbSpeed.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSpeed.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSpeed.Size = New System.Drawing.Size(112, 20)
        Me.cmbSpeed.TabIndex = 37
        '
        'cbxFinalizeDisk
        '
        Me.cbxFinalizeDisk.Location = New System.Drawing.Point(9, 72)
        Me.cbxFinalizeDisk.Name = "cbxFinalizeDisk"
        Me.cbxFinalizeDisk.Properties.Caption = "Finalize disk (No further writing to the disk will be possible)"
        Me.cbxFinalizeDisk.Size = New System.Drawing.Size(304, 19)
        Me.cbxFinalizeDisk.TabIndex = 36
        Me.cbxFinalizeDisk.Visible = False
        '
        'cmbDevices
        '
        Me.cmbDevices.EditValue = ""
        Me.cmbDevices.Location = New System.Drawing.Point(84, 8)
        Me.cmbDevices.Name = "cmbDevices"
        Me.cmbDevices.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDevices.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbDevices.Size = New System.Drawing.Size(216, 20)
        Me.cmbDevices.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Select Device:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Tag = ""
        Me.Label2.Text = "Write Speed:"
        '
        'picCDBurning
        '
        Me.picCDBurning.Image = CType(resources.GetObject("picCDBurning.Image"), System.Drawing.Image)
        Me.picCDBurning.Location = New System.Drawing.Point(9, 104)
        Me.picCDBurning.Name = "picCDBurning"
        Me.picCDBurning.Size = New System.Drawing.Size(72, 64)
        Me.picCDBurning.TabIndex = 43
        Me.picCDBurning.TabStop = False
        Me.picCDBurning.Visible = False
        '
        'cmdBurn
        '
        Me.cmdBurn.Location = New System.Drawing.Point(280, 200)
        Me.cmdBurn.Name = "cmdBurn"
        Me.cmdBurn.Size = New System.Drawing.Size(75, 25)
        Me.cmdBurn.TabIndex = 21
        Me.cmdBurn.Text = "&Burn"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(360, 200)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmBurnToCD
        '
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(448, 231)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBurnToCD"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CD Burning"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.gbDiskSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDiskSize.ResumeLayout(False)
        CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDevices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
