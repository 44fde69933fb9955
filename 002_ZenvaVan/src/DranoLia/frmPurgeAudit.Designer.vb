Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPurgeAudit
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dtpPurgeDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblPurge As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dtpPurgeDate = New DevExpress.XtraEditors.DateEdit
        Me.lblPurge = New System.Windows.Forms.Label
        Me.cmdPurge = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.dtpPurgeDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpPurgeDate
        '
        Me.dtpPurgeDate.EditValue = New Date(2006, 5, 31, 0, 0, 0, 0)
        Me.dtpPurgeDate.Location = New System.Drawing.Point(176, 8)
        Me.dtpPurgeDate.Name = "dtpPurgeDate"
        Me.dtpPurgeDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPurgeDate.Size = New System.Drawing.Size(74, 20)
        Me.dtpPurgeDate.TabIndex = 7
        '
        'lblPurge
        '
        Me.lblPurge.Location = New System.Drawing.Point(2, 12)
        Me.lblPurge.Name = "lblPurge"
        Me.lblPurge.Size = New System.Drawing.Size(176, 16)
        Me.lblPurge.TabIndex = 8
        Me.lblPurge.Text = "Purge audit log events older then "
        '
        'cmdPurge
        '
        Me.cmdPurge.Location = New System.Drawing.Point(128, 40)
        Me.cmdPurge.Name = "cmdPurge"
        Me.cmdPurge.Size = New System.Drawing.Size(56, 23)
        Me.cmdPurge.TabIndex = 9
        Me.cmdPurge.Text = "&Purge"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(192, 40)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(56, 23)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmPurgeAudit
        '
        Me.AcceptButton = Me.cmdPurge
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(256, 72)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdPurge)
        Me.Controls.Add(Me.dtpPurgeDate)
        Me.Controls.Add(Me.lblPurge)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmPurgeAudit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Audit Log Purge Options"
        CType(Me.dtpPurgeDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdPurge As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
