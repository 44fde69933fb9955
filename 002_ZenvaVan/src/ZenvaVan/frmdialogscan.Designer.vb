Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmdialogscan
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
        Me.btnScanMore = New DevExpress.XtraEditors.SimpleButton
        Me.btnScanReverse = New DevExpress.XtraEditors.SimpleButton
        Me.btnDoneScan = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.Label2 = New DevExpress.XtraEditors.LabelControl
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnScanMore
        '
        Me.btnScanMore.Location = New System.Drawing.Point(5, 59)
        Me.btnScanMore.Name = "btnScanMore"
        Me.btnScanMore.Size = New System.Drawing.Size(100, 21)
        Me.btnScanMore.TabIndex = 1
        Me.btnScanMore.Text = "Scan more pages"
        '
        'btnScanReverse
        '
        Me.btnScanReverse.Location = New System.Drawing.Point(116, 59)
        Me.btnScanReverse.Name = "btnScanReverse"
        Me.btnScanReverse.Size = New System.Drawing.Size(100, 21)
        Me.btnScanReverse.TabIndex = 2
        Me.btnScanReverse.Text = "Scan reverse side"
        '
        'btnDoneScan
        '
        Me.btnDoneScan.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDoneScan.Location = New System.Drawing.Point(227, 59)
        Me.btnDoneScan.Name = "btnDoneScan"
        Me.btnDoneScan.Size = New System.Drawing.Size(100, 21)
        Me.btnDoneScan.TabIndex = 0
        Me.btnDoneScan.Text = "Done scanning"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.Label2)
        Me.PanelControl1.Controls.Add(Me.Label1)
        Me.PanelControl1.Location = New System.Drawing.Point(5, 6)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(322, 46)
        Me.PanelControl1.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(96, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "What would you like to do?"
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(61, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(219, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "All pages on the scanner have been scanned."
        '
        'frmdialogscan
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnDoneScan
        Me.ClientSize = New System.Drawing.Size(332, 84)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnDoneScan)
        Me.Controls.Add(Me.btnScanReverse)
        Me.Controls.Add(Me.btnScanMore)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmdialogscan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Melranex-Scan Action Report"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnScanMore As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnScanReverse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDoneScan As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
