Namespace ZenvaVan
Partial Class frmLogin
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpLogin As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPasswd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnConnect As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtPasswd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents defLookFeelLogin As DevExpress.LookAndFeel.DefaultLookAndFeel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.grpLogin = New DevExpress.XtraEditors.GroupControl
        Me.PicLogin = New DevExpress.XtraEditors.PictureEdit
        Me.popUpConThemes = New DevExpress.XtraEditors.PopupContainerEdit
        Me.PopupContainerControlThemes = New DevExpress.XtraEditors.PopupContainerControl
        Me.gdThemes = New DevExpress.XtraGrid.GridControl
        Me.gvThemes = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lblTheme = New DevExpress.XtraEditors.LabelControl
        Me.cbxRemPass = New DevExpress.XtraEditors.CheckEdit
        Me.txtPasswd = New DevExpress.XtraEditors.TextEdit
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit
        Me.lblPasswd = New DevExpress.XtraEditors.LabelControl
        Me.lblUser = New DevExpress.XtraEditors.LabelControl
        Me.btnConnect = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.defLookFeelLogin = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.cmdOption = New DevExpress.XtraEditors.SimpleButton
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.txtDocsServer = New DevExpress.XtraEditors.TextEdit
        Me.lblServer = New DevExpress.XtraEditors.LabelControl
        Me.lblservername = New DevExpress.XtraEditors.LabelControl
        Me.pnlServerName = New DevExpress.XtraEditors.PanelControl
        Me.cmdVerify = New DevExpress.XtraEditors.SimpleButton
        CType(Me.grpLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLogin.SuspendLayout()
        CType(Me.PicLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popUpConThemes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupContainerControlThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControlThemes.SuspendLayout()
        CType(Me.gdThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxRemPass.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPasswd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocsServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlServerName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlServerName.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpLogin
        '
        Me.grpLogin.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpLogin.AppearanceCaption.Options.UseFont = True
        Me.grpLogin.Controls.Add(Me.PicLogin)
        Me.grpLogin.Controls.Add(Me.popUpConThemes)
        Me.grpLogin.Controls.Add(Me.lblTheme)
        Me.grpLogin.Controls.Add(Me.cbxRemPass)
        Me.grpLogin.Controls.Add(Me.txtPasswd)
        Me.grpLogin.Controls.Add(Me.txtUserName)
        Me.grpLogin.Controls.Add(Me.lblPasswd)
        Me.grpLogin.Controls.Add(Me.lblUser)
        Me.grpLogin.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpLogin.Location = New System.Drawing.Point(10, 10)
        Me.grpLogin.Name = "grpLogin"
        Me.grpLogin.Size = New System.Drawing.Size(387, 136)
        Me.grpLogin.TabIndex = 0
        Me.grpLogin.Text = "User Login "
        '
        'PicLogin
        '
        Me.PicLogin.EditValue = My.Resources.Resources.client_Login
        Me.PicLogin.Location = New System.Drawing.Point(10, 28)
        Me.PicLogin.Name = "PicLogin"
        Me.PicLogin.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PicLogin.Properties.Appearance.Options.UseBackColor = True
        Me.PicLogin.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PicLogin.Properties.ShowMenu = False
        Me.PicLogin.Size = New System.Drawing.Size(72, 77)
        Me.PicLogin.TabIndex = 6
        '
        'popUpConThemes
        '
        Me.popUpConThemes.Location = New System.Drawing.Point(159, 90)
        Me.popUpConThemes.Name = "popUpConThemes"
        Me.popUpConThemes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.popUpConThemes.Properties.PopupControl = Me.PopupContainerControlThemes
        Me.popUpConThemes.Size = New System.Drawing.Size(149, 20)
        Me.popUpConThemes.TabIndex = 24
        '
        'PopupContainerControlThemes
        '
        Me.PopupContainerControlThemes.Controls.Add(Me.gdThemes)
        Me.PopupContainerControlThemes.Location = New System.Drawing.Point(282, 162)
        Me.PopupContainerControlThemes.Name = "PopupContainerControlThemes"
        Me.PopupContainerControlThemes.Size = New System.Drawing.Size(115, 300)
        Me.PopupContainerControlThemes.TabIndex = 25
        '
        'gdThemes
        '
        Me.gdThemes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdThemes.Location = New System.Drawing.Point(0, 0)
        Me.gdThemes.MainView = Me.gvThemes
        Me.gdThemes.Name = "gdThemes"
        Me.gdThemes.Size = New System.Drawing.Size(115, 300)
        Me.gdThemes.TabIndex = 20
        Me.gdThemes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvThemes})
        '
        'gvThemes
        '
        Me.gvThemes.GridControl = Me.gdThemes
        Me.gvThemes.Name = "gvThemes"
        Me.gvThemes.OptionsBehavior.Editable = False
        Me.gvThemes.OptionsMenu.EnableColumnMenu = False
        Me.gvThemes.OptionsMenu.EnableFooterMenu = False
        Me.gvThemes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvThemes.OptionsView.ShowColumnHeaders = False
        Me.gvThemes.OptionsView.ShowGroupPanel = False
        Me.gvThemes.OptionsView.ShowHorzLines = False
        Me.gvThemes.OptionsView.ShowIndicator = False
        Me.gvThemes.OptionsView.ShowPreviewLines = False
        Me.gvThemes.OptionsView.ShowVertLines = False
        '
        'lblTheme
        '
        Me.lblTheme.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTheme.Appearance.Options.UseBackColor = True
        Me.lblTheme.Appearance.Options.UseTextOptions = True
        Me.lblTheme.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblTheme.Location = New System.Drawing.Point(88, 92)
        Me.lblTheme.Name = "lblTheme"
        Me.lblTheme.Size = New System.Drawing.Size(66, 13)
        Me.lblTheme.TabIndex = 23
        Me.lblTheme.Text = "Visual Theme:"
        '
        'cbxRemPass
        '
        Me.cbxRemPass.Location = New System.Drawing.Point(157, 66)
        Me.cbxRemPass.Name = "cbxRemPass"
        Me.cbxRemPass.Properties.Caption = "Remember my password"
        Me.cbxRemPass.Size = New System.Drawing.Size(160, 18)
        Me.cbxRemPass.TabIndex = 2
        Me.cbxRemPass.Visible = False
        '
        'txtPasswd
        '
        Me.txtPasswd.EditValue = ""
        Me.txtPasswd.Location = New System.Drawing.Point(159, 44)
        Me.txtPasswd.Name = "txtPasswd"
        Me.txtPasswd.Properties.MaxLength = 75
        Me.txtPasswd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswd.Size = New System.Drawing.Size(198, 20)
        Me.txtPasswd.TabIndex = 1
        '
        'txtUserName
        '
        Me.txtUserName.EditValue = "admin"
        Me.txtUserName.Location = New System.Drawing.Point(159, 25)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Properties.MaxLength = 50
        Me.txtUserName.Size = New System.Drawing.Size(198, 20)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.Visible = False
        '
        'lblPasswd
        '
        Me.lblPasswd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblPasswd.Appearance.Options.UseBackColor = True
        Me.lblPasswd.Location = New System.Drawing.Point(104, 47)
        Me.lblPasswd.Name = "lblPasswd"
        Me.lblPasswd.Size = New System.Drawing.Size(53, 13)
        Me.lblPasswd.TabIndex = 4
        Me.lblPasswd.Text = "Password: "
        '
        'lblUser
        '
        Me.lblUser.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblUser.Appearance.Options.UseBackColor = True
        Me.lblUser.Location = New System.Drawing.Point(104, 27)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(26, 13)
        Me.lblUser.TabIndex = 3
        Me.lblUser.Text = "User:"
        Me.lblUser.Visible = False
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(245, 152)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(73, 21)
        Me.btnConnect.TabIndex = 3
        Me.btnConnect.Text = "Connect"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(324, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Close"
        '
        'defLookFeelLogin
        '
        Me.defLookFeelLogin.LookAndFeel.SkinName = "iMaginary"
        '
        'cmdOption
        '
        Me.cmdOption.Appearance.Options.UseTextOptions = True
        Me.cmdOption.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cmdOption.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.cmdOption.ImageIndex = 0
        Me.cmdOption.ImageList = Me.ImageCollection1
        Me.cmdOption.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.cmdOption.Location = New System.Drawing.Point(10, 152)
        Me.cmdOption.Name = "cmdOption"
        Me.cmdOption.Size = New System.Drawing.Size(67, 21)
        Me.cmdOption.TabIndex = 5
        Me.cmdOption.Text = "Options..."
        Me.cmdOption.Visible = False
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(8, 8)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "nextGreydown.gif")
        Me.ImageCollection1.Images.SetKeyName(1, "nextGreyup.gif")
        '
        'txtDocsServer
        '
        Me.txtDocsServer.EditValue = ""
        Me.txtDocsServer.Location = New System.Drawing.Point(99, 21)
        Me.txtDocsServer.Name = "txtDocsServer"
        Me.txtDocsServer.Properties.MaxLength = 75
        Me.txtDocsServer.Size = New System.Drawing.Size(149, 20)
        Me.txtDocsServer.TabIndex = 6
        Me.txtDocsServer.Visible = False
        '
        'lblServer
        '
        Me.lblServer.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblServer.Appearance.Options.UseBackColor = True
        Me.lblServer.Location = New System.Drawing.Point(10, 23)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(86, 13)
        Me.lblServer.TabIndex = 7
        Me.lblServer.Text = "Melranex Server:"
        Me.lblServer.Visible = False
        '
        'lblservername
        '
        Me.lblservername.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblservername.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.lblservername.Appearance.Options.UseBackColor = True
        Me.lblservername.Appearance.Options.UseFont = True
        Me.lblservername.Location = New System.Drawing.Point(99, 4)
        Me.lblservername.Name = "lblservername"
        Me.lblservername.Size = New System.Drawing.Size(124, 13)
        Me.lblservername.TabIndex = 8
        Me.lblservername.Text = "(Hostname or IP address)"
        Me.lblservername.Visible = False
        '
        'pnlServerName
        '
        Me.pnlServerName.Controls.Add(Me.cmdVerify)
        Me.pnlServerName.Controls.Add(Me.lblservername)
        Me.pnlServerName.Controls.Add(Me.txtDocsServer)
        Me.pnlServerName.Controls.Add(Me.lblServer)
        Me.pnlServerName.Location = New System.Drawing.Point(10, 183)
        Me.pnlServerName.Name = "pnlServerName"
        Me.pnlServerName.Size = New System.Drawing.Size(387, 82)
        Me.pnlServerName.TabIndex = 9
        Me.pnlServerName.Visible = False
        '
        'cmdVerify
        '
        Me.cmdVerify.Location = New System.Drawing.Point(254, 20)
        Me.cmdVerify.Name = "cmdVerify"
        Me.cmdVerify.Size = New System.Drawing.Size(58, 21)
        Me.cmdVerify.TabIndex = 10
        Me.cmdVerify.Text = "Verify"
        Me.cmdVerify.Visible = False
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btnConnect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 275)
        Me.Controls.Add(Me.pnlServerName)
        Me.Controls.Add(Me.PopupContainerControlThemes)
        Me.Controls.Add(Me.cmdOption)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConnect)
        Me.Controls.Add(Me.grpLogin)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmLogin"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.grpLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLogin.ResumeLayout(False)
        Me.grpLogin.PerformLayout()
        CType(Me.PicLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popUpConThemes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupContainerControlThemes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControlThemes.ResumeLayout(False)
        CType(Me.gdThemes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvThemes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxRemPass.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPasswd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocsServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlServerName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlServerName.ResumeLayout(False)
        Me.pnlServerName.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxRemPass As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdOption As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDocsServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblservername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlServerName As DevExpress.XtraEditors.PanelControl
    Friend WithEvents popUpConThemes As DevExpress.XtraEditors.PopupContainerEdit
    Friend WithEvents lblTheme As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents PopupContainerControlThemes As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents gdThemes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvThemes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdVerify As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PicLogin As DevExpress.XtraEditors.PictureEdit

End Class
End Namespace
