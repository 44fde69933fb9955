<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSrvChangeLogon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSrvChangeLogon))
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.grpChangeLogon = New DevExpress.XtraEditors.GroupControl()
        Me.pnlLocalAccount = New DevExpress.XtraEditors.PanelControl()
        Me.txtConPwd = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPwd = New DevExpress.XtraEditors.TextEdit()
        Me.lblPassword = New DevExpress.XtraEditors.LabelControl()
        Me.txtLogonAs = New DevExpress.XtraEditors.TextEdit()
        Me.lblLogonAs = New DevExpress.XtraEditors.LabelControl()
        Me.rgLocalAccount = New DevExpress.XtraEditors.RadioGroup()
        Me.lblStartType1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblStatus1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblDesc1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblName1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblStartType = New DevExpress.XtraEditors.LabelControl()
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl()
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlNetworkNote = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblDocsNote = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grpChangeLogon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpChangeLogon.SuspendLayout()
        CType(Me.pnlLocalAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLocalAccount.SuspendLayout()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLogonAs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgLocalAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlNetworkNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNetworkNote.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(14, 44)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(31, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'grpChangeLogon
        '
        Me.grpChangeLogon.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpChangeLogon.AppearanceCaption.Options.UseFont = True
        Me.grpChangeLogon.Controls.Add(Me.pnlLocalAccount)
        Me.grpChangeLogon.Controls.Add(Me.rgLocalAccount)
        Me.grpChangeLogon.Controls.Add(Me.lblStartType1)
        Me.grpChangeLogon.Controls.Add(Me.lblStatus1)
        Me.grpChangeLogon.Controls.Add(Me.lblDesc1)
        Me.grpChangeLogon.Controls.Add(Me.lblName1)
        Me.grpChangeLogon.Controls.Add(Me.lblStartType)
        Me.grpChangeLogon.Controls.Add(Me.lblStatus)
        Me.grpChangeLogon.Controls.Add(Me.lblDesc)
        Me.grpChangeLogon.Controls.Add(Me.lblName)
        Me.grpChangeLogon.Location = New System.Drawing.Point(12, 12)
        Me.grpChangeLogon.Name = "grpChangeLogon"
        Me.grpChangeLogon.Size = New System.Drawing.Size(412, 335)
        Me.grpChangeLogon.TabIndex = 0
        Me.grpChangeLogon.Text = "Change Logon"
        '
        'pnlLocalAccount
        '
        Me.pnlLocalAccount.Controls.Add(Me.txtConPwd)
        Me.pnlLocalAccount.Controls.Add(Me.LabelControl1)
        Me.pnlLocalAccount.Controls.Add(Me.txtPwd)
        Me.pnlLocalAccount.Controls.Add(Me.lblPassword)
        Me.pnlLocalAccount.Controls.Add(Me.txtLogonAs)
        Me.pnlLocalAccount.Controls.Add(Me.lblLogonAs)
        Me.pnlLocalAccount.Location = New System.Drawing.Point(99, 225)
        Me.pnlLocalAccount.Name = "pnlLocalAccount"
        Me.pnlLocalAccount.Size = New System.Drawing.Size(286, 100)
        Me.pnlLocalAccount.TabIndex = 0
        '
        'txtConPwd
        '
        Me.txtConPwd.Location = New System.Drawing.Point(128, 72)
        Me.txtConPwd.Name = "txtConPwd"
        Me.txtConPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConPwd.Size = New System.Drawing.Size(148, 20)
        Me.txtConPwd.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(11, 75)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl1.TabIndex = 20
        Me.LabelControl1.Text = "Confirm Password:"
        '
        'txtPwd
        '
        Me.txtPwd.Location = New System.Drawing.Point(128, 41)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(148, 20)
        Me.txtPwd.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(11, 45)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(50, 13)
        Me.lblPassword.TabIndex = 18
        Me.lblPassword.Text = "Password:"
        '
        'txtLogonAs
        '
        Me.txtLogonAs.Location = New System.Drawing.Point(128, 8)
        Me.txtLogonAs.Name = "txtLogonAs"
        Me.txtLogonAs.Size = New System.Drawing.Size(148, 20)
        Me.txtLogonAs.TabIndex = 0
        '
        'lblLogonAs
        '
        Me.lblLogonAs.Location = New System.Drawing.Point(11, 11)
        Me.lblLogonAs.Name = "lblLogonAs"
        Me.lblLogonAs.Size = New System.Drawing.Size(48, 13)
        Me.lblLogonAs.TabIndex = 16
        Me.lblLogonAs.Text = "Logon As:"
        '
        'rgLocalAccount
        '
        Me.rgLocalAccount.Location = New System.Drawing.Point(9, 161)
        Me.rgLocalAccount.Name = "rgLocalAccount"
        Me.rgLocalAccount.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgLocalAccount.Properties.Appearance.Options.UseBackColor = True
        Me.rgLocalAccount.Properties.AppearanceReadOnly.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.rgLocalAccount.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgLocalAccount.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Local System Account"), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Local Account")})
        Me.rgLocalAccount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rgLocalAccount.Size = New System.Drawing.Size(136, 70)
        Me.rgLocalAccount.TabIndex = 11
        '
        'lblStartType1
        '
        Me.lblStartType1.Location = New System.Drawing.Point(94, 142)
        Me.lblStartType1.Name = "lblStartType1"
        Me.lblStartType1.Size = New System.Drawing.Size(66, 13)
        Me.lblStartType1.TabIndex = 8
        Me.lblStartType1.Text = "LabelControl1"
        '
        'lblStatus1
        '
        Me.lblStatus1.Location = New System.Drawing.Point(94, 112)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(66, 13)
        Me.lblStatus1.TabIndex = 7
        Me.lblStatus1.Text = "LabelControl1"
        '
        'lblDesc1
        '
        Me.lblDesc1.Appearance.Options.UseTextOptions = True
        Me.lblDesc1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblDesc1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDesc1.Location = New System.Drawing.Point(94, 68)
        Me.lblDesc1.Name = "lblDesc1"
        Me.lblDesc1.Size = New System.Drawing.Size(313, 26)
        Me.lblDesc1.TabIndex = 6
        Me.lblDesc1.Text = "LabelControl1"
        '
        'lblName1
        '
        Me.lblName1.Location = New System.Drawing.Point(94, 44)
        Me.lblName1.Name = "lblName1"
        Me.lblName1.Size = New System.Drawing.Size(66, 13)
        Me.lblName1.TabIndex = 5
        Me.lblName1.Text = "LabelControl1"
        '
        'lblStartType
        '
        Me.lblStartType.Location = New System.Drawing.Point(14, 142)
        Me.lblStartType.Name = "lblStartType"
        Me.lblStartType.Size = New System.Drawing.Size(55, 13)
        Me.lblStartType.TabIndex = 3
        Me.lblStartType.Text = "Start Type:"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(14, 112)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(35, 13)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "Status:"
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(14, 68)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(57, 13)
        Me.lblDesc.TabIndex = 1
        Me.lblDesc.Text = "Description:"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(349, 483)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 21)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'pnlNetworkNote
        '
        Me.pnlNetworkNote.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlNetworkNote.Appearance.Options.UseBackColor = True
        Me.pnlNetworkNote.Controls.Add(Me.LabelControl2)
        Me.pnlNetworkNote.Controls.Add(Me.lblDocsNote)
        Me.pnlNetworkNote.Location = New System.Drawing.Point(12, 353)
        Me.pnlNetworkNote.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlNetworkNote.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlNetworkNote.Name = "pnlNetworkNote"
        Me.pnlNetworkNote.Size = New System.Drawing.Size(412, 123)
        Me.pnlNetworkNote.TabIndex = 8
        '
        'LabelControl2
        '
        Me.LabelControl2.AllowHtmlString = True
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Image = CType(resources.GetObject("LabelControl2.Appearance.Image"), System.Drawing.Image)
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseImage = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftTop
        Me.LabelControl2.Location = New System.Drawing.Point(6, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(53, 18)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Notes:"
        '
        'lblDocsNote
        '
        Me.lblDocsNote.AllowHtmlString = True
        Me.lblDocsNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDocsNote.Appearance.Options.UseBackColor = True
        Me.lblDocsNote.Appearance.Options.UseTextOptions = True
        Me.lblDocsNote.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblDocsNote.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDocsNote.Location = New System.Drawing.Point(6, 21)
        Me.lblDocsNote.Name = "lblDocsNote"
        Me.lblDocsNote.Size = New System.Drawing.Size(406, 104)
        Me.lblDocsNote.TabIndex = 0
        Me.lblDocsNote.Text = resources.GetString("lblDocsNote.Text")
        '
        'SimpleButton1
        '
        Me.SimpleButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.SimpleButton1.Location = New System.Drawing.Point(321, 483)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(22, 15)
        Me.SimpleButton1.TabIndex = 9
        Me.SimpleButton1.Text = "SimpleButton1"
        Me.SimpleButton1.Visible = False
        '
        'frmSrvChangeLogon
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.SimpleButton1
        Me.ClientSize = New System.Drawing.Size(429, 508)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.pnlNetworkNote)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpChangeLogon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSrvChangeLogon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSrvChangeLogon"
        CType(Me.grpChangeLogon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpChangeLogon.ResumeLayout(False)
        Me.grpChangeLogon.PerformLayout()
        CType(Me.pnlLocalAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLocalAccount.ResumeLayout(False)
        Me.pnlLocalAccount.PerformLayout()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLogonAs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgLocalAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlNetworkNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNetworkNote.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpChangeLogon As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblStartType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblStartType1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblStatus1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesc1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblName1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rgLocalAccount As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlLocalAccount As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtConPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPassword As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLogonAs As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLogonAs As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlNetworkNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocsNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
End Class
