Namespace DranoLia
Partial Class frmGroup
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpUser As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clbxUser As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents grpRights As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GrpGroupDetail As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblDescr As System.Windows.Forms.Label
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblname As System.Windows.Forms.Label
    Friend WithEvents grpSecurity As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clbxFileRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clbxAppRight As DevExpress.XtraEditors.CheckedListBoxControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpUser = New DevExpress.XtraEditors.GroupControl
        Me.clbxUser = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.grpRights = New DevExpress.XtraEditors.GroupControl
        Me.clbxAppRight = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.GrpGroupDetail = New DevExpress.XtraEditors.GroupControl
        Me.lblDescr = New System.Windows.Forms.Label
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.lblname = New System.Windows.Forms.Label
        Me.grpSecurity = New DevExpress.XtraEditors.GroupControl
        Me.clbxFileRight = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        CType(Me.grpUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUser.SuspendLayout()
        CType(Me.clbxUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRights.SuspendLayout()
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpGroupDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpGroupDetail.SuspendLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSecurity.SuspendLayout()
        CType(Me.clbxFileRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpUser
        '
        Me.grpUser.Controls.Add(Me.clbxUser)
        Me.grpUser.DockPadding.All = 4
        Me.grpUser.Location = New System.Drawing.Point(6, 93)
        Me.grpUser.Name = "grpUser"
        Me.grpUser.Size = New System.Drawing.Size(135, 207)
        Me.grpUser.TabIndex = 3
        Me.grpUser.Text = "Users"
        '
        'clbxUser
        '
        Me.clbxUser.CheckOnClick = True
        Me.clbxUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbxUser.ItemHeight = 20
        Me.clbxUser.Location = New System.Drawing.Point(6, 24)
        Me.clbxUser.Name = "clbxUser"
        Me.clbxUser.Size = New System.Drawing.Size(123, 177)
        Me.clbxUser.TabIndex = 4
        '
        'grpRights
        '
        Me.grpRights.Controls.Add(Me.clbxAppRight)
        Me.grpRights.DockPadding.All = 4
        Me.grpRights.Location = New System.Drawing.Point(282, 93)
        Me.grpRights.Name = "grpRights"
        Me.grpRights.Size = New System.Drawing.Size(142, 207)
        Me.grpRights.TabIndex = 7
        Me.grpRights.Text = "System Rights"
        '
        'clbxAppRight
        '
        Me.clbxAppRight.CheckOnClick = True
        Me.clbxAppRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbxAppRight.ItemHeight = 17
        Me.clbxAppRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Audit Query"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Edit Profile/Property")})
        Me.clbxAppRight.Location = New System.Drawing.Point(6, 24)
        Me.clbxAppRight.Name = "clbxAppRight"
        Me.clbxAppRight.Size = New System.Drawing.Size(130, 177)
        Me.clbxAppRight.TabIndex = 19
        '
        'GrpGroupDetail
        '
        Me.GrpGroupDetail.Controls.Add(Me.lblDescr)
        Me.GrpGroupDetail.Controls.Add(Me.txtDesc)
        Me.GrpGroupDetail.Controls.Add(Me.txtName)
        Me.GrpGroupDetail.Controls.Add(Me.lblname)
        Me.GrpGroupDetail.Location = New System.Drawing.Point(6, 6)
        Me.GrpGroupDetail.Name = "GrpGroupDetail"
        Me.GrpGroupDetail.Size = New System.Drawing.Size(418, 80)
        Me.GrpGroupDetail.TabIndex = 0
        Me.GrpGroupDetail.Text = "Group Details"
        '
        'lblDescr
        '
        Me.lblDescr.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblDescr.Location = New System.Drawing.Point(10, 53)
        Me.lblDescr.Name = "lblDescr"
        Me.lblDescr.Size = New System.Drawing.Size(64, 16)
        Me.lblDescr.TabIndex = 2
        Me.lblDescr.Text = "Description:"
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(74, 53)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 200
        Me.txtDesc.Size = New System.Drawing.Size(339, 20)
        Me.txtDesc.TabIndex = 2
        '
        'txtName
        '
        Me.txtName.EditValue = ""
        Me.txtName.Location = New System.Drawing.Point(74, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 100
        Me.txtName.Size = New System.Drawing.Size(339, 20)
        Me.txtName.TabIndex = 1
        '
        'lblname
        '
        Me.lblname.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblname.Location = New System.Drawing.Point(10, 26)
        Me.lblname.Name = "lblname"
        Me.lblname.Size = New System.Drawing.Size(64, 16)
        Me.lblname.TabIndex = 0
        Me.lblname.Text = "Name:"
        '
        'grpSecurity
        '
        Me.grpSecurity.Controls.Add(Me.clbxFileRight)
        Me.grpSecurity.DockPadding.All = 4
        Me.grpSecurity.Location = New System.Drawing.Point(144, 93)
        Me.grpSecurity.Name = "grpSecurity"
        Me.grpSecurity.Size = New System.Drawing.Size(135, 207)
        Me.grpSecurity.TabIndex = 5
        Me.grpSecurity.Text = "Security Options"
        '
        'clbxFileRight
        '
        Me.clbxFileRight.CheckOnClick = True
        Me.clbxFileRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbxFileRight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.clbxFileRight.ItemHeight = 19
        Me.clbxFileRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("List"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Read"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("New Version"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Overwrite"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Delete"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Profile"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Undo Checkout"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Security"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Owner")})
        Me.clbxFileRight.Location = New System.Drawing.Point(6, 24)
        Me.clbxFileRight.Name = "clbxFileRight"
        Me.clbxFileRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clbxFileRight.Size = New System.Drawing.Size(123, 177)
        Me.clbxFileRight.TabIndex = 6
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(350, 306)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 25)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "&Close"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(270, 306)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(72, 25)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "&Save"
        '
        'frmGroup
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(424, 333)
        Me.Controls.Add(Me.grpUser)
        Me.Controls.Add(Me.grpRights)
        Me.Controls.Add(Me.GrpGroupDetail)
        Me.Controls.Add(Me.grpSecurity)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Group"
        CType(Me.grpUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUser.ResumeLayout(False)
        CType(Me.clbxUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRights.ResumeLayout(False)
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpGroupDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpGroupDetail.ResumeLayout(False)
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSecurity.ResumeLayout(False)
        CType(Me.clbxFileRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
