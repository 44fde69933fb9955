Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfReorder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfReorder))
        Me.Worker = New System.ComponentModel.BackgroundWorker()
        Me.btnok = New DevExpress.XtraEditors.SimpleButton()
        Me.btnApply = New DevExpress.XtraEditors.SimpleButton()
        Me.pbxFrom = New DevExpress.XtraEditors.PictureEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.spnto = New DevExpress.XtraEditors.SpinEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.spnFrom = New DevExpress.XtraEditors.SpinEdit()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.hylPrev = New DevExpress.XtraEditors.HyperLinkEdit()
        CType(Me.pbxFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.hylPrev.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Worker
        '
        Me.Worker.WorkerReportsProgress = True
        '
        'btnok
        '
        Me.btnok.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnok.Location = New System.Drawing.Point(261, 126)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(60, 23)
        Me.btnok.TabIndex = 2
        Me.btnok.Text = "&OK"
        '
        'btnApply
        '
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(195, 126)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(60, 23)
        Me.btnApply.TabIndex = 1
        Me.btnApply.Text = "&Apply"
        '
        'pbxFrom
        '
        Me.pbxFrom.Location = New System.Drawing.Point(217, 4)
        Me.pbxFrom.Name = "pbxFrom"
        Me.pbxFrom.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbxFrom.Properties.Appearance.Options.UseBackColor = True
        Me.pbxFrom.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pbxFrom.Properties.NullText = " "
        Me.pbxFrom.Properties.ReadOnly = True
        Me.pbxFrom.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.pbxFrom.Size = New System.Drawing.Size(95, 110)
        Me.pbxFrom.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "To Position:"
        '
        'spnto
        '
        Me.spnto.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnto.Location = New System.Drawing.Point(86, 74)
        Me.spnto.Name = "spnto"
        Me.spnto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnto.Properties.IsFloatValue = False
        Me.spnto.Properties.Mask.EditMask = "N00"
        Me.spnto.Size = New System.Drawing.Size(50, 20)
        Me.spnto.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Move Page #"
        '
        'spnFrom
        '
        Me.spnFrom.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spnFrom.Location = New System.Drawing.Point(86, 23)
        Me.spnFrom.Name = "spnFrom"
        Me.spnFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnFrom.Properties.IsFloatValue = False
        Me.spnFrom.Properties.Mask.EditMask = "N00"
        Me.spnFrom.Size = New System.Drawing.Size(50, 20)
        Me.spnFrom.TabIndex = 1
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.hylPrev)
        Me.PanelControl2.Controls.Add(Me.pbxFrom)
        Me.PanelControl2.Controls.Add(Me.Label3)
        Me.PanelControl2.Controls.Add(Me.spnto)
        Me.PanelControl2.Controls.Add(Me.Label2)
        Me.PanelControl2.Controls.Add(Me.spnFrom)
        Me.PanelControl2.Location = New System.Drawing.Point(4, 5)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(317, 118)
        Me.PanelControl2.TabIndex = 0
        Me.PanelControl2.Text = "PanelControl2"
        '
        'hylPrev
        '
        Me.hylPrev.EditValue = "Preview"
        Me.hylPrev.Location = New System.Drawing.Point(157, 23)
        Me.hylPrev.Name = "hylPrev"
        Me.hylPrev.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hylPrev.Properties.Appearance.Options.UseBackColor = True
        Me.hylPrev.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hylPrev.Size = New System.Drawing.Size(54, 18)
        Me.hylPrev.TabIndex = 6
        '
        'frmPdfReorder
        '
        Me.AcceptButton = Me.btnok
        Me.AutoScroll = True
        Me.CancelButton = Me.btnok
        Me.ClientSize = New System.Drawing.Size(325, 152)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfReorder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Re-Order"
        Me.TopMost = True
        CType(Me.pbxFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.hylPrev.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Worker As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pbxFrom As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents spnto As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents spnFrom As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents hylPrev As DevExpress.XtraEditors.HyperLinkEdit
End Class
End Namespace
