Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLconnect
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
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl
        Me.lblServer = New DevExpress.XtraEditors.LabelControl
        Me.txtSQLServer = New DevExpress.XtraEditors.TextEdit
        Me.chkRemSQL = New DevExpress.XtraEditors.CheckEdit
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.hleConnection = New DevExpress.XtraEditors.HyperLinkEdit
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.txtSQLServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemSQL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.hleConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblTitle.Location = New System.Drawing.Point(9, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(369, 39)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Melranex cannot connect to the specified SQL Server hosting the Melranex databa" & _
            "se. Please make sure the following SQL Server is reachable from this computer or" & _
            " change the server name if necessary."
        '
        'lblServer
        '
        Me.lblServer.Appearance.Options.UseTextOptions = True
        Me.lblServer.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblServer.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblServer.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblServer.Location = New System.Drawing.Point(9, 62)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(67, 13)
        Me.lblServer.TabIndex = 1
        Me.lblServer.Text = "SQL Server:"
        '
        'txtSQLServer
        '
        Me.txtSQLServer.Location = New System.Drawing.Point(72, 59)
        Me.txtSQLServer.Name = "txtSQLServer"
        Me.txtSQLServer.Size = New System.Drawing.Size(176, 20)
        Me.txtSQLServer.TabIndex = 1
        '
        'chkRemSQL
        '
        Me.chkRemSQL.Location = New System.Drawing.Point(70, 85)
        Me.chkRemSQL.Name = "chkRemSQL"
        Me.chkRemSQL.Properties.Caption = "Change and always use the above SQL server name"
        Me.chkRemSQL.Size = New System.Drawing.Size(284, 18)
        Me.chkRemSQL.TabIndex = 0
        Me.chkRemSQL.Visible = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.chkRemSQL)
        Me.PanelControl1.Controls.Add(Me.lblTitle)
        Me.PanelControl1.Controls.Add(Me.txtSQLServer)
        Me.PanelControl1.Controls.Add(Me.lblServer)
        Me.PanelControl1.Location = New System.Drawing.Point(7, 9)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(383, 119)
        Me.PanelControl1.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(234, 134)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        '
        'hleConnection
        '
        Me.hleConnection.EditValue = "Connection Troubleshooting"
        Me.hleConnection.Location = New System.Drawing.Point(7, 132)
        Me.hleConnection.Name = "hleConnection"
        Me.hleConnection.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hleConnection.Properties.Appearance.Options.UseBackColor = True
        Me.hleConnection.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hleConnection.Properties.StartKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Space)
        Me.hleConnection.Size = New System.Drawing.Size(148, 18)
        Me.hleConnection.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(317, 134)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'frmSQLconnect
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(398, 162)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.hleConnection)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLconnect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSQLconnect"
        Me.TopMost = True
        CType(Me.txtSQLServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemSQL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.hleConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSQLServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkRemSQL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hleConnection As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
