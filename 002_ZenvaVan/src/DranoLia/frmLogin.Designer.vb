Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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

    Friend WithEvents grpLogin As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblConnect As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblPasswd As System.Windows.Forms.Label
    Friend WithEvents btnConnect As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtPasswd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents defLookFeelLogin As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents cbxRemPass As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PicLogin As DevExpress.XtraEditors.PictureEdit

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLogin))
        Me.grpLogin = New DevExpress.XtraEditors.GroupControl
        Me.PicLogin = New DevExpress.XtraEditors.PictureEdit
        Me.cbxRemPass = New DevExpress.XtraEditors.CheckEdit
        Me.txtPasswd = New DevExpress.XtraEditors.TextEdit
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit
        Me.lblPasswd = New System.Windows.Forms.Label
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblConnect = New System.Windows.Forms.Label
        Me.btnConnect = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.defLookFeelLogin = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.grpLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLogin.SuspendLayout()
        CType(Me.PicLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemPass.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPasswd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpLogin
        '
        Me.grpLogin.Controls.Add(Me.PicLogin)
        Me.grpLogin.Controls.Add(Me.cbxRemPass)
        Me.grpLogin.Controls.Add(Me.txtPasswd)
        Me.grpLogin.Controls.Add(Me.txtUserName)
        Me.grpLogin.Controls.Add(Me.lblPasswd)
        Me.grpLogin.Controls.Add(Me.lblUser)
        Me.grpLogin.Controls.Add(Me.lblConnect)
        Me.grpLogin.Location = New System.Drawing.Point(0, 0)
        Me.grpLogin.Name = "grpLogin"
        Me.grpLogin.Size = New System.Drawing.Size(472, 136)
        Me.grpLogin.TabIndex = 0
        Me.grpLogin.Text = "User Login "
        '
        'PicLogin
        '
        Me.PicLogin.EditValue = resources.GetObject("PicLogin.EditValue")
        Me.PicLogin.Location = New System.Drawing.Point(14, 32)
        Me.PicLogin.Name = "PicLogin"
        Me.PicLogin.Properties.ShowMenu = False
        Me.PicLogin.Size = New System.Drawing.Size(80, 88)
        Me.PicLogin.TabIndex = 6
        '
        'cbxRemPass
        '
        Me.cbxRemPass.Location = New System.Drawing.Point(168, 110)
        Me.cbxRemPass.Name = "cbxRemPass"
        Me.cbxRemPass.Properties.Caption = "Remember my password"
        Me.cbxRemPass.Size = New System.Drawing.Size(160, 19)
        Me.cbxRemPass.TabIndex = 2
        '
        'txtPasswd
        '
        Me.txtPasswd.EditValue = ""
        Me.txtPasswd.Location = New System.Drawing.Point(168, 80)
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.Properties.MaxLength = 75
        Me.txtPasswd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswd.Size = New System.Drawing.Size(288, 20)
        Me.txtPasswd.TabIndex = 1
        '
        'txtUserName
        '
        Me.txtUserName.EditValue = ""
        Me.txtUserName.Location = New System.Drawing.Point(168, 48)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Properties.MaxLength = 50
        Me.txtUserName.Size = New System.Drawing.Size(288, 20)
        Me.txtUserName.TabIndex = 0
        '
        'lblPasswd
        '
        Me.lblPasswd.AutoSize = True
        Me.lblPasswd.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPasswd.Location = New System.Drawing.Point(104, 80)
        Me.lblPasswd.Name = "lblPasswd"
        Me.lblPasswd.Size = New System.Drawing.Size(64, 18)
        Me.lblPasswd.TabIndex = 4
        Me.lblPasswd.Text = "Password: "
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Location = New System.Drawing.Point(104, 48)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(33, 18)
        Me.lblUser.TabIndex = 3
        Me.lblUser.Text = "User:"
        '
        'lblConnect
        '
        Me.lblConnect.AutoSize = True
        Me.lblConnect.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnect.Location = New System.Drawing.Point(104, 24)
        Me.lblConnect.Name = "lblConnect"
        Me.lblConnect.Size = New System.Drawing.Size(70, 18)
        Me.lblConnect.TabIndex = 2
        Me.lblConnect.Text = "Connect As:"
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(304, 139)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 25)
        Me.btnConnect.TabIndex = 3
        Me.btnConnect.Text = "Connect"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(387, 139)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btnConnect
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(466, 167)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConnect)
        Me.Controls.Add(Me.grpLogin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.grpLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLogin.ResumeLayout(False)
        CType(Me.PicLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemPass.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPasswd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
