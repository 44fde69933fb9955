Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePassword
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePassword))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton
        Me.grpPassword = New DevExpress.XtraEditors.GroupControl
        Me.pbxLogin = New DevExpress.XtraEditors.PictureEdit
        Me.txtCon = New DevExpress.XtraEditors.TextEdit
        Me.lblConfirm = New DevExpress.XtraEditors.LabelControl
        Me.txtNew = New DevExpress.XtraEditors.TextEdit
        Me.lblNew = New DevExpress.XtraEditors.LabelControl
        Me.txtPass = New DevExpress.XtraEditors.TextEdit
        Me.lblOld = New DevExpress.XtraEditors.LabelControl
        CType(Me.grpPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPassword.SuspendLayout()
        CType(Me.pbxLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNew.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPass.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(301, 115)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(221, 115)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 21)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "&OK"
        '
        'grpPassword
        '
        Me.grpPassword.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpPassword.AppearanceCaption.Options.UseFont = True
        Me.grpPassword.Controls.Add(Me.pbxLogin)
        Me.grpPassword.Controls.Add(Me.txtCon)
        Me.grpPassword.Controls.Add(Me.lblConfirm)
        Me.grpPassword.Controls.Add(Me.txtNew)
        Me.grpPassword.Controls.Add(Me.lblNew)
        Me.grpPassword.Controls.Add(Me.txtPass)
        Me.grpPassword.Controls.Add(Me.lblOld)
        Me.grpPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpPassword.Location = New System.Drawing.Point(5, 5)
        Me.grpPassword.Name = "grpPassword"
        Me.grpPassword.Size = New System.Drawing.Size(369, 106)
        Me.grpPassword.TabIndex = 11
        Me.grpPassword.Text = "Change Password"
        '
        'pbxLogin
        '
        Me.pbxLogin.EditValue = CType(resources.GetObject("pbxLogin.EditValue"), Object)
        Me.pbxLogin.ImeMode = System.Windows.Forms.ImeMode.On
        Me.pbxLogin.Location = New System.Drawing.Point(8, 28)
        Me.pbxLogin.Name = "pbxLogin"
        Me.pbxLogin.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.pbxLogin.Properties.Appearance.Options.UseBackColor = True
        Me.pbxLogin.Properties.ShowMenu = False
        Me.pbxLogin.Size = New System.Drawing.Size(64, 69)
        Me.pbxLogin.TabIndex = 12
        '
        'txtCon
        '
        Me.txtCon.EditValue = ""
        Me.txtCon.Location = New System.Drawing.Point(192, 77)
        Me.txtCon.Name = "txtCon"
        Me.txtCon.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCon.Size = New System.Drawing.Size(168, 20)
        Me.txtCon.TabIndex = 11
        '
        'lblConfirm
        '
        Me.lblConfirm.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirm.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConfirm.Appearance.Options.UseFont = True
        Me.lblConfirm.Appearance.Options.UseForeColor = True
        Me.lblConfirm.Location = New System.Drawing.Point(84, 80)
        Me.lblConfirm.Name = "lblConfirm"
        Me.lblConfirm.Size = New System.Drawing.Size(100, 14)
        Me.lblConfirm.TabIndex = 10
        Me.lblConfirm.Text = "Confirm Password:"
        '
        'txtNew
        '
        Me.txtNew.EditValue = ""
        Me.txtNew.Location = New System.Drawing.Point(192, 53)
        Me.txtNew.Name = "txtNew"
        Me.txtNew.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNew.Size = New System.Drawing.Size(168, 20)
        Me.txtNew.TabIndex = 9
        '
        'lblNew
        '
        Me.lblNew.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNew.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNew.Appearance.Options.UseFont = True
        Me.lblNew.Appearance.Options.UseForeColor = True
        Me.lblNew.Location = New System.Drawing.Point(84, 56)
        Me.lblNew.Name = "lblNew"
        Me.lblNew.Size = New System.Drawing.Size(84, 14)
        Me.lblNew.TabIndex = 8
        Me.lblNew.Text = "New Password:"
        '
        'txtPass
        '
        Me.txtPass.EditValue = ""
        Me.txtPass.Location = New System.Drawing.Point(192, 29)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(168, 20)
        Me.txtPass.TabIndex = 0
        '
        'lblOld
        '
        Me.lblOld.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOld.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOld.Appearance.Options.UseFont = True
        Me.lblOld.Appearance.Options.UseForeColor = True
        Me.lblOld.Location = New System.Drawing.Point(84, 29)
        Me.lblOld.Name = "lblOld"
        Me.lblOld.Size = New System.Drawing.Size(77, 14)
        Me.lblOld.TabIndex = 6
        Me.lblOld.Text = "Old Password:"
        '
        'frmChangePassword
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(379, 141)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.grpPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePassword"
        Me.Padding = New System.Windows.Forms.Padding(5, 5, 5, 30)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Password"
        CType(Me.grpPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPassword.ResumeLayout(False)
        Me.grpPassword.PerformLayout()
        CType(Me.pbxLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNew.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPass.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpPassword As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pbxLogin As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtCon As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblConfirm As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNew As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblNew As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPass As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOld As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
