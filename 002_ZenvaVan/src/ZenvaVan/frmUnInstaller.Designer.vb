Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUninstaller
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblUninstallData = New DevExpress.XtraEditors.LabelControl
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.ceRemoveData = New DevExpress.XtraEditors.CheckEdit
        Me.rgUnistall = New DevExpress.XtraEditors.RadioGroup
        Me.tmrFalsh = New System.Windows.Forms.Timer(Me.components)
        Me.lblKeepDocsvault = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        CType(Me.ceRemoveData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgUnistall.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUninstallData
        '
        Me.lblUninstallData.Appearance.ForeColor = System.Drawing.Color.Red
        Me.lblUninstallData.Appearance.Options.UseForeColor = True
        Me.lblUninstallData.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblUninstallData.Location = New System.Drawing.Point(37, 125)
        Me.lblUninstallData.Name = "lblUninstallData"
        Me.lblUninstallData.Size = New System.Drawing.Size(337, 13)
        Me.lblUninstallData.TabIndex = 11
        Me.lblUninstallData.Text = "WARNING! All files and folders imported into Docsvault will be deleted."
        Me.lblUninstallData.Visible = False
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(380, 120)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(62, 21)
        Me.btnOk.TabIndex = 14
        Me.btnOk.Text = "OK"
        '
        'ceRemoveData
        '
        Me.ceRemoveData.Enabled = False
        Me.ceRemoveData.Location = New System.Drawing.Point(35, 101)
        Me.ceRemoveData.Name = "ceRemoveData"
        Me.ceRemoveData.Properties.Caption = "Remove all data imported into Docsvault too."
        Me.ceRemoveData.Size = New System.Drawing.Size(247, 18)
        Me.ceRemoveData.TabIndex = 13
        '
        'rgUnistall
        '
        Me.rgUnistall.EditValue = True
        Me.rgUnistall.Location = New System.Drawing.Point(10, 2)
        Me.rgUnistall.Name = "rgUnistall"
        Me.rgUnistall.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgUnistall.Properties.Appearance.Options.UseBackColor = True
        Me.rgUnistall.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgUnistall.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Keep Docsvault settings. "), New DevExpress.XtraEditors.Controls.RadioGroupItem(False, "Remove Docsvault settings. ")})
        Me.rgUnistall.Size = New System.Drawing.Size(286, 122)
        Me.rgUnistall.TabIndex = 12
        '
        'tmrFalsh
        '
        Me.tmrFalsh.Interval = 1000
        '
        'lblKeepDocsvault
        '
        Me.lblKeepDocsvault.Appearance.Options.UseTextOptions = True
        Me.lblKeepDocsvault.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblKeepDocsvault.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblKeepDocsvault.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblKeepDocsvault.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblKeepDocsvault.Location = New System.Drawing.Point(37, 44)
        Me.lblKeepDocsvault.Name = "lblKeepDocsvault"
        Me.lblKeepDocsvault.Size = New System.Drawing.Size(368, 36)
        Me.lblKeepDocsvault.TabIndex = 15
        Me.lblKeepDocsvault.Text = "This option is useful if you plan to re-install Docsvault in future and would lik" & _
            "e to keep the current docs and database settings."
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl1.Location = New System.Drawing.Point(3, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(188, 16)
        Me.LabelControl1.TabIndex = 16
        Me.LabelControl1.Text = "Docsvault Settings Removal Options:"
        '
        'frmUninstaller
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 147)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lblKeepDocsvault)
        Me.Controls.Add(Me.lblUninstallData)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.ceRemoveData)
        Me.Controls.Add(Me.rgUnistall)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUninstaller"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.ceRemoveData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgUnistall.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUninstallData As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ceRemoveData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rgUnistall As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents tmrFalsh As System.Windows.Forms.Timer
    Friend WithEvents lblKeepDocsvault As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
