Namespace ZenvaVan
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
    Friend WithEvents txtServerName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gcServerName As DevExpress.XtraEditors.GroupControl
    Friend WithEvents defLookFeelLogin As DevExpress.LookAndFeel.DefaultLookAndFeel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServerName))
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.txtServerName = New DevExpress.XtraEditors.TextEdit
        Me.lblServer = New DevExpress.XtraEditors.LabelControl
        Me.gcServerName = New DevExpress.XtraEditors.GroupControl
        Me.lblServerinfo = New DevExpress.XtraEditors.LabelControl
        Me.defLookFeelLogin = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.txtServerName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcServerName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcServerName.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(407, 109)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        '
        'txtServerName
        '
        Me.txtServerName.EditValue = ""
        Me.txtServerName.Location = New System.Drawing.Point(10, 110)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Properties.MaxLength = 50
        Me.txtServerName.Size = New System.Drawing.Size(375, 20)
        Me.txtServerName.TabIndex = 5
        '
        'lblServer
        '
        Me.lblServer.AllowHtmlString = True
        Me.lblServer.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer.Appearance.Options.UseFont = True
        Me.lblServer.Location = New System.Drawing.Point(10, 92)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(274, 15)
        Me.lblServer.TabIndex = 4
        Me.lblServer.Text = "Melranex Server Name <I>(Hostname or IP address) </I>"
        '
        'gcServerName
        '
        Me.gcServerName.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gcServerName.AppearanceCaption.Options.UseFont = True
        Me.gcServerName.Controls.Add(Me.txtServerName)
        Me.gcServerName.Controls.Add(Me.lblServerinfo)
        Me.gcServerName.Controls.Add(Me.lblServer)
        Me.gcServerName.Controls.Add(Me.btnOk)
        Me.gcServerName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcServerName.Location = New System.Drawing.Point(5, 5)
        Me.gcServerName.Name = "gcServerName"
        Me.gcServerName.Size = New System.Drawing.Size(485, 136)
        Me.gcServerName.TabIndex = 6
        Me.gcServerName.Text = "Server Name"
        '
        'lblServerinfo
        '
        Me.lblServerinfo.AllowHtmlString = True
        Me.lblServerinfo.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerinfo.Appearance.Options.UseFont = True
        Me.lblServerinfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblServerinfo.Location = New System.Drawing.Point(10, 30)
        Me.lblServerinfo.Name = "lblServerinfo"
        Me.lblServerinfo.Size = New System.Drawing.Size(474, 52)
        Me.lblServerinfo.TabIndex = 5
        Me.lblServerinfo.Text = resources.GetString("lblServerinfo.Text")
        '
        'defLookFeelLogin
        '
        Me.defLookFeelLogin.LookAndFeel.SkinName = "iMaginary"
        '
        'frmServerName
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(495, 146)
        Me.Controls.Add(Me.gcServerName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServerName"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Server Information"
        CType(Me.txtServerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcServerName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcServerName.ResumeLayout(False)
        Me.gcServerName.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblServerinfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton

End Class
End Namespace
