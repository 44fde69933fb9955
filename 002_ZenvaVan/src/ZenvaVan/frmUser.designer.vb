Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmUser
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpRights As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblNoteDesc As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clbxGroup As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents cmdChangePwd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblUser As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.grpOwner = New DevExpress.XtraEditors.GroupControl()
        Me.lblOverUser = New DevExpress.XtraEditors.LabelControl()
        Me.LkpOveruser = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkOverride = New DevExpress.XtraEditors.CheckEdit()
        Me.lblNoteDesc = New DevExpress.XtraEditors.GroupControl()
        Me.lblUserText = New DevExpress.XtraEditors.LabelControl()
        Me.lblAuthText = New DevExpress.XtraEditors.LabelControl()
        Me.lblConPwd = New System.Windows.Forms.Label()
        Me.txtConPwd = New DevExpress.XtraEditors.TextEdit()
        Me.lblPwd = New System.Windows.Forms.Label()
        Me.txtPwd = New DevExpress.XtraEditors.TextEdit()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.chkActive = New DevExpress.XtraEditors.CheckEdit()
        Me.txtFullName = New DevExpress.XtraEditors.TextEdit()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.cmdChangePwd = New DevExpress.XtraEditors.SimpleButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit()
        Me.CmbAuth = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbUser = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtUser = New DevExpress.XtraEditors.TextEdit()
        Me.grpRights = New DevExpress.XtraEditors.GroupControl()
        Me.clbxAppRight = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.grpGroup = New DevExpress.XtraEditors.GroupControl()
        Me.clbxGroup = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnReset = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOwner.SuspendLayout()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNoteDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNoteDesc.SuspendLayout()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFullName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbAuth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRights.SuspendLayout()
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGroup.SuspendLayout()
        CType(Me.clbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.grpOwner)
        Me.pnlMain.Controls.Add(Me.grpRights)
        Me.pnlMain.Controls.Add(Me.grpGroup)
        Me.pnlMain.Location = New System.Drawing.Point(177, 222)
        Me.pnlMain.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(48, 30)
        Me.pnlMain.TabIndex = 0
        Me.pnlMain.Visible = False
        '
        'grpOwner
        '
        Me.grpOwner.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpOwner.AppearanceCaption.Options.UseFont = True
        Me.grpOwner.Controls.Add(Me.lblOverUser)
        Me.grpOwner.Controls.Add(Me.LkpOveruser)
        Me.grpOwner.Controls.Add(Me.lblNote)
        Me.grpOwner.Controls.Add(Me.LabelControl1)
        Me.grpOwner.Controls.Add(Me.chkOverride)
        Me.grpOwner.Location = New System.Drawing.Point(10, 238)
        Me.grpOwner.Name = "grpOwner"
        Me.grpOwner.Size = New System.Drawing.Size(454, 108)
        Me.grpOwner.TabIndex = 11
        Me.grpOwner.Text = "Ownership Override Setting"
        '
        'lblOverUser
        '
        Me.lblOverUser.Location = New System.Drawing.Point(49, 61)
        Me.lblOverUser.Name = "lblOverUser"
        Me.lblOverUser.Size = New System.Drawing.Size(79, 13)
        Me.lblOverUser.TabIndex = 35
        Me.lblOverUser.Text = "Overriding User:"
        '
        'LkpOveruser
        '
        Me.LkpOveruser.Enabled = False
        Me.LkpOveruser.Location = New System.Drawing.Point(133, 59)
        Me.LkpOveruser.Name = "LkpOveruser"
        Me.LkpOveruser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LkpOveruser.Properties.NullText = ""
        Me.LkpOveruser.Size = New System.Drawing.Size(146, 20)
        Me.LkpOveruser.TabIndex = 13
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Font = New System.Drawing.Font("Tahoma", 8.25!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lblNote.Location = New System.Drawing.Point(12, 90)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(36, 13)
        Me.lblNote.TabIndex = 33
        Me.lblNote.Text = "Note:"
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(57, 92)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(357, 39)
        Me.LabelControl1.TabIndex = 34
        Me.LabelControl1.Text = "When this option is selected, all files and folder created by this user will be" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "owned by the user se" & _
            "lected above. All other individual and group rights" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "assigned to this user will st" & _
            "ill be valid."
        '
        'chkOverride
        '
        Me.chkOverride.Location = New System.Drawing.Point(14, 32)
        Me.chkOverride.Name = "chkOverride"
        Me.chkOverride.Properties.Caption = "Override Ownership for this user's files and folders with the following user"
        Me.chkOverride.Size = New System.Drawing.Size(401, 18)
        Me.chkOverride.TabIndex = 12
        '
        'lblNoteDesc
        '
        Me.lblNoteDesc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblNoteDesc.Appearance.Options.UseBackColor = True
        Me.lblNoteDesc.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblNoteDesc.AppearanceCaption.Options.UseFont = True
        Me.lblNoteDesc.Controls.Add(Me.lblUserText)
        Me.lblNoteDesc.Controls.Add(Me.lblAuthText)
        Me.lblNoteDesc.Controls.Add(Me.lblConPwd)
        Me.lblNoteDesc.Controls.Add(Me.txtConPwd)
        Me.lblNoteDesc.Controls.Add(Me.lblPwd)
        Me.lblNoteDesc.Controls.Add(Me.txtPwd)
        Me.lblNoteDesc.Controls.Add(Me.txtDesc)
        Me.lblNoteDesc.Controls.Add(Me.chkActive)
        Me.lblNoteDesc.Controls.Add(Me.txtFullName)
        Me.lblNoteDesc.Controls.Add(Me.lblEmail)
        Me.lblNoteDesc.Controls.Add(Me.cmdChangePwd)
        Me.lblNoteDesc.Controls.Add(Me.Label2)
        Me.lblNoteDesc.Controls.Add(Me.txtEmail)
        Me.lblNoteDesc.Controls.Add(Me.CmbAuth)
        Me.lblNoteDesc.Controls.Add(Me.Label1)
        Me.lblNoteDesc.Controls.Add(Me.lblUser)
        Me.lblNoteDesc.Controls.Add(Me.Label3)
        Me.lblNoteDesc.Controls.Add(Me.cmbUser)
        Me.lblNoteDesc.Controls.Add(Me.txtUser)
        Me.lblNoteDesc.Location = New System.Drawing.Point(8, 9)
        Me.lblNoteDesc.Name = "lblNoteDesc"
        Me.lblNoteDesc.Size = New System.Drawing.Size(454, 201)
        Me.lblNoteDesc.TabIndex = 1
        Me.lblNoteDesc.Text = "User Profile"
        '
        'lblUserText
        '
        Me.lblUserText.Location = New System.Drawing.Point(94, 60)
        Me.lblUserText.Name = "lblUserText"
        Me.lblUserText.Size = New System.Drawing.Size(22, 13)
        Me.lblUserText.TabIndex = 38
        Me.lblUserText.Text = "User"
        Me.lblUserText.Visible = False
        '
        'lblAuthText
        '
        Me.lblAuthText.Location = New System.Drawing.Point(94, 33)
        Me.lblAuthText.Name = "lblAuthText"
        Me.lblAuthText.Size = New System.Drawing.Size(47, 13)
        Me.lblAuthText.TabIndex = 37
        Me.lblAuthText.Text = "Melranex"
        Me.lblAuthText.Visible = False
        '
        'lblConPwd
        '
        Me.lblConPwd.AutoSize = True
        Me.lblConPwd.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblConPwd.ForeColor = System.Drawing.Color.Black
        Me.lblConPwd.Location = New System.Drawing.Point(245, 87)
        Me.lblConPwd.Name = "lblConPwd"
        Me.lblConPwd.Size = New System.Drawing.Size(48, 13)
        Me.lblConPwd.TabIndex = 26
        Me.lblConPwd.Text = "Confirm:"
        '
        'txtConPwd
        '
        Me.txtConPwd.EditValue = ""
        Me.txtConPwd.Location = New System.Drawing.Point(301, 83)
        Me.txtConPwd.Name = "txtConPwd"
        Me.txtConPwd.Properties.MaxLength = 50
        Me.txtConPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConPwd.Size = New System.Drawing.Size(138, 20)
        Me.txtConPwd.TabIndex = 6
        '
        'lblPwd
        '
        Me.lblPwd.AutoSize = True
        Me.lblPwd.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblPwd.ForeColor = System.Drawing.Color.Black
        Me.lblPwd.Location = New System.Drawing.Point(11, 87)
        Me.lblPwd.Name = "lblPwd"
        Me.lblPwd.Size = New System.Drawing.Size(57, 13)
        Me.lblPwd.TabIndex = 27
        Me.lblPwd.Text = "Password:"
        '
        'txtPwd
        '
        Me.txtPwd.EditValue = ""
        Me.txtPwd.Location = New System.Drawing.Point(92, 83)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Properties.MaxLength = 50
        Me.txtPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(147, 20)
        Me.txtPwd.TabIndex = 5
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(92, 168)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 50
        Me.txtDesc.Size = New System.Drawing.Size(347, 20)
        Me.txtDesc.TabIndex = 10
        '
        'chkActive
        '
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(348, 29)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Size = New System.Drawing.Size(101, 18)
        Me.chkActive.TabIndex = 3
        Me.chkActive.Visible = False
        '
        'txtFullName
        '
        Me.txtFullName.EditValue = ""
        Me.txtFullName.Location = New System.Drawing.Point(92, 110)
        Me.txtFullName.Name = "txtFullName"
        Me.txtFullName.Properties.MaxLength = 100
        Me.txtFullName.Size = New System.Drawing.Size(347, 20)
        Me.txtFullName.TabIndex = 8
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(10, 141)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(39, 13)
        Me.lblEmail.TabIndex = 29
        Me.lblEmail.Text = "E-Mail:"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdChangePwd
        '
        Me.cmdChangePwd.Location = New System.Drawing.Point(249, 80)
        Me.cmdChangePwd.Name = "cmdChangePwd"
        Me.cmdChangePwd.Size = New System.Drawing.Size(104, 21)
        Me.cmdChangePwd.TabIndex = 7
        Me.cmdChangePwd.Text = "Change &Password"
        Me.cmdChangePwd.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(10, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Full Name:"
        '
        'txtEmail
        '
        Me.txtEmail.EditValue = ""
        Me.txtEmail.Location = New System.Drawing.Point(92, 137)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Properties.MaxLength = 50
        Me.txtEmail.Size = New System.Drawing.Size(203, 20)
        Me.txtEmail.TabIndex = 9
        '
        'CmbAuth
        '
        Me.CmbAuth.Location = New System.Drawing.Point(92, 29)
        Me.CmbAuth.Name = "CmbAuth"
        Me.CmbAuth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbAuth.Properties.Items.AddRange(New Object() {"Melranex", "Active Directory"})
        Me.CmbAuth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CmbAuth.Size = New System.Drawing.Size(147, 20)
        Me.CmbAuth.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Authentication:"
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblUser.ForeColor = System.Drawing.Color.Black
        Me.lblUser.Location = New System.Drawing.Point(10, 60)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(63, 13)
        Me.lblUser.TabIndex = 26
        Me.lblUser.Text = "User Name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(10, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Description: "
        '
        'cmbUser
        '
        Me.cmbUser.Location = New System.Drawing.Point(91, 56)
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbUser.Size = New System.Drawing.Size(147, 20)
        Me.cmbUser.TabIndex = 4
        Me.cmbUser.Visible = False
        '
        'txtUser
        '
        Me.txtUser.EditValue = ""
        Me.txtUser.Location = New System.Drawing.Point(91, 57)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Properties.MaxLength = 50
        Me.txtUser.Size = New System.Drawing.Size(148, 20)
        Me.txtUser.TabIndex = 5
        '
        'grpRights
        '
        Me.grpRights.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpRights.Appearance.Options.UseBackColor = True
        Me.grpRights.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpRights.AppearanceCaption.Options.UseFont = True
        Me.grpRights.Controls.Add(Me.clbxAppRight)
        Me.grpRights.Location = New System.Drawing.Point(494, 238)
        Me.grpRights.Name = "grpRights"
        Me.grpRights.Size = New System.Drawing.Size(162, 166)
        Me.grpRights.TabIndex = 16
        Me.grpRights.Text = "Default System Rights"
        Me.grpRights.Visible = False
        '
        'clbxAppRight
        '
        Me.clbxAppRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxAppRight.CheckOnClick = True
        Me.clbxAppRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbxAppRight.ItemHeight = 17
        Me.clbxAppRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("1", "Create Cabinets"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("2", "Create Folder Sections"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("3", "Create Profile/Indexes"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("4", "Edit Audit Settings"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("5", "Run Audit Queries"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("6", "Customize Flags/Icons"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("7", "Create Templates"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("8", "Empty Recycle Bin")})
        Me.clbxAppRight.Location = New System.Drawing.Point(2, 22)
        Me.clbxAppRight.Name = "clbxAppRight"
        Me.clbxAppRight.Size = New System.Drawing.Size(158, 142)
        Me.clbxAppRight.TabIndex = 18
        '
        'grpGroup
        '
        Me.grpGroup.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpGroup.Appearance.Options.UseBackColor = True
        Me.grpGroup.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpGroup.AppearanceCaption.Options.UseFont = True
        Me.grpGroup.Controls.Add(Me.clbxGroup)
        Me.grpGroup.Location = New System.Drawing.Point(494, 10)
        Me.grpGroup.Name = "grpGroup"
        Me.grpGroup.Size = New System.Drawing.Size(162, 219)
        Me.grpGroup.TabIndex = 14
        Me.grpGroup.Text = "Groups"
        Me.grpGroup.Visible = False
        '
        'clbxGroup
        '
        Me.clbxGroup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxGroup.CheckOnClick = True
        Me.clbxGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbxGroup.ItemHeight = 17
        Me.clbxGroup.Location = New System.Drawing.Point(2, 22)
        Me.clbxGroup.Name = "clbxGroup"
        Me.clbxGroup.Size = New System.Drawing.Size(158, 195)
        Me.clbxGroup.TabIndex = 15
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(383, 222)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 19
        Me.cmdCancel.Text = "&Close"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(304, 222)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(73, 21)
        Me.cmdSave.TabIndex = 18
        Me.cmdSave.Text = "&Save"
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(12, 222)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(159, 21)
        Me.btnReset.TabIndex = 20
        Me.btnReset.Text = "&Reset personalized settings..."
        '
        'frmUser
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(471, 252)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.lblNoteDesc)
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
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOwner.ResumeLayout(False)
        Me.grpOwner.PerformLayout()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNoteDesc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNoteDesc.ResumeLayout(False)
        Me.lblNoteDesc.PerformLayout()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFullName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbAuth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRights.ResumeLayout(False)
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGroup.ResumeLayout(False)
        CType(Me.clbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbUser As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CmbAuth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtFullName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpOwner As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkActive As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkOverride As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents LkpOveruser As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblConPwd As System.Windows.Forms.Label
    Friend WithEvents txtConPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOverUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAuthText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUserText As DevExpress.XtraEditors.LabelControl
    Private k As Short
    Friend WithEvents btnReset As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clbxAppRight As DevExpress.XtraEditors.CheckedListBoxControl
End Class
End Namespace
