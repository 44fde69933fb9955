Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgForm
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
        Me.pnlConnection = New DevExpress.XtraEditors.PanelControl()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.lblConnMsg = New DevExpress.XtraEditors.LabelControl()
        Me.hleConnection = New DevExpress.XtraEditors.HyperLinkEdit()
        CType(Me.pnlConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConnection.SuspendLayout()
        CType(Me.hleConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlConnection
        '
        Me.pnlConnection.Controls.Add(Me.hleConnection)
        Me.pnlConnection.Controls.Add(Me.lblConnMsg)
        Me.pnlConnection.Controls.Add(Me.btnOk)
        Me.pnlConnection.Location = New System.Drawing.Point(2, 4)
        Me.pnlConnection.Name = "pnlConnection"
        Me.pnlConnection.Size = New System.Drawing.Size(535, 92)
        Me.pnlConnection.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(233, 53)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(74, 29)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        '
        'lblConnMsg
        '
        Me.lblConnMsg.Appearance.Options.UseTextOptions = True
        Me.lblConnMsg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblConnMsg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblConnMsg.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblConnMsg.Location = New System.Drawing.Point(5, 8)
        Me.lblConnMsg.Name = "lblConnMsg"
        Me.lblConnMsg.Size = New System.Drawing.Size(522, 13)
        Me.lblConnMsg.TabIndex = 1
        Me.lblConnMsg.Text = "LabelControl1"
        '
        'hleConnection
        '
        Me.hleConnection.EditValue = "Connection Troubleshooting"
        Me.hleConnection.Location = New System.Drawing.Point(379, 57)
        Me.hleConnection.Name = "hleConnection"
        Me.hleConnection.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hleConnection.Properties.Appearance.Options.UseBackColor = True
        Me.hleConnection.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hleConnection.Size = New System.Drawing.Size(148, 18)
        Me.hleConnection.TabIndex = 2
        '
        'frmMsgForm
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 99)
        Me.Controls.Add(Me.pnlConnection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMsgForm"
        Me.TopMost = True
        CType(Me.pnlConnection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConnection.ResumeLayout(False)
        CType(Me.hleConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlConnection As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblConnMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hleConnection As DevExpress.XtraEditors.HyperLinkEdit
End Class
End Namespace
