Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServerName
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

    Friend WithEvents txtServerName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents gcServerName As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmServerName))
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.txtServerName = New DevExpress.XtraEditors.TextEdit
        Me.lblServer = New System.Windows.Forms.Label
        Me.gcServerName = New DevExpress.XtraEditors.GroupControl
        CType(Me.txtServerName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcServerName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcServerName.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(237, 74)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        '
        'txtServerName
        '
        Me.txtServerName.EditValue = ""
        Me.txtServerName.Location = New System.Drawing.Point(16, 47)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Properties.MaxLength = 50
        Me.txtServerName.Size = New System.Drawing.Size(296, 20)
        Me.txtServerName.TabIndex = 5
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer.Location = New System.Drawing.Point(16, 24)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(280, 18)
        Me.lblServer.TabIndex = 4
        Me.lblServer.Text = "Melranex Server Name (Hostname or IP address) "
        '
        'gcServerName
        '
        Me.gcServerName.Controls.Add(Me.lblServer)
        Me.gcServerName.Controls.Add(Me.btnOk)
        Me.gcServerName.Location = New System.Drawing.Point(0, 0)
        Me.gcServerName.Name = "gcServerName"
        Me.gcServerName.Size = New System.Drawing.Size(320, 104)
        Me.gcServerName.TabIndex = 6
        Me.gcServerName.Text = "Server Name"
        '
        'frmServerName
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(320, 107)
        Me.Controls.Add(Me.txtServerName)
        Me.Controls.Add(Me.gcServerName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServerName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Server Information"
        CType(Me.txtServerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcServerName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcServerName.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
