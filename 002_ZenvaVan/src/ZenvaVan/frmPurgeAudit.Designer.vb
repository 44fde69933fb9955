Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPurgeAudit
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dtpPurgeDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblPurge As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdPurge As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dtpPurgeDate = New DevExpress.XtraEditors.DateEdit()
        Me.lblPurge = New DevExpress.XtraEditors.LabelControl()
        Me.cmdPurge = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.dtpPurgeDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPurgeDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtpPurgeDate
        '
        Me.dtpPurgeDate.EditValue = New Date(2006, 5, 31, 0, 0, 0, 0)
        Me.dtpPurgeDate.Location = New System.Drawing.Point(172, 10)
        Me.dtpPurgeDate.Name = "dtpPurgeDate"
        Me.dtpPurgeDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPurgeDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpPurgeDate.Size = New System.Drawing.Size(81, 20)
        Me.dtpPurgeDate.TabIndex = 7
        '
        'lblPurge
        '
        Me.lblPurge.Location = New System.Drawing.Point(7, 13)
        Me.lblPurge.Name = "lblPurge"
        Me.lblPurge.Size = New System.Drawing.Size(163, 13)
        Me.lblPurge.TabIndex = 8
        Me.lblPurge.Text = "Purge audit log events older than "
        '
        'cmdPurge
        '
        Me.cmdPurge.Location = New System.Drawing.Point(133, 41)
        Me.cmdPurge.Name = "cmdPurge"
        Me.cmdPurge.Size = New System.Drawing.Size(56, 21)
        Me.cmdPurge.TabIndex = 9
        Me.cmdPurge.Text = "&Purge"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(197, 41)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(56, 21)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.cmdPurge)
        Me.PanelControl1.Controls.Add(Me.dtpPurgeDate)
        Me.PanelControl1.Controls.Add(Me.lblPurge)
        Me.PanelControl1.Controls.Add(Me.cmdCancel)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(8, 8)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(262, 67)
        Me.PanelControl1.TabIndex = 10
        '
        'frmPurgeAudit
        '
        Me.AcceptButton = Me.cmdPurge
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(278, 83)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmPurgeAudit"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Audit Log Purge Options"
        CType(Me.dtpPurgeDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPurgeDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
