Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfileProperties
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If disposing AndAlso IO.File.Exists(strxmlpath) Then IO.File.Delete(strxmlpath)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProfileProperties))
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl
        Me.lkpProfile = New DevExpress.XtraEditors.LookUpEdit
        Me.lblProfile = New DevExpress.XtraEditors.LabelControl
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.imgProfProp = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfile.SuspendLayout()
        CType(Me.lkpProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgProfProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlProfile
        '
        Me.pnlProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProfile.Controls.Add(Me.lkpProfile)
        Me.pnlProfile.Controls.Add(Me.lblProfile)
        Me.pnlProfile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlProfile.Location = New System.Drawing.Point(0, 0)
        Me.pnlProfile.Name = "pnlProfile"
        Me.pnlProfile.Size = New System.Drawing.Size(267, 30)
        Me.pnlProfile.TabIndex = 0
        '
        'lkpProfile
        '
        Me.lkpProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lkpProfile.EditValue = ""
        Me.lkpProfile.Location = New System.Drawing.Point(41, 5)
        Me.lkpProfile.Name = "lkpProfile"
        Me.lkpProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkpProfile.Properties.NullText = " "
        Me.lkpProfile.Properties.ShowFooter = False
        Me.lkpProfile.Properties.ShowHeader = False
        Me.lkpProfile.Size = New System.Drawing.Size(220, 20)
        Me.lkpProfile.TabIndex = 0
        '
        'lblProfile
        '
        Me.lblProfile.Location = New System.Drawing.Point(2, 9)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(34, 13)
        Me.lblProfile.TabIndex = 1
        Me.lblProfile.Text = "Profile:"
        '
        'gdProfile
        '
        Me.gdProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdProfile.Location = New System.Drawing.Point(0, 30)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(267, 128)
        Me.gdProfile.TabIndex = 1
        Me.gdProfile.ToolTipController = Me.ToolTipController1
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfile.OptionsView.EnableAppearanceOddRow = True
        Me.gvProfile.OptionsView.ShowColumnHeaders = False
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        Me.gvProfile.OptionsView.ShowPreviewLines = False
        Me.gvProfile.OptionsView.ShowVertLines = False
        '
        'imgProfProp
        '
        Me.imgProfProp.ImageSize = New System.Drawing.Size(10, 10)
        Me.imgProfProp.ImageStream = CType(resources.GetObject("imgProfProp.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgProfProp.Images.SetKeyName(0, "mallet.png")
        '
        'ProfileProperties
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.gdProfile)
        Me.Controls.Add(Me.pnlProfile)
        Me.Name = "ProfileProperties"
        Me.Size = New System.Drawing.Size(267, 158)
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfile.ResumeLayout(False)
        Me.pnlProfile.PerformLayout()
        CType(Me.lkpProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgProfProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblProfile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents imgProfProp As DevExpress.Utils.ImageCollection
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
End Class
End Namespace
