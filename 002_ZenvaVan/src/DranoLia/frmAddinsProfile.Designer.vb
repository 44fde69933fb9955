Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddinsProfile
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
    Friend WithEvents grpProfProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lkupProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents gdProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents gvProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbTemp_txt As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpProfProp = New DevExpress.XtraEditors.GroupControl
        Me.cmbTemp_txt = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.lkupProfile = New DevExpress.XtraEditors.LookUpEdit
        Me.gdProp = New DevExpress.XtraGrid.GridControl
        Me.gvProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lblProfile = New System.Windows.Forms.Label
        CType(Me.grpProfProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfProp.SuspendLayout()
        CType(Me.cmbTemp_txt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpProfProp
        '
        Me.grpProfProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.grpProfProp.Controls.Add(Me.cmbTemp_txt)
        Me.grpProfProp.Controls.Add(Me.btnCancel)
        Me.grpProfProp.Controls.Add(Me.btnOk)
        Me.grpProfProp.Controls.Add(Me.lkupProfile)
        Me.grpProfProp.Controls.Add(Me.gdProp)
        Me.grpProfProp.Controls.Add(Me.lblProfile)
        Me.grpProfProp.Location = New System.Drawing.Point(1, -1)
        Me.grpProfProp.Name = "grpProfProp"
        Me.grpProfProp.ShowCaption = False
        Me.grpProfProp.Size = New System.Drawing.Size(480, 271)
        Me.grpProfProp.TabIndex = 7
        Me.grpProfProp.Text = "Profile Property"
        '
        'cmbTemp_txt
        '
        Me.cmbTemp_txt.Location = New System.Drawing.Point(298, 12)
        Me.cmbTemp_txt.Name = "cmbTemp_txt"
        Me.cmbTemp_txt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTemp_txt.Properties.Sorted = True
        Me.cmbTemp_txt.Size = New System.Drawing.Size(153, 20)
        Me.cmbTemp_txt.TabIndex = 2
        Me.cmbTemp_txt.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(232, 240)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.Visible = False
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(392, 240)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 5
        Me.btnOk.Text = "OK"
        '
        'lkupProfile
        '
        Me.lkupProfile.Location = New System.Drawing.Point(48, 12)
        Me.lkupProfile.Name = "lkupProfile"
        Me.lkupProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProfile.Properties.MaxLength = 50
        Me.lkupProfile.Properties.NullText = ""
        Me.lkupProfile.Properties.ShowFooter = False
        Me.lkupProfile.Properties.ShowHeader = False
        Me.lkupProfile.Properties.ValidateOnEnterKey = True
        Me.lkupProfile.Size = New System.Drawing.Size(160, 20)
        Me.lkupProfile.TabIndex = 1
        '
        'gdProp
        '
        Me.gdProp.EmbeddedNavigator.Name = ""
        Me.gdProp.Location = New System.Drawing.Point(4, 40)
        Me.gdProp.MainView = Me.gvProp
        Me.gdProp.Name = "gdProp"
        Me.gdProp.Size = New System.Drawing.Size(468, 192)
        Me.gdProp.TabIndex = 3
        Me.gdProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProp})
        '
        'gvProp
        '
        Me.gvProp.GridControl = Me.gdProp
        Me.gvProp.Name = "gvProp"
        Me.gvProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvProp.OptionsCustomization.AllowFilter = False
        Me.gvProp.OptionsCustomization.AllowSort = False
        Me.gvProp.OptionsMenu.EnableColumnMenu = False
        Me.gvProp.OptionsMenu.EnableFooterMenu = False
        Me.gvProp.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProp.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvProp.OptionsSelection.InvertSelection = True
        Me.gvProp.OptionsView.ShowGroupPanel = False
        Me.gvProp.OptionsView.ShowIndicator = False
        '
        'lblProfile
        '
        Me.lblProfile.Location = New System.Drawing.Point(4, 12)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(48, 16)
        Me.lblProfile.TabIndex = 0
        Me.lblProfile.Text = "Profile:"
        '
        'frmAddinsProfile
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(480, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpProfProp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmAddinsProfile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Profile"
        CType(Me.grpProfProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfProp.ResumeLayout(False)
        CType(Me.cmbTemp_txt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
