Namespace DranoLia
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
    Friend WithEvents grpPassword As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pbxLogin As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtCon As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblConfirm As System.Windows.Forms.Label
    Friend WithEvents txtNew As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblNew As System.Windows.Forms.Label
    Friend WithEvents txtPass As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOld As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmChangePassword))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton
        Me.grpPassword = New DevExpress.XtraEditors.GroupControl
        Me.pbxLogin = New DevExpress.XtraEditors.PictureEdit
        Me.txtCon = New DevExpress.XtraEditors.TextEdit
        Me.lblConfirm = New System.Windows.Forms.Label
        Me.txtNew = New DevExpress.XtraEditors.TextEdit
        Me.lblNew = New System.Windows.Forms.Label
        Me.txtPass = New DevExpress.XtraEditors.TextEdit
        Me.lblOld = New System.Windows.Forms.Label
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
        Me.cmdCancel.Location = New System.Drawing.Point(302, 113)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(222, 113)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 25)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "&Ok"
        '
        'grpPassword
        '
        Me.grpPassword.Controls.Add(Me.pbxLogin)
        Me.grpPassword.Controls.Add(Me.txtCon)
        Me.grpPassword.Controls.Add(Me.lblConfirm)
        Me.grpPassword.Controls.Add(Me.txtNew)
        Me.grpPassword.Controls.Add(Me.lblNew)
        Me.grpPassword.Controls.Add(Me.txtPass)
        Me.grpPassword.Controls.Add(Me.lblOld)
        Me.grpPassword.Location = New System.Drawing.Point(6, 7)
        Me.grpPassword.Name = "grpPassword"
        Me.grpPassword.Size = New System.Drawing.Size(368, 100)
        Me.grpPassword.TabIndex = 11
        Me.grpPassword.Text = "Change Password"
        '
        'pbxLogin
        '
        Me.pbxLogin.EditValue = resources.GetObject("pbxLogin.EditValue")
        Me.pbxLogin.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.pbxLogin.Location = New System.Drawing.Point(8, 28)
        Me.pbxLogin.Name = "pbxLogin"
        Me.pbxLogin.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.pbxLogin.Properties.Appearance.Options.UseBackColor = True
        Me.pbxLogin.Properties.ShowMenu = False
        Me.pbxLogin.Size = New System.Drawing.Size(64, 64)
        Me.pbxLogin.TabIndex = 12
        '
        'txtCon
        '
        Me.txtCon.EditValue = ""
        Me.txtCon.Location = New System.Drawing.Point(192, 72)
        Me.txtCon.Name = "txtCon"
        Me.txtCon.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCon.Size = New System.Drawing.Size(168, 20)
        Me.txtCon.TabIndex = 11
        '
        'lblConfirm
        '
        Me.lblConfirm.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConfirm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConfirm.Location = New System.Drawing.Point(84, 75)
        Me.lblConfirm.Name = "lblConfirm"
        Me.lblConfirm.Size = New System.Drawing.Size(120, 16)
        Me.lblConfirm.TabIndex = 10
        Me.lblConfirm.Text = "Confirm Password:"
        '
        'txtNew
        '
        Me.txtNew.EditValue = ""
        Me.txtNew.Location = New System.Drawing.Point(192, 48)
        Me.txtNew.Name = "txtNew"
        Me.txtNew.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNew.Size = New System.Drawing.Size(168, 20)
        Me.txtNew.TabIndex = 9
        '
        'lblNew
        '
        Me.lblNew.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNew.Location = New System.Drawing.Point(84, 51)
        Me.lblNew.Name = "lblNew"
        Me.lblNew.Size = New System.Drawing.Size(96, 16)
        Me.lblNew.TabIndex = 8
        Me.lblNew.Text = "New Password:"
        '
        'txtPass
        '
        Me.txtPass.EditValue = ""
        Me.txtPass.Location = New System.Drawing.Point(192, 24)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(168, 20)
        Me.txtPass.TabIndex = 0
        '
        'lblOld
        '
        Me.lblOld.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOld.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOld.Location = New System.Drawing.Point(84, 24)
        Me.lblOld.Name = "lblOld"
        Me.lblOld.Size = New System.Drawing.Size(88, 16)
        Me.lblOld.TabIndex = 6
        Me.lblOld.Text = "Old Password:"
        '
        'frmChangePassword
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(382, 141)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.grpPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Password"
        CType(Me.grpPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPassword.ResumeLayout(False)
        CType(Me.pbxLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNew.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPass.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
