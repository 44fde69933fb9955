Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckin_new
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpoptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkNewVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblVersion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDelete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbxVersion As DevExpress.XtraEditors.TextEdit
    Public WithEvents ChkSubFolders As DevExpress.XtraEditors.CheckEdit
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpoptions = New DevExpress.XtraEditors.GroupControl
        Me.ChkSubFolders = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckout = New DevExpress.XtraEditors.CheckEdit
        Me.chkDelete = New DevExpress.XtraEditors.CheckEdit
        Me.tbxVersion = New DevExpress.XtraEditors.TextEdit
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl
        Me.chkNewVersion = New DevExpress.XtraEditors.CheckEdit
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.grpoptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpoptions.SuspendLayout()
        CType(Me.ChkSubFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbxVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpoptions
        '
        Me.grpoptions.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpoptions.AppearanceCaption.Options.UseFont = True
        Me.grpoptions.Controls.Add(Me.ChkSubFolders)
        Me.grpoptions.Controls.Add(Me.chkCheckout)
        Me.grpoptions.Controls.Add(Me.chkDelete)
        Me.grpoptions.Controls.Add(Me.tbxVersion)
        Me.grpoptions.Controls.Add(Me.lblVersion)
        Me.grpoptions.Controls.Add(Me.chkNewVersion)
        Me.grpoptions.Location = New System.Drawing.Point(8, 8)
        Me.grpoptions.Name = "grpoptions"
        Me.grpoptions.Size = New System.Drawing.Size(360, 184)
        Me.grpoptions.TabIndex = 0
        Me.grpoptions.Text = "Options"
        '
        'ChkSubFolders
        '
        Me.ChkSubFolders.Location = New System.Drawing.Point(14, 96)
        Me.ChkSubFolders.Name = "ChkSubFolders"
        Me.ChkSubFolders.Properties.Caption = "Include subfolders and files when check in folders"
        Me.ChkSubFolders.Size = New System.Drawing.Size(338, 19)
        Me.ChkSubFolders.TabIndex = 3
        '
        'chkCheckout
        '
        Me.chkCheckout.Location = New System.Drawing.Point(14, 144)
        Me.chkCheckout.Name = "chkCheckout"
        Me.chkCheckout.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckout.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCheckout.Properties.AutoHeight = False
        Me.chkCheckout.Properties.Caption = "Keep files checked out (Updates file to repository without checking them in)"
        Me.chkCheckout.Size = New System.Drawing.Size(338, 32)
        Me.chkCheckout.TabIndex = 5
        '
        'chkDelete
        '
        Me.chkDelete.Location = New System.Drawing.Point(14, 120)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDelete.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDelete.Properties.AutoHeight = False
        Me.chkDelete.Properties.Caption = "Delete files from check out folder after checking them in"
        Me.chkDelete.Size = New System.Drawing.Size(338, 21)
        Me.chkDelete.TabIndex = 4
        '
        'tbxVersion
        '
        Me.tbxVersion.EditValue = ""
        Me.tbxVersion.Location = New System.Drawing.Point(14, 69)
        Me.tbxVersion.Name = "tbxVersion"
        Me.tbxVersion.Properties.MaxLength = 120
        Me.tbxVersion.Size = New System.Drawing.Size(338, 20)
        Me.tbxVersion.TabIndex = 2
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(14, 51)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(70, 13)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Version Notes:"
        '
        'chkNewVersion
        '
        Me.chkNewVersion.Location = New System.Drawing.Point(14, 26)
        Me.chkNewVersion.Name = "chkNewVersion"
        Me.chkNewVersion.Properties.Caption = "Create New Version"
        Me.chkNewVersion.Size = New System.Drawing.Size(338, 19)
        Me.chkNewVersion.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(208, 198)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(73, 21)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(296, 198)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'frmCheckin_new
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(376, 227)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.grpoptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckin_new"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.grpoptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpoptions.ResumeLayout(False)
        Me.grpoptions.PerformLayout()
        CType(Me.ChkSubFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbxVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
