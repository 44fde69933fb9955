Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblProfile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtProfile As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDescr As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAvailProp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAssProp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddProfile))
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lblAssProp = New DevExpress.XtraEditors.LabelControl
        Me.cmdAddAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lblAvailProp = New DevExpress.XtraEditors.LabelControl
        Me.txtDescr = New DevExpress.XtraEditors.TextEdit
        Me.txtProfile = New DevExpress.XtraEditors.TextEdit
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl
        Me.lblProfile = New DevExpress.XtraEditors.LabelControl
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfile.SuspendLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlProfile
        '
        Me.pnlProfile.Controls.Add(Me.cmdDown)
        Me.pnlProfile.Controls.Add(Me.cmdUp)
        Me.pnlProfile.Controls.Add(Me.cmdRemoveAll)
        Me.pnlProfile.Controls.Add(Me.cmdRemove)
        Me.pnlProfile.Controls.Add(Me.gdAssgProp)
        Me.pnlProfile.Controls.Add(Me.lblAssProp)
        Me.pnlProfile.Controls.Add(Me.cmdAddAll)
        Me.pnlProfile.Controls.Add(Me.cmdAdd)
        Me.pnlProfile.Controls.Add(Me.gdAvailProp)
        Me.pnlProfile.Controls.Add(Me.lblAvailProp)
        Me.pnlProfile.Controls.Add(Me.txtDescr)
        Me.pnlProfile.Controls.Add(Me.txtProfile)
        Me.pnlProfile.Controls.Add(Me.lblDesc)
        Me.pnlProfile.Controls.Add(Me.lblProfile)
        Me.pnlProfile.Location = New System.Drawing.Point(10, 8)
        Me.pnlProfile.Name = "pnlProfile"
        Me.pnlProfile.Size = New System.Drawing.Size(519, 440)
        Me.pnlProfile.TabIndex = 0
        '
        'cmdDown
        '
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(491, 336)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(24, 32)
        Me.cmdDown.TabIndex = 11
        '
        'cmdUp
        '
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.Location = New System.Drawing.Point(491, 296)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(24, 32)
        Me.cmdUp.TabIndex = 10
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveAll.Appearance.Options.UseForeColor = True
        Me.cmdRemoveAll.Location = New System.Drawing.Point(415, 406)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(73, 21)
        Me.cmdRemoveAll.TabIndex = 9
        Me.cmdRemoveAll.Text = "Re&move All"
        '
        'cmdRemove
        '
        Me.cmdRemove.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemove.Appearance.Options.UseForeColor = True
        Me.cmdRemove.Location = New System.Drawing.Point(333, 406)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(73, 21)
        Me.cmdRemove.TabIndex = 8
        Me.cmdRemove.Text = "&Remove "
        '
        'gdAssgProp
        '
        Me.gdAssgProp.Location = New System.Drawing.Point(8, 258)
        Me.gdAssgProp.MainView = Me.gvAssgProp
        Me.gdAssgProp.Name = "gdAssgProp"
        Me.gdAssgProp.Size = New System.Drawing.Size(480, 140)
        Me.gdAssgProp.TabIndex = 7
        Me.gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAssgProp})
        '
        'gvAssgProp
        '
        Me.gvAssgProp.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAssgProp.GridControl = Me.gdAssgProp
        Me.gvAssgProp.Name = "gvAssgProp"
        Me.gvAssgProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAssgProp.OptionsCustomization.AllowFilter = False
        Me.gvAssgProp.OptionsMenu.EnableColumnMenu = False
        Me.gvAssgProp.OptionsNavigation.UseTabKey = False
        Me.gvAssgProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAssgProp.OptionsSelection.MultiSelect = True
        Me.gvAssgProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAssgProp.OptionsView.ShowGroupPanel = False
        Me.gvAssgProp.OptionsView.ShowIndicator = False
        '
        'lblAssProp
        '
        Me.lblAssProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAssProp.Appearance.Options.UseBackColor = True
        Me.lblAssProp.Location = New System.Drawing.Point(8, 242)
        Me.lblAssProp.Name = "lblAssProp"
        Me.lblAssProp.Size = New System.Drawing.Size(89, 13)
        Me.lblAssProp.TabIndex = 6
        Me.lblAssProp.Text = "Assigned Indexes:"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAddAll.Appearance.Options.UseForeColor = True
        Me.cmdAddAll.Location = New System.Drawing.Point(415, 227)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(73, 21)
        Me.cmdAddAll.TabIndex = 5
        Me.cmdAddAll.Text = "Add A&ll"
        '
        'cmdAdd
        '
        Me.cmdAdd.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAdd.Appearance.Options.UseForeColor = True
        Me.cmdAdd.Location = New System.Drawing.Point(334, 227)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(73, 21)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "&Add"
        '
        'gdAvailProp
        '
        Me.gdAvailProp.Location = New System.Drawing.Point(8, 80)
        Me.gdAvailProp.MainView = Me.gvAvailProp
        Me.gdAvailProp.Name = "gdAvailProp"
        Me.gdAvailProp.Size = New System.Drawing.Size(480, 140)
        Me.gdAvailProp.TabIndex = 3
        Me.gdAvailProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAvailProp})
        '
        'gvAvailProp
        '
        Me.gvAvailProp.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAvailProp.GridControl = Me.gdAvailProp
        Me.gvAvailProp.Name = "gvAvailProp"
        Me.gvAvailProp.OptionsBehavior.Editable = False
        Me.gvAvailProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAvailProp.OptionsCustomization.AllowFilter = False
        Me.gvAvailProp.OptionsMenu.EnableColumnMenu = False
        Me.gvAvailProp.OptionsNavigation.UseTabKey = False
        Me.gvAvailProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAvailProp.OptionsSelection.MultiSelect = True
        Me.gvAvailProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAvailProp.OptionsView.ShowGroupPanel = False
        Me.gvAvailProp.OptionsView.ShowIndicator = False
        '
        'lblAvailProp
        '
        Me.lblAvailProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAvailProp.Appearance.Options.UseBackColor = True
        Me.lblAvailProp.Location = New System.Drawing.Point(8, 64)
        Me.lblAvailProp.Name = "lblAvailProp"
        Me.lblAvailProp.Size = New System.Drawing.Size(89, 13)
        Me.lblAvailProp.TabIndex = 2
        Me.lblAvailProp.Text = "Available Indexes:"
        '
        'txtDescr
        '
        Me.txtDescr.EditValue = ""
        Me.txtDescr.Location = New System.Drawing.Point(88, 35)
        Me.txtDescr.Name = "txtDescr"
        Me.txtDescr.Properties.MaxLength = 400
        Me.txtDescr.Size = New System.Drawing.Size(400, 20)
        Me.txtDescr.TabIndex = 1
        '
        'txtProfile
        '
        Me.txtProfile.EditValue = ""
        Me.txtProfile.Location = New System.Drawing.Point(88, 8)
        Me.txtProfile.Name = "txtProfile"
        Me.txtProfile.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.txtProfile.Properties.Appearance.Options.UseForeColor = True
        Me.txtProfile.Properties.MaxLength = 150
        Me.txtProfile.Size = New System.Drawing.Size(400, 20)
        Me.txtProfile.TabIndex = 0
        '
        'lblDesc
        '
        Me.lblDesc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Appearance.Options.UseBackColor = True
        Me.lblDesc.Location = New System.Drawing.Point(8, 38)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(57, 13)
        Me.lblDesc.TabIndex = 1
        Me.lblDesc.Text = "Description:"
        '
        'lblProfile
        '
        Me.lblProfile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblProfile.Appearance.Options.UseBackColor = True
        Me.lblProfile.Location = New System.Drawing.Point(8, 11)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(64, 13)
        Me.lblProfile.TabIndex = 0
        Me.lblProfile.Text = "Profile Name:"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(342, 456)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(73, 21)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(425, 456)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmAddProfile
        '
        Me.AcceptButton = Me.cmdSave
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(538, 487)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.pnlProfile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddProfile"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Profile "
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfile.ResumeLayout(False)
        Me.pnlProfile.PerformLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
