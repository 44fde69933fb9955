Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl
        Me.PictIcon = New DevExpress.XtraEditors.PictureEdit
        Me.HypChangeIcon = New DevExpress.XtraEditors.HyperLinkEdit
        Me.lblName = New DevExpress.XtraEditors.LabelControl
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.pnlFoder = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.lblIcon = New DevExpress.XtraEditors.LabelControl
        Me.lblSection = New DevExpress.XtraEditors.LabelControl
        Me.lkupSection = New DevExpress.XtraEditors.LookUpEdit
        Me.lkupFolderTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.rdoTemplate = New DevExpress.XtraEditors.RadioGroup
        Me.rdoNormal = New DevExpress.XtraEditors.RadioGroup
        Me.pnlProperties = New DevExpress.XtraEditors.PanelControl
        Me.PropProf = New ProfileProperties
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.CmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl
        Me.cmdIconOk = New DevExpress.XtraEditors.SimpleButton
        Me.hypAddRemove = New DevExpress.XtraEditors.HyperLinkEdit
        Me.cmdIconClose = New DevExpress.XtraEditors.SimpleButton
        Me.gdIcon = New DevExpress.XtraGrid.GridControl
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypChangeIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFoder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFoder.SuspendLayout()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoNormal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProperties.SuspendLayout()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(10, 64)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(57, 13)
        Me.lblDesc.TabIndex = 115
        Me.lblDesc.Text = "Description:"
        '
        'PictIcon
        '
        Me.PictIcon.Location = New System.Drawing.Point(70, 90)
        Me.PictIcon.Name = "PictIcon"
        Me.PictIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIcon.Properties.Appearance.Options.UseBackColor = True
        Me.PictIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictIcon.Properties.ShowMenu = False
        Me.PictIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PictIcon.Size = New System.Drawing.Size(20, 20)
        Me.PictIcon.TabIndex = 114
        Me.PictIcon.ToolTip = "Use Folder Template"
        '
        'HypChangeIcon
        '
        Me.HypChangeIcon.EditValue = "Change Icon"
        Me.HypChangeIcon.Location = New System.Drawing.Point(98, 90)
        Me.HypChangeIcon.Name = "HypChangeIcon"
        Me.HypChangeIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HypChangeIcon.Properties.Appearance.Options.UseBackColor = True
        Me.HypChangeIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HypChangeIcon.Size = New System.Drawing.Size(70, 18)
        Me.HypChangeIcon.TabIndex = 111
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 37)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(31, 13)
        Me.lblName.TabIndex = 112
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.EditValue = ""
        Me.txtName.Location = New System.Drawing.Point(71, 33)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 50
        Me.txtName.Size = New System.Drawing.Size(311, 20)
        Me.txtName.TabIndex = 109
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(71, 61)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 500
        Me.txtDesc.Size = New System.Drawing.Size(311, 20)
        Me.txtDesc.TabIndex = 110
        '
        'pnlFoder
        '
        Me.pnlFoder.Controls.Add(Me.LabelControl1)
        Me.pnlFoder.Controls.Add(Me.lblIcon)
        Me.pnlFoder.Controls.Add(Me.lblSection)
        Me.pnlFoder.Controls.Add(Me.lkupSection)
        Me.pnlFoder.Controls.Add(Me.lkupFolderTemplate)
        Me.pnlFoder.Controls.Add(Me.rdoTemplate)
        Me.pnlFoder.Controls.Add(Me.rdoNormal)
        Me.pnlFoder.Controls.Add(Me.lblDesc)
        Me.pnlFoder.Controls.Add(Me.PictIcon)
        Me.pnlFoder.Controls.Add(Me.HypChangeIcon)
        Me.pnlFoder.Controls.Add(Me.lblName)
        Me.pnlFoder.Controls.Add(Me.txtName)
        Me.pnlFoder.Controls.Add(Me.txtDesc)
        Me.pnlFoder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFoder.Location = New System.Drawing.Point(10, 10)
        Me.pnlFoder.Name = "pnlFoder"
        Me.pnlFoder.Size = New System.Drawing.Size(393, 120)
        Me.pnlFoder.TabIndex = 116
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(10, 11)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl1.TabIndex = 127
        Me.LabelControl1.Text = "Type:"
        '
        'lblIcon
        '
        Me.lblIcon.Location = New System.Drawing.Point(10, 92)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(25, 13)
        Me.lblIcon.TabIndex = 126
        Me.lblIcon.Text = "Icon:"
        '
        'lblSection
        '
        Me.lblSection.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblSection.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblSection.Appearance.Options.UseBackColor = True
        Me.lblSection.Location = New System.Drawing.Point(175, 93)
        Me.lblSection.Name = "lblSection"
        Me.lblSection.Size = New System.Drawing.Size(39, 13)
        Me.lblSection.TabIndex = 125
        Me.lblSection.Text = "Section:"
        '
        'lkupSection
        '
        Me.lkupSection.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lkupSection.Location = New System.Drawing.Point(220, 90)
        Me.lkupSection.Name = "lkupSection"
        Me.lkupSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupSection.Properties.MaxLength = 50
        Me.lkupSection.Properties.NullText = ""
        Me.lkupSection.Properties.ShowFooter = False
        Me.lkupSection.Properties.ShowHeader = False
        Me.lkupSection.Properties.ValidateOnEnterKey = True
        Me.lkupSection.Size = New System.Drawing.Size(162, 20)
        Me.lkupSection.TabIndex = 124
        '
        'lkupFolderTemplate
        '
        Me.lkupFolderTemplate.Location = New System.Drawing.Point(140, 11)
        Me.lkupFolderTemplate.Name = "lkupFolderTemplate"
        Me.lkupFolderTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.lkupFolderTemplate.Properties.NullText = ""
        Me.lkupFolderTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        Me.lkupFolderTemplate.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.lkupFolderTemplate.Size = New System.Drawing.Size(111, 10)
        Me.lkupFolderTemplate.TabIndex = 123
        Me.lkupFolderTemplate.Visible = False
        '
        'rdoTemplate
        '
        Me.rdoTemplate.Location = New System.Drawing.Point(133, 5)
        Me.rdoTemplate.Margin = New System.Windows.Forms.Padding(1)
        Me.rdoTemplate.Name = "rdoTemplate"
        Me.rdoTemplate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoTemplate.Properties.Appearance.Options.UseBackColor = True
        Me.rdoTemplate.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoTemplate.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "From Folder Template")})
        Me.rdoTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoTemplate.Size = New System.Drawing.Size(137, 23)
        Me.rdoTemplate.TabIndex = 121
        '
        'rdoNormal
        '
        Me.rdoNormal.Location = New System.Drawing.Point(67, 5)
        Me.rdoNormal.Margin = New System.Windows.Forms.Padding(1)
        Me.rdoNormal.Name = "rdoNormal"
        Me.rdoNormal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoNormal.Properties.Appearance.Options.UseBackColor = True
        Me.rdoNormal.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoNormal.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Normal")})
        Me.rdoNormal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdoNormal.Size = New System.Drawing.Size(62, 23)
        Me.rdoNormal.TabIndex = 120
        '
        'pnlProperties
        '
        Me.pnlProperties.Controls.Add(Me.PropProf)
        Me.pnlProperties.Location = New System.Drawing.Point(10, 139)
        Me.pnlProperties.Name = "pnlProperties"
        Me.pnlProperties.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlProperties.Size = New System.Drawing.Size(393, 193)
        Me.pnlProperties.TabIndex = 120
        '
        'PropProf
        '
        Me.PropProf.AllowEdit = False
        Me.PropProf.blnFoldrProf = False
        Me.PropProf.Default_ProfileID = ""
        Me.PropProf.Desc = Nothing
        Me.PropProf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropProf.FileName = Nothing
        Me.PropProf.FilenamePath = Nothing
        Me.PropProf.FolderPath = Nothing
        Me.PropProf.GridBorerStyle = False
        Me.PropProf.Location = New System.Drawing.Point(5, 5)
        Me.PropProf.Name = "PropProf"
        Me.PropProf.OCR = 0
        Me.PropProf.ProfileId = ""
        Me.PropProf.RightPanelProfile = False
        Me.PropProf.Sectionid = Nothing
        Me.PropProf.Show_lkpProfile = True
        Me.PropProf.Size = New System.Drawing.Size(383, 183)
        Me.PropProf.TabIndex = 0
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(251, 336)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(73, 21)
        Me.cmdSave.TabIndex = 121
        Me.cmdSave.Text = "&Save"
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(331, 336)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.CmdCancel.TabIndex = 122
        Me.CmdCancel.Text = "&Cancel"
        '
        'pnlIcon
        '
        Me.pnlIcon.Controls.Add(Me.cmdIconOk)
        Me.pnlIcon.Controls.Add(Me.hypAddRemove)
        Me.pnlIcon.Controls.Add(Me.cmdIconClose)
        Me.pnlIcon.Controls.Add(Me.gdIcon)
        Me.pnlIcon.Location = New System.Drawing.Point(77, 116)
        Me.pnlIcon.Name = "pnlIcon"
        Me.pnlIcon.Size = New System.Drawing.Size(317, 191)
        Me.pnlIcon.TabIndex = 123
        Me.pnlIcon.Visible = False
        '
        'cmdIconOk
        '
        Me.cmdIconOk.Location = New System.Drawing.Point(202, 165)
        Me.cmdIconOk.Name = "cmdIconOk"
        Me.cmdIconOk.Size = New System.Drawing.Size(52, 21)
        Me.cmdIconOk.TabIndex = 45
        Me.cmdIconOk.Text = "OK"
        '
        'hypAddRemove
        '
        Me.hypAddRemove.EditValue = "Add/Remove Icons"
        Me.hypAddRemove.Location = New System.Drawing.Point(4, 167)
        Me.hypAddRemove.Name = "hypAddRemove"
        Me.hypAddRemove.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypAddRemove.Properties.Appearance.Options.UseBackColor = True
        Me.hypAddRemove.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hypAddRemove.Size = New System.Drawing.Size(103, 18)
        Me.hypAddRemove.TabIndex = 44
        '
        'cmdIconClose
        '
        Me.cmdIconClose.Location = New System.Drawing.Point(263, 165)
        Me.cmdIconClose.Name = "cmdIconClose"
        Me.cmdIconClose.Size = New System.Drawing.Size(52, 21)
        Me.cmdIconClose.TabIndex = 43
        Me.cmdIconClose.Text = "Cancel"
        '
        'gdIcon
        '
        Me.gdIcon.Location = New System.Drawing.Point(0, 0)
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.Size = New System.Drawing.Size(316, 159)
        Me.gdIcon.TabIndex = 32
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon})
        '
        'layoutIcon
        '
        Me.layoutIcon.ActiveFilterEnabled = False
        Me.layoutIcon.Appearance.FieldValue.BackColor = System.Drawing.Color.Transparent
        Me.layoutIcon.Appearance.FieldValue.Options.UseBackColor = True
        Me.layoutIcon.CardMinSize = New System.Drawing.Size(20, 20)
        Me.layoutIcon.DetailHeight = 50
        Me.layoutIcon.GridControl = Me.gdIcon
        Me.layoutIcon.Name = "layoutIcon"
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
        Me.layoutIcon.OptionsSelection.MultiSelect = True
        Me.layoutIcon.OptionsView.AllowHotTrackFields = False
        Me.layoutIcon.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.layoutIcon.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.layoutIcon.OptionsView.ShowCardCaption = False
        Me.layoutIcon.OptionsView.ShowCardExpandButton = False
        Me.layoutIcon.OptionsView.ShowCardLines = False
        Me.layoutIcon.OptionsView.ShowFieldHints = False
        Me.layoutIcon.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.layoutIcon.OptionsView.ShowHeaderPanel = False
        Me.layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.layoutIcon.SynchronizeClones = False
        Me.layoutIcon.TemplateCard = Me.layoutIconCard
        '
        'layoutIconCard
        '
        Me.layoutIconCard.ExpandButtonLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.layoutIconCard.GroupBordersVisible = False
        Me.layoutIconCard.Name = "layoutViewTemplateCard"
        '
        'frmNewfolder
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(413, 365)
        Me.Controls.Add(Me.pnlIcon)
        Me.Controls.Add(Me.pnlFoder)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.pnlProperties)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewfolder"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Folder"
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypChangeIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFoder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFoder.ResumeLayout(False)
        Me.pnlFoder.PerformLayout()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoNormal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProperties.ResumeLayout(False)
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictIcon As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents HypChangeIcon As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pnlFoder As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlProperties As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PropProf As ProfileProperties
    Friend WithEvents pnlIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents cmdIconOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hypAddRemove As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents cmdIconClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rdoNormal As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rdoTemplate As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lkupFolderTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblSection As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblIcon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
