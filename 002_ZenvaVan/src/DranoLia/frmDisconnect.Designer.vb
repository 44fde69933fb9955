Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisconnect
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnRetry As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkServer As DevExpress.XtraEditors.CheckEdit

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents txtSerName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServerName As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnRetry = New DevExpress.XtraEditors.SimpleButton
        Me.chkServer = New DevExpress.XtraEditors.CheckEdit
        Me.lblMsg = New System.Windows.Forms.Label
        Me.txtSerName = New DevExpress.XtraEditors.TextEdit
        Me.lblServerName = New System.Windows.Forms.Label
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
        Me.btnRetry.Location = New System.Drawing.Point(176, 61)
        Me.btnRetry.Name = "btnRetry"
        Me.btnRetry.Size = New System.Drawing.Size(75, 25)
        Me.btnRetry.TabIndex = 0
        Me.btnRetry.Text = "Retry"
        '
        'chkServer
        '
        Me.chkServer.Location = New System.Drawing.Point(8, 61)
        Me.chkServer.Name = "chkServer"
        Me.chkServer.Properties.Caption = "Enter the server name"
        Me.chkServer.Size = New System.Drawing.Size(144, 19)
        Me.chkServer.TabIndex = 2
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(72, 24)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(192, 24)
        Me.lblMsg.TabIndex = 3
        Me.lblMsg.Text = "Server connection has been lost"
        '
        'txtSerName
        '
        Me.txtSerName.Location = New System.Drawing.Point(96, 104)
        Me.txtSerName.Name = "txtSerName"
        Me.txtSerName.Size = New System.Drawing.Size(232, 20)
        Me.txtSerName.TabIndex = 4
        '
        'lblServerName
        '
        Me.lblServerName.Location = New System.Drawing.Point(8, 104)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(80, 16)
        Me.lblServerName.TabIndex = 5
        Me.lblServerName.Text = "Server Name:"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(256, 132)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(256, 61)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'grpFrmDiss
        '
        Me.grpFrmDiss.Controls.Add(Me.chkServer)
        Me.grpFrmDiss.Controls.Add(Me.lblMsg)
        Me.grpFrmDiss.Location = New System.Drawing.Point(0, 0)
        Me.grpFrmDiss.Name = "grpFrmDiss"
        Me.grpFrmDiss.Size = New System.Drawing.Size(336, 96)
        Me.grpFrmDiss.TabIndex = 7
        Me.grpFrmDiss.Text = "Disconnected"
        '
        'frmDisconnect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(336, 165)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblServerName)
        Me.Controls.Add(Me.txtSerName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRetry)
        Me.Controls.Add(Me.grpFrmDiss)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDisconnect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDisconnect"
        Me.TopMost = True
        CType(Me.chkServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFrmDiss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFrmDiss.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpFrmDiss As DevExpress.XtraEditors.GroupControl
End Class
End Namespace
