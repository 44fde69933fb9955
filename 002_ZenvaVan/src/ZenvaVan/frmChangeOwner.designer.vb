Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeOwner
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gdUsers As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvUsers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblOwnerText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSelectOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlcahngeOwner As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkFolderFiles As DevExpress.XtraEditors.CheckEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gdUsers = New DevExpress.XtraGrid.GridControl()
        Me.gvUsers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.chkFolderFiles = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblOwnerText = New DevExpress.XtraEditors.LabelControl()
        Me.lblSelectOwner = New DevExpress.XtraEditors.LabelControl()
        Me.lblOwner = New DevExpress.XtraEditors.LabelControl()
        Me.pnlcahngeOwner = New DevExpress.XtraEditors.PanelControl()
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFolderFiles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlcahngeOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlcahngeOwner.SuspendLayout()
        Me.SuspendLayout()
        '
        'gdUsers
        '
        Me.gdUsers.Location = New System.Drawing.Point(7, 63)
        Me.gdUsers.MainView = Me.gvUsers
        Me.gdUsers.Name = "gdUsers"
        Me.gdUsers.Size = New System.Drawing.Size(280, 189)
        Me.gdUsers.TabIndex = 2
        Me.gdUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUsers})
        '
        'gvUsers
        '
        Me.gvUsers.GridControl = Me.gdUsers
        Me.gvUsers.Name = "gvUsers"
        Me.gvUsers.OptionsCustomization.AllowColumnMoving = False
        Me.gvUsers.OptionsCustomization.AllowColumnResizing = False
        Me.gvUsers.OptionsCustomization.AllowFilter = False
        Me.gvUsers.OptionsCustomization.AllowGroup = False
        Me.gvUsers.OptionsCustomization.AllowSort = False
        Me.gvUsers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvUsers.OptionsView.ShowGroupPanel = False
        Me.gvUsers.OptionsView.ShowIndicator = False
        '
        'chkFolderFiles
        '
        Me.chkFolderFiles.Location = New System.Drawing.Point(5, 258)
        Me.chkFolderFiles.Name = "chkFolderFiles"
        Me.chkFolderFiles.Properties.Caption = " Apply to subfolders and files"
        Me.chkFolderFiles.Size = New System.Drawing.Size(168, 19)
        Me.chkFolderFiles.TabIndex = 3
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(146, 296)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 21)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(231, 296)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'lblOwnerText
        '
        Me.lblOwnerText.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblOwnerText.Appearance.Options.UseFont = True
        Me.lblOwnerText.Location = New System.Drawing.Point(202, 10)
        Me.lblOwnerText.Name = "lblOwnerText"
        Me.lblOwnerText.Size = New System.Drawing.Size(38, 16)
        Me.lblOwnerText.TabIndex = 7
        Me.lblOwnerText.Text = "Owner"
        '
        'lblSelectOwner
        '
        Me.lblSelectOwner.Location = New System.Drawing.Point(7, 41)
        Me.lblSelectOwner.Name = "lblSelectOwner"
        Me.lblSelectOwner.Size = New System.Drawing.Size(92, 13)
        Me.lblSelectOwner.TabIndex = 8
        Me.lblSelectOwner.Text = "Select New Owner:"
        '
        'lblOwner
        '
        Me.lblOwner.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblOwner.Appearance.Options.UseFont = True
        Me.lblOwner.Location = New System.Drawing.Point(7, 10)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(189, 16)
        Me.lblOwner.TabIndex = 9
        Me.lblOwner.Text = "Subitems ownership override by:"
        '
        'pnlcahngeOwner
        '
        Me.pnlcahngeOwner.Controls.Add(Me.lblOwner)
        Me.pnlcahngeOwner.Controls.Add(Me.lblSelectOwner)
        Me.pnlcahngeOwner.Controls.Add(Me.lblOwnerText)
        Me.pnlcahngeOwner.Controls.Add(Me.chkFolderFiles)
        Me.pnlcahngeOwner.Controls.Add(Me.gdUsers)
        Me.pnlcahngeOwner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlcahngeOwner.Location = New System.Drawing.Point(10, 10)
        Me.pnlcahngeOwner.Name = "pnlcahngeOwner"
        Me.pnlcahngeOwner.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlcahngeOwner.Size = New System.Drawing.Size(294, 280)
        Me.pnlcahngeOwner.TabIndex = 10
        '
        'frmChangeOwner
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(314, 325)
        Me.Controls.Add(Me.pnlcahngeOwner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeOwner"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 35)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Owner"
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFolderFiles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlcahngeOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlcahngeOwner.ResumeLayout(False)
        Me.pnlcahngeOwner.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rpiuserchkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
End Namespace
