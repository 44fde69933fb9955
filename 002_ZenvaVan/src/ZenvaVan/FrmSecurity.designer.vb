Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSecurity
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSecurity))
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        ToolTipItem2 = New DevExpress.Utils.ToolTipItem
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.grpSecurity = New DevExpress.XtraEditors.GroupControl
        Me.lblExportMsg = New DevExpress.XtraEditors.LabelControl
        Me.DefaultToolTipController1 = New DevExpress.Utils.DefaultToolTipController(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.tabctrlUG = New DevExpress.XtraTab.XtraTabControl
        Me.tabUser = New DevExpress.XtraTab.XtraTabPage
        Me.ilbxUser = New DevExpress.XtraEditors.ImageListBoxControl
        Me.tabGroup = New DevExpress.XtraTab.XtraTabPage
        Me.ilbxGroup = New DevExpress.XtraEditors.ImageListBoxControl
        Me.clbxOherRight = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.clboxRight = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSecurity.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.tabctrlUG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabctrlUG.SuspendLayout()
        Me.tabUser.SuspendLayout()
        CType(Me.ilbxUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGroup.SuspendLayout()
        CType(Me.ilbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbxOherRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clboxRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAdd
        '
        Me.cmdAdd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAdd.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.cmdAdd.Location = New System.Drawing.Point(386, 269)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(60, 21)
        Me.cmdAdd.TabIndex = 10
        Me.cmdAdd.Text = "&Add"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(452, 269)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 21)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        '
        'grpSecurity
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.grpSecurity, DevExpress.Utils.DefaultBoolean.[Default])
        Me.grpSecurity.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpSecurity.AppearanceCaption.Options.UseFont = True
        Me.grpSecurity.Controls.Add(Me.lblExportMsg)
        Me.grpSecurity.Controls.Add(Me.clbxOherRight)
        Me.grpSecurity.Controls.Add(Me.clboxRight)
        Me.grpSecurity.Location = New System.Drawing.Point(204, 7)
        Me.grpSecurity.Name = "grpSecurity"
        Me.grpSecurity.Size = New System.Drawing.Size(294, 213)
        Me.grpSecurity.TabIndex = 7
        Me.grpSecurity.Text = "Security Options"
        '
        'lblExportMsg
        '
        Me.lblExportMsg.Appearance.BackColor = System.Drawing.Color.White
        Me.lblExportMsg.Appearance.Image = CType(resources.GetObject("lblExportMsg.Appearance.Image"), System.Drawing.Image)
        Me.lblExportMsg.Appearance.Options.UseBackColor = True
        Me.lblExportMsg.Appearance.Options.UseImage = True
        Me.lblExportMsg.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblExportMsg.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.lblExportMsg.Location = New System.Drawing.Point(63, 174)
        Me.lblExportMsg.Name = "lblExportMsg"
        Me.lblExportMsg.Size = New System.Drawing.Size(16, 16)
        ToolTipTitleItem7.Text = "Important Export Note"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = resources.GetString("ToolTipItem2.Text")
        SuperToolTip2.Items.Add(ToolTipTitleItem7)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.lblExportMsg.SuperTip = SuperToolTip2
        Me.lblExportMsg.TabIndex = 1
        Me.lblExportMsg.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'DefaultToolTipController1
        '
        Me.DefaultToolTipController1.DefaultController.AutoPopDelay = 30000
        Me.DefaultToolTipController1.DefaultController.IconSize = DevExpress.Utils.ToolTipIconSize.Large
        Me.DefaultToolTipController1.DefaultController.InitialDelay = 1
        Me.DefaultToolTipController1.DefaultController.Rounded = True
        '
        'PanelControl1
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.PanelControl1, DevExpress.Utils.DefaultBoolean.[Default])
        Me.PanelControl1.Controls.Add(Me.grpSecurity)
        Me.PanelControl1.Controls.Add(Me.tabctrlUG)
        Me.PanelControl1.Location = New System.Drawing.Point(7, 33)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(505, 230)
        Me.PanelControl1.TabIndex = 11
        '
        'tabctrlUG
        '
        Me.tabctrlUG.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabctrlUG.Appearance.Options.UseBackColor = True
        Me.tabctrlUG.Location = New System.Drawing.Point(7, 5)
        Me.tabctrlUG.Name = "tabctrlUG"
        Me.tabctrlUG.SelectedTabPage = Me.tabUser
        Me.tabctrlUG.Size = New System.Drawing.Size(191, 215)
        Me.tabctrlUG.TabIndex = 9
        Me.tabctrlUG.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabUser, Me.tabGroup})
        '
        'tabUser
        '
        Me.tabUser.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabUser.Appearance.PageClient.Options.UseBackColor = True
        Me.tabUser.Controls.Add(Me.ilbxUser)
        Me.tabUser.Name = "tabUser"
        Me.tabUser.Size = New System.Drawing.Size(184, 186)
        Me.tabUser.Tag = "Users"
        Me.tabUser.Text = "&Users"
        '
        'ilbxUser
        '
        Me.ilbxUser.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ilbxUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilbxUser.ItemHeight = 18
        Me.ilbxUser.Location = New System.Drawing.Point(0, 0)
        Me.ilbxUser.Name = "ilbxUser"
        Me.ilbxUser.Size = New System.Drawing.Size(184, 186)
        Me.ilbxUser.TabIndex = 5
        '
        'tabGroup
        '
        Me.tabGroup.Controls.Add(Me.ilbxGroup)
        Me.tabGroup.Name = "tabGroup"
        Me.tabGroup.Size = New System.Drawing.Size(184, 186)
        Me.tabGroup.Tag = "Groups"
        Me.tabGroup.Text = "&Groups"
        '
        'ilbxGroup
        '
        Me.ilbxGroup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ilbxGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilbxGroup.ItemHeight = 18
        Me.ilbxGroup.Location = New System.Drawing.Point(0, 0)
        Me.ilbxGroup.Name = "ilbxGroup"
        Me.ilbxGroup.Size = New System.Drawing.Size(184, 186)
        Me.ilbxGroup.TabIndex = 1
        '
        'clbxOherRight
        '
        Me.clbxOherRight.CheckOnClick = True
        Me.clbxOherRight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.clbxOherRight.ItemHeight = 20
        Me.clbxOherRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("New Folder"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Export"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Set Available Profiles")})
        Me.clbxOherRight.Location = New System.Drawing.Point(7, 151)
        Me.clbxOherRight.MultiColumn = True
        Me.clbxOherRight.Name = "clbxOherRight"
        Me.clbxOherRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clbxOherRight.Size = New System.Drawing.Size(279, 54)
        Me.clbxOherRight.TabIndex = 0
        '
        'clboxRight
        '
        Me.clboxRight.CheckOnClick = True
        Me.clboxRight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.clboxRight.ItemHeight = 20
        Me.clboxRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("List"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Preview"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Read"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("New File"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("New Version/Check out"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Undo Checkout"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Overwrite/Delete"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Security"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Owner")})
        Me.clboxRight.Location = New System.Drawing.Point(7, 27)
        Me.clboxRight.MultiColumn = True
        Me.clboxRight.Name = "clboxRight"
        Me.clboxRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clboxRight.Size = New System.Drawing.Size(279, 118)
        Me.clboxRight.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(0, 16)
        Me.lblTitle.TabIndex = 12
        '
        'FrmSecurity
        '
        Me.AcceptButton = Me.cmdAdd
        Me.DefaultToolTipController1.SetAllowHtmlText(Me, DevExpress.Utils.DefaultBoolean.[Default])
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(521, 295)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSecurity"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Assign Security"
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSecurity.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.tabctrlUG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabctrlUG.ResumeLayout(False)
        Me.tabUser.ResumeLayout(False)
        CType(Me.ilbxUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGroup.ResumeLayout(False)
        CType(Me.ilbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbxOherRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clboxRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpSecurity As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clbxOherRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents clboxRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents tabctrlUG As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ilbxUser As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents tabGroup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ilbxGroup As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblExportMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DefaultToolTipController1 As DevExpress.Utils.DefaultToolTipController
End Class
End Namespace
