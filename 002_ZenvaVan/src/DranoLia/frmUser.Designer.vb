Namespace DranoLia
Partial Class frmUser
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpRights As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpUser As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lbldesc As System.Windows.Forms.Label
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDept As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesig As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grpGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpContact As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtPhone As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtMobile As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFax As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpLogin As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clbxAppRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDept As System.Windows.Forms.Label
    Friend WithEvents lblDesg As System.Windows.Forms.Label
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents lblMobile As System.Windows.Forms.Label
    Friend WithEvents lblConPwd As System.Windows.Forms.Label
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents clbxGroup As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents lblFullname As System.Windows.Forms.Label
    Friend WithEvents cmdChangePwd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtConPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblUser As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl
        Me.grpLogin = New DevExpress.XtraEditors.GroupControl
        Me.txtUser = New DevExpress.XtraEditors.TextEdit
        Me.lblUser = New System.Windows.Forms.Label
        Me.cmdChangePwd = New DevExpress.XtraEditors.SimpleButton
        Me.txtConPwd = New DevExpress.XtraEditors.TextEdit
        Me.lblConPwd = New System.Windows.Forms.Label
        Me.txtPwd = New DevExpress.XtraEditors.TextEdit
        Me.lblPwd = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpRights = New DevExpress.XtraEditors.GroupControl
        Me.clbxAppRight = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.grpUser = New DevExpress.XtraEditors.GroupControl
        Me.lbldesc = New System.Windows.Forms.Label
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.lblDept = New System.Windows.Forms.Label
        Me.lblDesg = New System.Windows.Forms.Label
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.lblFullname = New System.Windows.Forms.Label
        Me.txtDept = New DevExpress.XtraEditors.TextEdit
        Me.txtDesig = New DevExpress.XtraEditors.TextEdit
        Me.grpGroup = New DevExpress.XtraEditors.GroupControl
        Me.clbxGroup = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.grpContact = New DevExpress.XtraEditors.GroupControl
        Me.lblFax = New System.Windows.Forms.Label
        Me.txtPhone = New DevExpress.XtraEditors.TextEdit
        Me.txtMobile = New DevExpress.XtraEditors.TextEdit
        Me.lblEmail = New System.Windows.Forms.Label
        Me.lblPhone = New System.Windows.Forms.Label
        Me.lblMobile = New System.Windows.Forms.Label
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit
        Me.txtFax = New DevExpress.XtraEditors.TextEdit
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.grpLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLogin.SuspendLayout()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRights.SuspendLayout()
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUser.SuspendLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDept.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGroup.SuspendLayout()
        CType(Me.clbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpContact.SuspendLayout()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.grpLogin)
        Me.pnlMain.Controls.Add(Me.grpRights)
        Me.pnlMain.Controls.Add(Me.grpUser)
        Me.pnlMain.Controls.Add(Me.grpGroup)
        Me.pnlMain.Controls.Add(Me.grpContact)
        Me.pnlMain.Location = New System.Drawing.Point(6, 6)
        Me.pnlMain.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(606, 317)
        Me.pnlMain.TabIndex = 1
        Me.pnlMain.Text = "PanelControl1"
        '
        'grpLogin
        '
        Me.grpLogin.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpLogin.Appearance.Options.UseBackColor = True
        Me.grpLogin.Controls.Add(Me.txtUser)
        Me.grpLogin.Controls.Add(Me.lblUser)
        Me.grpLogin.Controls.Add(Me.cmdChangePwd)
        Me.grpLogin.Controls.Add(Me.txtConPwd)
        Me.grpLogin.Controls.Add(Me.lblConPwd)
        Me.grpLogin.Controls.Add(Me.txtPwd)
        Me.grpLogin.Controls.Add(Me.lblPwd)
        Me.grpLogin.Controls.Add(Me.Label5)
        Me.grpLogin.Controls.Add(Me.Label4)
        Me.grpLogin.Location = New System.Drawing.Point(8, 100)
        Me.grpLogin.Name = "grpLogin"
        Me.grpLogin.Size = New System.Drawing.Size(440, 113)
        Me.grpLogin.TabIndex = 5
        Me.grpLogin.Text = "Login Information"
        '
        'txtUser
        '
        Me.txtUser.EditValue = ""
        Me.txtUser.Location = New System.Drawing.Point(104, 27)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Properties.MaxLength = 50
        Me.txtUser.Size = New System.Drawing.Size(328, 20)
        Me.txtUser.TabIndex = 6
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblUser.ForeColor = System.Drawing.Color.Black
        Me.lblUser.Location = New System.Drawing.Point(40, 29)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(63, 13)
        Me.lblUser.TabIndex = 13
        Me.lblUser.Text = "User Name:"
        '
        'cmdChangePwd
        '
        Me.cmdChangePwd.Location = New System.Drawing.Point(328, 53)
        Me.cmdChangePwd.Name = "cmdChangePwd"
        Me.cmdChangePwd.Size = New System.Drawing.Size(104, 25)
        Me.cmdChangePwd.TabIndex = 9
        Me.cmdChangePwd.Text = "Change &Password"
        Me.cmdChangePwd.Visible = False
        '
        'txtConPwd
        '
        Me.txtConPwd.EditValue = ""
        Me.txtConPwd.Location = New System.Drawing.Point(105, 84)
        Me.txtConPwd.Name = "txtConPwd"
        Me.txtConPwd.Properties.MaxLength = 50
        Me.txtConPwd.Properties.PasswordChar = "*"c
        Me.txtConPwd.Size = New System.Drawing.Size(327, 20)
        Me.txtConPwd.TabIndex = 8
        '
        'lblConPwd
        '
        Me.lblConPwd.AutoSize = True
        Me.lblConPwd.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblConPwd.ForeColor = System.Drawing.Color.Black
        Me.lblConPwd.Location = New System.Drawing.Point(7, 85)
        Me.lblConPwd.Name = "lblConPwd"
        Me.lblConPwd.Size = New System.Drawing.Size(100, 13)
        Me.lblConPwd.TabIndex = 12
        Me.lblConPwd.Text = "Confirm Password: "
        '
        'txtPwd
        '
        Me.txtPwd.EditValue = ""
        Me.txtPwd.Location = New System.Drawing.Point(105, 55)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Properties.MaxLength = 50
        Me.txtPwd.Properties.PasswordChar = "*"c
        Me.txtPwd.Size = New System.Drawing.Size(327, 20)
        Me.txtPwd.TabIndex = 7
        '
        'lblPwd
        '
        Me.lblPwd.AutoSize = True
        Me.lblPwd.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblPwd.ForeColor = System.Drawing.Color.Black
        Me.lblPwd.Location = New System.Drawing.Point(46, 56)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(60, 13)
        Me.lblPwd.TabIndex = 10
        Me.lblPwd.Text = "Password: "
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 17)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Confirm Password: "
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Password: "
        Me.Label4.Visible = False
        '
        'grpRights
        '
        Me.grpRights.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpRights.Appearance.Options.UseBackColor = True
        Me.grpRights.Controls.Add(Me.clbxAppRight)
        Me.grpRights.Location = New System.Drawing.Point(454, 220)
        Me.grpRights.Name = "grpRights"
        Me.grpRights.Padding = New System.Windows.Forms.Padding(5)
        Me.grpRights.Size = New System.Drawing.Size(144, 88)
        Me.grpRights.TabIndex = 17
        Me.grpRights.Text = "System Rights"
        '
        'clbxAppRight
        '
        Me.clbxAppRight.CheckOnClick = True
        Me.clbxAppRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbxAppRight.ItemHeight = 17
        Me.clbxAppRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Audit Query"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Edit Profile/Property"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Customize Flags")})
        Me.clbxAppRight.Location = New System.Drawing.Point(7, 25)
        Me.clbxAppRight.Name = "clbxAppRight"
        Me.clbxAppRight.Size = New System.Drawing.Size(130, 56)
        Me.clbxAppRight.TabIndex = 18
        '
        'grpUser
        '
        Me.grpUser.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpUser.Appearance.Options.UseBackColor = True
        Me.grpUser.Controls.Add(Me.lbldesc)
        Me.grpUser.Controls.Add(Me.txtDesc)
        Me.grpUser.Controls.Add(Me.lblDept)
        Me.grpUser.Controls.Add(Me.lblDesg)
        Me.grpUser.Controls.Add(Me.txtName)
        Me.grpUser.Controls.Add(Me.lblFullname)
        Me.grpUser.Controls.Add(Me.txtDept)
        Me.grpUser.Controls.Add(Me.txtDesig)
        Me.grpUser.Location = New System.Drawing.Point(8, 8)
        Me.grpUser.Name = "grpUser"
        Me.grpUser.Size = New System.Drawing.Size(440, 86)
        Me.grpUser.TabIndex = 0
        Me.grpUser.Text = "User"
        '
        'lbldesc
        '
        Me.lbldesc.AutoSize = True
        Me.lbldesc.Location = New System.Drawing.Point(9, 58)
        Me.lbldesc.Name = "lbldesc"
        Me.lbldesc.Size = New System.Drawing.Size(64, 13)
        Me.lbldesc.TabIndex = 4
        Me.lbldesc.Text = "Description:"
        Me.lbldesc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(75, 56)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 500
        Me.txtDesc.Size = New System.Drawing.Size(142, 20)
        Me.txtDesc.TabIndex = 2
        '
        'lblDept
        '
        Me.lblDept.AutoSize = True
        Me.lblDept.Location = New System.Drawing.Point(222, 29)
        Me.lblDept.Name = "lblDept"
        Me.lblDept.Size = New System.Drawing.Size(68, 13)
        Me.lblDept.TabIndex = 2
        Me.lblDept.Text = "Department:"
        Me.lblDept.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDesg
        '
        Me.lblDesg.AutoSize = True
        Me.lblDesg.Location = New System.Drawing.Point(222, 58)
        Me.lblDesg.Name = "lblDesg"
        Me.lblDesg.Size = New System.Drawing.Size(67, 13)
        Me.lblDesg.TabIndex = 6
        Me.lblDesg.Text = "Designation:"
        Me.lblDesg.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtName
        '
        Me.txtName.EditValue = ""
        Me.txtName.Location = New System.Drawing.Point(75, 27)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 150
        Me.txtName.Size = New System.Drawing.Size(142, 20)
        Me.txtName.TabIndex = 1
        '
        'lblFullname
        '
        Me.lblFullname.AutoSize = True
        Me.lblFullname.Location = New System.Drawing.Point(17, 29)
        Me.lblFullname.Name = "lblFullname"
        Me.lblFullname.Size = New System.Drawing.Size(57, 13)
        Me.lblFullname.TabIndex = 0
        Me.lblFullname.Text = "Full Name:"
        Me.lblFullname.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDept
        '
        Me.txtDept.EditValue = ""
        Me.txtDept.Location = New System.Drawing.Point(290, 27)
        Me.txtDept.Name = "txtDept"
        Me.txtDept.Properties.MaxLength = 100
        Me.txtDept.Size = New System.Drawing.Size(142, 20)
        Me.txtDept.TabIndex = 3
        '
        'txtDesig
        '
        Me.txtDesig.EditValue = ""
        Me.txtDesig.Location = New System.Drawing.Point(290, 56)
        Me.txtDesig.Name = "txtDesig"
        Me.txtDesig.Properties.MaxLength = 100
        Me.txtDesig.Size = New System.Drawing.Size(142, 20)
        Me.txtDesig.TabIndex = 4
        '
        'grpGroup
        '
        Me.grpGroup.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpGroup.Appearance.Options.UseBackColor = True
        Me.grpGroup.Controls.Add(Me.clbxGroup)
        Me.grpGroup.Location = New System.Drawing.Point(454, 7)
        Me.grpGroup.Name = "grpGroup"
        Me.grpGroup.Padding = New System.Windows.Forms.Padding(5)
        Me.grpGroup.Size = New System.Drawing.Size(144, 206)
        Me.grpGroup.TabIndex = 15
        Me.grpGroup.Text = "Groups"
        '
        'clbxGroup
        '
        Me.clbxGroup.CheckOnClick = True
        Me.clbxGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbxGroup.ItemHeight = 17
        Me.clbxGroup.Location = New System.Drawing.Point(7, 25)
        Me.clbxGroup.Name = "clbxGroup"
        Me.clbxGroup.Size = New System.Drawing.Size(130, 174)
        Me.clbxGroup.TabIndex = 16
        '
        'grpContact
        '
        Me.grpContact.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpContact.Appearance.Options.UseBackColor = True
        Me.grpContact.Controls.Add(Me.lblFax)
        Me.grpContact.Controls.Add(Me.txtPhone)
        Me.grpContact.Controls.Add(Me.txtMobile)
        Me.grpContact.Controls.Add(Me.lblEmail)
        Me.grpContact.Controls.Add(Me.lblPhone)
        Me.grpContact.Controls.Add(Me.lblMobile)
        Me.grpContact.Controls.Add(Me.txtEmail)
        Me.grpContact.Controls.Add(Me.txtFax)
        Me.grpContact.Location = New System.Drawing.Point(8, 220)
        Me.grpContact.Name = "grpContact"
        Me.grpContact.Size = New System.Drawing.Size(440, 88)
        Me.grpContact.TabIndex = 10
        Me.grpContact.Text = "Contacts"
        '
        'lblFax
        '
        Me.lblFax.AutoSize = True
        Me.lblFax.Location = New System.Drawing.Point(44, 60)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(29, 13)
        Me.lblFax.TabIndex = 4
        Me.lblFax.Text = "Fax:"
        Me.lblFax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPhone
        '
        Me.txtPhone.EditValue = ""
        Me.txtPhone.Location = New System.Drawing.Point(75, 28)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Properties.MaxLength = 15
        Me.txtPhone.Size = New System.Drawing.Size(142, 20)
        Me.txtPhone.TabIndex = 11
        '
        'txtMobile
        '
        Me.txtMobile.EditValue = ""
        Me.txtMobile.Location = New System.Drawing.Point(290, 28)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Properties.MaxLength = 15
        Me.txtMobile.Size = New System.Drawing.Size(142, 20)
        Me.txtMobile.TabIndex = 13
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(250, 60)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(39, 13)
        Me.lblEmail.TabIndex = 6
        Me.lblEmail.Text = "E-Mail:"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Location = New System.Drawing.Point(31, 30)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(41, 13)
        Me.lblPhone.TabIndex = 0
        Me.lblPhone.Text = "Phone:"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMobile
        '
        Me.lblMobile.AutoSize = True
        Me.lblMobile.Location = New System.Drawing.Point(248, 30)
        Me.lblMobile.Name = "lblMobile"
        Me.lblMobile.Size = New System.Drawing.Size(41, 13)
        Me.lblMobile.TabIndex = 2
        Me.lblMobile.Text = "Mobile:"
        Me.lblMobile.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtEmail
        '
        Me.txtEmail.EditValue = ""
        Me.txtEmail.Location = New System.Drawing.Point(290, 58)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Properties.MaxLength = 50
        Me.txtEmail.Size = New System.Drawing.Size(142, 20)
        Me.txtEmail.TabIndex = 14
        '
        'txtFax
        '
        Me.txtFax.EditValue = ""
        Me.txtFax.Location = New System.Drawing.Point(75, 58)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Properties.MaxLength = 15
        Me.txtFax.Size = New System.Drawing.Size(142, 20)
        Me.txtFax.TabIndex = 12
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(541, 330)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 25)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "&Close"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(461, 330)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 19
        Me.cmdSave.Text = "&Save"
        '
        'frmUser
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(616, 360)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New User"
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.grpLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLogin.ResumeLayout(False)
        Me.grpLogin.PerformLayout()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRights.ResumeLayout(False)
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUser.ResumeLayout(False)
        Me.grpUser.PerformLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDept.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGroup.ResumeLayout(False)
        CType(Me.clbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpContact.ResumeLayout(False)
        Me.grpContact.PerformLayout()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
