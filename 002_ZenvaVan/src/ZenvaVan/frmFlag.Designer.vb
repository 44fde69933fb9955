Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlag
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFlag))
        Me.GrpFlag = New DevExpress.XtraEditors.GroupControl
        Me.grdFlag = New DevExpress.XtraGrid.GridControl
        Me.gvFlg = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.grpFlagDetails = New DevExpress.XtraEditors.GroupControl
        Me.cmbIcon = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.Label3 = New DevExpress.XtraEditors.LabelControl
        Me.txtFlgName = New DevExpress.XtraEditors.TextEdit
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.cmdDelete = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUpdate = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddNew = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        CType(Me.GrpFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFlag.SuspendLayout()
        CType(Me.grdFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFlg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFlagDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFlagDetails.SuspendLayout()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFlgName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpFlag
        '
        Me.GrpFlag.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GrpFlag.AppearanceCaption.Options.UseFont = True
        Me.GrpFlag.Controls.Add(Me.grdFlag)
        Me.GrpFlag.Location = New System.Drawing.Point(10, 10)
        Me.GrpFlag.Name = "GrpFlag"
        Me.GrpFlag.Size = New System.Drawing.Size(234, 165)
        Me.GrpFlag.TabIndex = 2
        Me.GrpFlag.Text = "Assigned Flags"
        '
        'grdFlag
        '
        Me.grdFlag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdFlag.Location = New System.Drawing.Point(2, 22)
        Me.grdFlag.MainView = Me.gvFlg
        Me.grdFlag.Name = "grdFlag"
        Me.grdFlag.Size = New System.Drawing.Size(230, 141)
        Me.grdFlag.TabIndex = 3
        Me.grdFlag.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFlg})
        '
        'gvFlg
        '
        Me.gvFlg.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvFlg.GridControl = Me.grdFlag
        Me.gvFlg.Name = "gvFlg"
        Me.gvFlg.OptionsBehavior.Editable = False
        Me.gvFlg.OptionsCustomization.AllowColumnMoving = False
        Me.gvFlg.OptionsCustomization.AllowFilter = False
        Me.gvFlg.OptionsCustomization.AllowGroup = False
        Me.gvFlg.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvFlg.OptionsView.ShowGroupPanel = False
        Me.gvFlg.OptionsView.ShowIndicator = False
        '
        'grpFlagDetails
        '
        Me.grpFlagDetails.Controls.Add(Me.cmbIcon)
        Me.grpFlagDetails.Controls.Add(Me.Label3)
        Me.grpFlagDetails.Controls.Add(Me.txtFlgName)
        Me.grpFlagDetails.Controls.Add(Me.Label1)
        Me.grpFlagDetails.Location = New System.Drawing.Point(11, 218)
        Me.grpFlagDetails.Name = "grpFlagDetails"
        Me.grpFlagDetails.ShowCaption = False
        Me.grpFlagDetails.Size = New System.Drawing.Size(234, 60)
        Me.grpFlagDetails.TabIndex = 5
        Me.grpFlagDetails.Text = "grpFlagDetails"
        '
        'cmbIcon
        '
        Me.cmbIcon.EditValue = "ImageComboBoxEdit1"
        Me.cmbIcon.Location = New System.Drawing.Point(71, 34)
        Me.cmbIcon.Name = "cmbIcon"
        Me.cmbIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIcon.Size = New System.Drawing.Size(55, 20)
        Me.cmbIcon.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(7, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Flag Image:"
        '
        'txtFlgName
        '
        Me.txtFlgName.Location = New System.Drawing.Point(71, 8)
        Me.txtFlgName.Name = "txtFlgName"
        Me.txtFlgName.Properties.MaxLength = 20
        Me.txtFlgName.Properties.ReadOnly = True
        Me.txtFlgName.Size = New System.Drawing.Size(157, 20)
        Me.txtFlgName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(7, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Flag Name:"
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Location = New System.Drawing.Point(67, 186)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(22, 22)
        Me.cmdDelete.TabIndex = 9
        Me.cmdDelete.ToolTip = "Delete"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Image = CType(resources.GetObject("cmdUpdate.Image"), System.Drawing.Image)
        Me.cmdUpdate.Location = New System.Drawing.Point(39, 186)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(22, 22)
        Me.cmdUpdate.TabIndex = 4
        Me.cmdUpdate.ToolTip = "Edit"
        '
        'cmdAddNew
        '
        Me.cmdAddNew.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdAddNew.Image = CType(resources.GetObject("cmdAddNew.Image"), System.Drawing.Image)
        Me.cmdAddNew.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdAddNew.Location = New System.Drawing.Point(11, 186)
        Me.cmdAddNew.Name = "cmdAddNew"
        Me.cmdAddNew.Size = New System.Drawing.Size(22, 22)
        Me.cmdAddNew.TabIndex = 8
        Me.cmdAddNew.ToolTip = "Add new"
        '
        'cmdCancel
        '
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(194, 283)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(50, 21)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(140, 283)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(50, 21)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "&Save"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(193, 185)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(50, 21)
        Me.cmdClose.TabIndex = 10
        Me.cmdClose.Text = "C&lose"
        '
        'frmFlag
        '
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(255, 310)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpFlagDetails)
        Me.Controls.Add(Me.GrpFlag)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdAddNew)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFlag"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.GrpFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFlag.ResumeLayout(False)
        CType(Me.grdFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFlg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFlagDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFlagDetails.ResumeLayout(False)
        Me.grpFlagDetails.PerformLayout()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFlgName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpFlag As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpFlagDetails As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFlgName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grdFlag As DevExpress.XtraGrid.GridControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents gvFlg As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
