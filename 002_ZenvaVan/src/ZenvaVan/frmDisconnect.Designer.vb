Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisconnect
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
    Friend WithEvents btnRetry As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkServer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSerName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpFrmDiss As DevExpress.XtraEditors.GroupControl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRetry = New DevExpress.XtraEditors.SimpleButton
        Me.chkServer = New DevExpress.XtraEditors.CheckEdit
        Me.lblMsg = New DevExpress.XtraEditors.LabelControl
        Me.txtSerName = New DevExpress.XtraEditors.TextEdit
        Me.lblServerName = New DevExpress.XtraEditors.LabelControl
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.grpFrmDiss = New DevExpress.XtraEditors.GroupControl
        CType(Me.chkServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFrmDiss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFrmDiss.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRetry
        '
        Me.btnRetry.Location = New System.Drawing.Point(12, 133)
        Me.btnRetry.Name = "btnRetry"
        Me.btnRetry.Size = New System.Drawing.Size(73, 21)
        Me.btnRetry.TabIndex = 0
        Me.btnRetry.Text = "Relogin"
        Me.btnRetry.Visible = False
        '
        'chkServer
        '
        Me.chkServer.Location = New System.Drawing.Point(3, 181)
        Me.chkServer.Name = "chkServer"
        Me.chkServer.Properties.Caption = "Enter the server name"
        Me.chkServer.Size = New System.Drawing.Size(144, 19)
        Me.chkServer.TabIndex = 2
        Me.chkServer.Visible = False
        '
        'lblMsg
        '
        Me.lblMsg.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblMsg.Location = New System.Drawing.Point(5, 25)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(333, 40)
        Me.lblMsg.TabIndex = 3
        Me.lblMsg.Text = "Melranex Professional lost connectivity with its background services " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and cannot proceed. P" & _
            "lease make sure that all Melranex services" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "are running properly and then restart the " & _
            "software."
        '
        'txtSerName
        '
        Me.txtSerName.Location = New System.Drawing.Point(77, 157)
        Me.txtSerName.Name = "txtSerName"
        Me.txtSerName.Size = New System.Drawing.Size(258, 20)
        Me.txtSerName.TabIndex = 4
        Me.txtSerName.Visible = False
        '
        'lblServerName
        '
        Me.lblServerName.Location = New System.Drawing.Point(5, 160)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(66, 13)
        Me.lblServerName.TabIndex = 5
        Me.lblServerName.Text = "Server Name:"
        Me.lblServerName.Visible = False
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(262, 183)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        Me.btnOk.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(132, 77)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "OK"
        '
        'grpFrmDiss
        '
        Me.grpFrmDiss.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpFrmDiss.AppearanceCaption.Options.UseFont = True
        Me.grpFrmDiss.Controls.Add(Me.lblMsg)
        Me.grpFrmDiss.Controls.Add(Me.btnCancel)
        Me.grpFrmDiss.Location = New System.Drawing.Point(5, 6)
        Me.grpFrmDiss.Name = "grpFrmDiss"
        Me.grpFrmDiss.Size = New System.Drawing.Size(343, 103)
        Me.grpFrmDiss.TabIndex = 7
        Me.grpFrmDiss.Text = "Disconnected"
        '
        'frmDisconnect
        '
        Me.AcceptButton = Me.btnRetry
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(354, 116)
        Me.Controls.Add(Me.chkServer)
        Me.Controls.Add(Me.btnRetry)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblServerName)
        Me.Controls.Add(Me.txtSerName)
        Me.Controls.Add(Me.grpFrmDiss)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDisconnect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDisconnect"
        CType(Me.chkServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFrmDiss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFrmDiss.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
