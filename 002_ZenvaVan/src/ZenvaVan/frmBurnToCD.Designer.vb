Namespace ZenvaVan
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
    Friend WithEvents tmrMediaCheck As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBurnToCD))
        Me.tmrMediaCheck = New System.Windows.Forms.Timer(Me.components)
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.MCDBurner = New AxMCDBXLib.AxMCDBControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.gbDiskSize = New DevExpress.XtraEditors.GroupControl
        Me.lblSelectedSpace = New DevExpress.XtraEditors.LabelControl
        Me.lblUsedSpace = New DevExpress.XtraEditors.LabelControl
        Me.lblExceedSize = New DevExpress.XtraEditors.LabelControl
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl
        Me.lblVerifyMessage = New DevExpress.XtraEditors.LabelControl
        Me.pBarProgress = New DevExpress.XtraEditors.ProgressBarControl
        Me.cbxVerifyDisk = New DevExpress.XtraEditors.CheckEdit
        Me.lblSize = New DevExpress.XtraEditors.LabelControl
        Me.lblSelected = New DevExpress.XtraEditors.LabelControl
        Me.lblUsed = New DevExpress.XtraEditors.LabelControl
        Me.lblMedia = New DevExpress.XtraEditors.LabelControl
        Me.cmbSpeed = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbxFinalizeDisk = New DevExpress.XtraEditors.CheckEdit
        Me.cmbDevices = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.Label2 = New DevExpress.XtraEditors.LabelControl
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
        CType(Me.picCDBurning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrMediaCheck
        '
        Me.tmrMediaCheck.Enabled = True
        Me.tmrMediaCheck.Interval = 15000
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
        Me.GroupControl1.Size = New System.Drawing.Size(448, 225)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GroupControl1"
        '
        'MCDBurner
        '
        Me.MCDBurner.Enabled = True
        Me.MCDBurner.Location = New System.Drawing.Point(8, 195)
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
        Me.lblSelectedSpace.Appearance.BackColor = System.Drawing.Color.Yellow
        Me.lblSelectedSpace.Appearance.Options.UseBackColor = True
        Me.lblSelectedSpace.Appearance.Options.UseTextOptions = True
        Me.lblSelectedSpace.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblSelectedSpace.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblSelectedSpace.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSelectedSpace.Location = New System.Drawing.Point(2, 2)
        Me.lblSelectedSpace.Name = "lblSelectedSpace"
        Me.lblSelectedSpace.Size = New System.Drawing.Size(0, 16)
        Me.lblSelectedSpace.TabIndex = 12
        '
        'lblUsedSpace
        '
        Me.lblUsedSpace.Appearance.BackColor = System.Drawing.Color.Blue
        Me.lblUsedSpace.Appearance.Options.UseBackColor = True
        Me.lblUsedSpace.Appearance.Options.UseTextOptions = True
        Me.lblUsedSpace.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblUsedSpace.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblUsedSpace.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUsedSpace.Location = New System.Drawing.Point(2, 2)
        Me.lblUsedSpace.Name = "lblUsedSpace"
        Me.lblUsedSpace.Size = New System.Drawing.Size(0, 16)
        Me.lblUsedSpace.TabIndex = 11
        '
        'lblExceedSize
        '
        Me.lblExceedSize.Appearance.BackColor = System.Drawing.Color.Red
        Me.lblExceedSize.Appearance.Options.UseBackColor = True
        Me.lblExceedSize.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblExceedSize.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblExceedSize.Location = New System.Drawing.Point(414, 2)
        Me.lblExceedSize.Name = "lblExceedSize"
        Me.lblExceedSize.Size = New System.Drawing.Size(0, 16)
        Me.lblExceedSize.TabIndex = 13
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(8, 144)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(0, 13)
        Me.lblMessage.TabIndex = 35
        '
        'lblVerifyMessage
        '
        Me.lblVerifyMessage.Location = New System.Drawing.Point(8, 160)
        Me.lblVerifyMessage.Name = "lblVerifyMessage"
        Me.lblVerifyMessage.Size = New System.Drawing.Size(0, 13)
        Me.lblVerifyMessage.TabIndex = 49
        '
        'pBarProgress
        '
        Me.pBarProgress.Location = New System.Drawing.Point(8, 112)
        Me.pBarProgress.Name = "pBarProgress"
        Me.pBarProgress.Properties.ShowTitle = True
        Me.pBarProgress.Size = New System.Drawing.Size(416, 20)
        Me.pBarProgress.TabIndex = 48
        Me.pBarProgress.Visible = False
        '
        'cbxVerifyDisk
        '
        Me.cbxVerifyDisk.Location = New System.Drawing.Point(9, 72)
        Me.cbxVerifyDisk.Name = "cbxVerifyDisk"
        Me.cbxVerifyDisk.Properties.Caption = "Verify data after burning"
        Me.cbxVerifyDisk.Size = New System.Drawing.Size(303, 18)
        Me.cbxVerifyDisk.TabIndex = 47
        '
        'lblSize
        '
        Me.lblSize.Location = New System.Drawing.Point(296, 120)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(50, 13)
        Me.lblSize.TabIndex = 46
        Me.lblSize.Text = "Total Size:"
        '
        'lblSelected
        '
        Me.lblSelected.Location = New System.Drawing.Point(120, 120)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(45, 13)
        Me.lblSelected.TabIndex = 45
        Me.lblSelected.Text = "Selected:"
        '
        'lblUsed
        '
        Me.lblUsed.Location = New System.Drawing.Point(12, 120)
        Me.lblUsed.Name = "lblUsed"
        Me.lblUsed.Size = New System.Drawing.Size(28, 13)
        Me.lblUsed.TabIndex = 44
        Me.lblUsed.Tag = ""
        Me.lblUsed.Text = "Used:"
        '
        'lblMedia
        '
        Me.lblMedia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblMedia.Appearance.Options.UseBackColor = True
        Me.lblMedia.Location = New System.Drawing.Point(305, 10)
        Me.lblMedia.Name = "lblMedia"
        Me.lblMedia.Size = New System.Drawing.Size(0, 13)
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
        Me.cbxFinalizeDisk.Size = New System.Drawing.Size(304, 18)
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
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Select Device:"
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(14, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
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
        Me.cmdBurn.Location = New System.Drawing.Point(287, 198)
        Me.cmdBurn.Name = "cmdBurn"
        Me.cmdBurn.Size = New System.Drawing.Size(73, 21)
        Me.cmdBurn.TabIndex = 21
        Me.cmdBurn.Text = "&Burn"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(367, 198)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "&Cancel"
        '
        'Appearance
        '
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        '
        'frmBurnToCD
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(448, 225)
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
        Me.GroupControl2.PerformLayout()
        CType(Me.gbDiskSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDiskSize.ResumeLayout(False)
        CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDevices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCDBurning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdBurn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gbDiskSize As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblSelectedSpace As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUsedSpace As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblExceedSize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSelected As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUsed As DevExpress.XtraEditors.LabelControl
    Friend WithEvents picCDBurning As System.Windows.Forms.PictureBox
    Friend WithEvents lblMedia As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbSpeed As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbxFinalizeDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbDevices As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MCDBurner As AxMCDBXLib.AxMCDBControl
    Friend WithEvents cbxVerifyDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pBarProgress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblVerifyMessage As DevExpress.XtraEditors.LabelControl


End Class
End Namespace
