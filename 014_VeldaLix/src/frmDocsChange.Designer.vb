<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocsChange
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocsChange))
        Me.pnlDocsService = New DevExpress.XtraEditors.PanelControl
        Me.lblDocsUserexample = New DevExpress.XtraEditors.LabelControl
        Me.pnlNetworkNote = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.lblDocsNote = New DevExpress.XtraEditors.LabelControl
        Me.txtDocsRecpwd = New DevExpress.XtraEditors.TextEdit
        Me.txtDocspwd = New DevExpress.XtraEditors.TextEdit
        Me.txtDocsUser = New DevExpress.XtraEditors.TextEdit
        Me.lblDocsReconfirmPwd = New DevExpress.XtraEditors.LabelControl
        Me.lblDocspwd = New DevExpress.XtraEditors.LabelControl
        Me.lblDocsUser = New DevExpress.XtraEditors.LabelControl
        Me.lblDVService = New DevExpress.XtraEditors.LabelControl
        Me.pnlPath = New DevExpress.XtraEditors.PanelControl
        Me.txtDocsLocation = New DevExpress.XtraEditors.TextEdit
        Me.lblDocsPath = New DevExpress.XtraEditors.LabelControl
        Me.pnlLocalDrive = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.lblLocalDrive = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.btnDocsBrowse = New DevExpress.XtraEditors.SimpleButton
        Me.lblDocsLocation = New DevExpress.XtraEditors.LabelControl
        Me.rgDocsLocation = New DevExpress.XtraEditors.RadioGroup
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.grpRepLocation = New DevExpress.XtraEditors.GroupControl
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        CType(Me.pnlDocsService, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocsService.SuspendLayout()
        CType(Me.pnlNetworkNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNetworkNote.SuspendLayout()
        CType(Me.txtDocsRecpwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocspwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocsUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPath.SuspendLayout()
        CType(Me.txtDocsLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLocalDrive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLocalDrive.SuspendLayout()
        CType(Me.rgDocsLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRepLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRepLocation.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDocsService
        '
        Me.pnlDocsService.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocsService.Controls.Add(Me.lblDocsUserexample)
        Me.pnlDocsService.Controls.Add(Me.pnlNetworkNote)
        Me.pnlDocsService.Controls.Add(Me.txtDocsRecpwd)
        Me.pnlDocsService.Controls.Add(Me.txtDocspwd)
        Me.pnlDocsService.Controls.Add(Me.txtDocsUser)
        Me.pnlDocsService.Controls.Add(Me.lblDocsReconfirmPwd)
        Me.pnlDocsService.Controls.Add(Me.lblDocspwd)
        Me.pnlDocsService.Controls.Add(Me.lblDocsUser)
        Me.pnlDocsService.Controls.Add(Me.lblDVService)
        Me.pnlDocsService.Location = New System.Drawing.Point(8, 59)
        Me.pnlDocsService.Name = "pnlDocsService"
        Me.pnlDocsService.Size = New System.Drawing.Size(597, 175)
        Me.pnlDocsService.TabIndex = 2
        '
        'lblDocsUserexample
        '
        Me.lblDocsUserexample.Location = New System.Drawing.Point(260, 41)
        Me.lblDocsUserexample.Name = "lblDocsUserexample"
        Me.lblDocsUserexample.Size = New System.Drawing.Size(116, 13)
        Me.lblDocsUserexample.TabIndex = 8
        Me.lblDocsUserexample.Text = "(e.g. domain\username)"
        '
        'pnlNetworkNote
        '
        Me.pnlNetworkNote.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlNetworkNote.Appearance.Options.UseBackColor = True
        Me.pnlNetworkNote.Controls.Add(Me.LabelControl1)
        Me.pnlNetworkNote.Controls.Add(Me.lblDocsNote)
        Me.pnlNetworkNote.Location = New System.Drawing.Point(15, 129)
        Me.pnlNetworkNote.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlNetworkNote.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlNetworkNote.Name = "pnlNetworkNote"
        Me.pnlNetworkNote.Size = New System.Drawing.Size(563, 43)
        Me.pnlNetworkNote.TabIndex = 7
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Image = CType(resources.GetObject("LabelControl1.Appearance.Image"), System.Drawing.Image)
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseImage = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftTop
        Me.LabelControl1.Location = New System.Drawing.Point(6, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(61, 17)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "Notes:"
        '
        'lblDocsNote
        '
        Me.lblDocsNote.AllowHtmlString = True
        Me.lblDocsNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDocsNote.Appearance.Options.UseBackColor = True
        Me.lblDocsNote.Appearance.Options.UseTextOptions = True
        Me.lblDocsNote.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblDocsNote.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDocsNote.Location = New System.Drawing.Point(74, 4)
        Me.lblDocsNote.Name = "lblDocsNote"
        Me.lblDocsNote.Size = New System.Drawing.Size(487, 35)
        Me.lblDocsNote.TabIndex = 0
        Me.lblDocsNote.Text = "The above domain user should have full read/write access to the netowrk location" & _
            " specified above in order for the Melranex services to perform all file operatio" & _
            "ns."
        '
        'txtDocsRecpwd
        '
        Me.txtDocsRecpwd.Location = New System.Drawing.Point(81, 99)
        Me.txtDocsRecpwd.Name = "txtDocsRecpwd"
        Me.txtDocsRecpwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDocsRecpwd.Size = New System.Drawing.Size(176, 20)
        Me.txtDocsRecpwd.TabIndex = 2
        '
        'txtDocspwd
        '
        Me.txtDocspwd.Location = New System.Drawing.Point(81, 69)
        Me.txtDocspwd.Name = "txtDocspwd"
        Me.txtDocspwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDocspwd.Size = New System.Drawing.Size(176, 20)
        Me.txtDocspwd.TabIndex = 1
        '
        'txtDocsUser
        '
        Me.txtDocsUser.EditValue = ""
        Me.txtDocsUser.Location = New System.Drawing.Point(81, 39)
        Me.txtDocsUser.Name = "txtDocsUser"
        Me.txtDocsUser.Size = New System.Drawing.Size(176, 20)
        Me.txtDocsUser.TabIndex = 0
        '
        'lblDocsReconfirmPwd
        '
        Me.lblDocsReconfirmPwd.Location = New System.Drawing.Point(13, 101)
        Me.lblDocsReconfirmPwd.Name = "lblDocsReconfirmPwd"
        Me.lblDocsReconfirmPwd.Size = New System.Drawing.Size(52, 13)
        Me.lblDocsReconfirmPwd.TabIndex = 3
        Me.lblDocsReconfirmPwd.Text = "Reconfirm:"
        '
        'lblDocspwd
        '
        Me.lblDocspwd.Location = New System.Drawing.Point(13, 71)
        Me.lblDocspwd.Name = "lblDocspwd"
        Me.lblDocspwd.Size = New System.Drawing.Size(50, 13)
        Me.lblDocspwd.TabIndex = 2
        Me.lblDocspwd.Text = "Password:"
        '
        'lblDocsUser
        '
        Me.lblDocsUser.Location = New System.Drawing.Point(13, 41)
        Me.lblDocsUser.Name = "lblDocsUser"
        Me.lblDocsUser.Size = New System.Drawing.Size(64, 13)
        Me.lblDocsUser.TabIndex = 1
        Me.lblDocsUser.Text = "Domain User:"
        '
        'lblDVService
        '
        Me.lblDVService.Location = New System.Drawing.Point(13, 11)
        Me.lblDVService.Name = "lblDVService"
        Me.lblDVService.Size = New System.Drawing.Size(392, 13)
        Me.lblDVService.TabIndex = 0
        Me.lblDVService.Text = "Run Melranex services as following domain user with full access to above location" & _
            ""
        '
        'pnlPath
        '
        Me.pnlPath.Controls.Add(Me.txtDocsLocation)
        Me.pnlPath.Controls.Add(Me.lblDocsPath)
        Me.pnlPath.Location = New System.Drawing.Point(21, 22)
        Me.pnlPath.Name = "pnlPath"
        Me.pnlPath.Size = New System.Drawing.Size(401, 22)
        Me.pnlPath.TabIndex = 0
        '
        'txtDocsLocation
        '
        Me.txtDocsLocation.EditValue = ""
        Me.txtDocsLocation.Location = New System.Drawing.Point(2, 1)
        Me.txtDocsLocation.Name = "txtDocsLocation"
        Me.txtDocsLocation.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDocsLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDocsLocation.Size = New System.Drawing.Size(320, 18)
        Me.txtDocsLocation.TabIndex = 0
        '
        'lblDocsPath
        '
        Me.lblDocsPath.AllowHtmlString = True
        Me.lblDocsPath.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDocsPath.Location = New System.Drawing.Point(328, 4)
        Me.lblDocsPath.Name = "lblDocsPath"
        Me.lblDocsPath.Size = New System.Drawing.Size(82, 13)
        Me.lblDocsPath.TabIndex = 5
        Me.lblDocsPath.Text = "\<b>DVPro Data</b>"
        '
        'pnlLocalDrive
        '
        Me.pnlLocalDrive.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlLocalDrive.Appearance.Options.UseBackColor = True
        Me.pnlLocalDrive.Controls.Add(Me.LabelControl2)
        Me.pnlLocalDrive.Controls.Add(Me.lblLocalDrive)
        Me.pnlLocalDrive.Location = New System.Drawing.Point(466, 18)
        Me.pnlLocalDrive.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlLocalDrive.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlLocalDrive.Name = "pnlLocalDrive"
        Me.pnlLocalDrive.Size = New System.Drawing.Size(563, 65)
        Me.pnlLocalDrive.TabIndex = 15
        '
        'LabelControl2
        '
        Me.LabelControl2.AllowHtmlString = True
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseImage = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftTop
        Me.LabelControl2.Location = New System.Drawing.Point(8, 11)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(66, 18)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = "Notes:"
        '
        'lblLocalDrive
        '
        Me.lblLocalDrive.AllowHtmlString = True
        Me.lblLocalDrive.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblLocalDrive.Appearance.Options.UseBackColor = True
        Me.lblLocalDrive.Appearance.Options.UseTextOptions = True
        Me.lblLocalDrive.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblLocalDrive.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblLocalDrive.Location = New System.Drawing.Point(76, 8)
        Me.lblLocalDrive.Name = "lblLocalDrive"
        Me.lblLocalDrive.Padding = New System.Windows.Forms.Padding(2)
        Me.lblLocalDrive.Size = New System.Drawing.Size(480, 54)
        Me.lblLocalDrive.TabIndex = 0
        Me.lblLocalDrive.Text = resources.GetString("lblLocalDrive.Text")
        '
        'LabelControl7
        '
        Me.LabelControl7.AllowHtmlString = True
        Me.LabelControl7.Location = New System.Drawing.Point(18, 31)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(331, 14)
        Me.LabelControl7.TabIndex = 14
        Me.LabelControl7.Text = "<b>Choose one of the following options for documents storage</b>"
        '
        'btnDocsBrowse
        '
        Me.btnDocsBrowse.Location = New System.Drawing.Point(428, 22)
        Me.btnDocsBrowse.Name = "btnDocsBrowse"
        Me.btnDocsBrowse.Size = New System.Drawing.Size(25, 20)
        Me.btnDocsBrowse.TabIndex = 1
        Me.btnDocsBrowse.Text = "..."
        '
        'lblDocsLocation
        '
        Me.lblDocsLocation.AllowHtmlString = True
        Me.lblDocsLocation.Location = New System.Drawing.Point(21, 6)
        Me.lblDocsLocation.Name = "lblDocsLocation"
        Me.lblDocsLocation.Size = New System.Drawing.Size(137, 14)
        Me.lblDocsLocation.TabIndex = 11
        Me.lblDocsLocation.Text = "Documents storage location:"
        '
        'rgDocsLocation
        '
        Me.rgDocsLocation.Location = New System.Drawing.Point(7, 3)
        Me.rgDocsLocation.Name = "rgDocsLocation"
        Me.rgDocsLocation.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgDocsLocation.Properties.Appearance.Options.UseBackColor = True
        Me.rgDocsLocation.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgDocsLocation.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Local Drive"), New DevExpress.XtraEditors.Controls.RadioGroupItem(True, "Network Share or NAS Device ")})
        Me.rgDocsLocation.Size = New System.Drawing.Size(371, 25)
        Me.rgDocsLocation.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(494, 362)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 21)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(573, 362)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'grpRepLocation
        '
        Me.grpRepLocation.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpRepLocation.AppearanceCaption.Options.UseFont = True
        Me.grpRepLocation.Controls.Add(Me.PanelControl2)
        Me.grpRepLocation.Controls.Add(Me.PanelControl1)
        Me.grpRepLocation.Controls.Add(Me.LabelControl7)
        Me.grpRepLocation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpRepLocation.Location = New System.Drawing.Point(10, 10)
        Me.grpRepLocation.Name = "grpRepLocation"
        Me.grpRepLocation.Size = New System.Drawing.Size(636, 345)
        Me.grpRepLocation.TabIndex = 0
        Me.grpRepLocation.Text = "Repository Location"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.rgDocsLocation)
        Me.PanelControl2.Location = New System.Drawing.Point(18, 48)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(383, 28)
        Me.PanelControl2.TabIndex = 0
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.pnlDocsService)
        Me.PanelControl1.Controls.Add(Me.pnlLocalDrive)
        Me.PanelControl1.Controls.Add(Me.pnlPath)
        Me.PanelControl1.Controls.Add(Me.btnDocsBrowse)
        Me.PanelControl1.Controls.Add(Me.lblDocsLocation)
        Me.PanelControl1.Location = New System.Drawing.Point(18, 89)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(606, 244)
        Me.PanelControl1.TabIndex = 1
        '
        'frmDocsChange
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(656, 390)
        Me.Controls.Add(Me.grpRepLocation)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.LookAndFeel.SkinName = "iMaginary"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDocsChange"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Repository Location"
        CType(Me.pnlDocsService, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocsService.ResumeLayout(False)
        Me.pnlDocsService.PerformLayout()
        CType(Me.pnlNetworkNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNetworkNote.ResumeLayout(False)
        CType(Me.txtDocsRecpwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocspwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocsUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPath.ResumeLayout(False)
        CType(Me.txtDocsLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLocalDrive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLocalDrive.ResumeLayout(False)
        CType(Me.rgDocsLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRepLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRepLocation.ResumeLayout(False)
        Me.grpRepLocation.PerformLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlDocsService As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblDocsUserexample As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlNetworkNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblDocsNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDocsRecpwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDocspwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDocsUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDocsReconfirmPwd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocspwd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocsUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDVService As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlPath As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtDocsLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDocsPath As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlLocalDrive As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLocalDrive As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnDocsBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblDocsLocation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rgDocsLocation As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpRepLocation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
End Class
