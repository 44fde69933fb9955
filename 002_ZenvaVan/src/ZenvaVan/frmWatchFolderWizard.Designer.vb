Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWatchFolderWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWatchFolderWizard))
        Me.tcWatchFolder = New DevExpress.XtraTab.XtraTabControl
        Me.tabStep2 = New DevExpress.XtraTab.XtraTabPage
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit
        Me.btnFinish = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel2 = New DevExpress.XtraEditors.SimpleButton
        Me.btnPrevious = New DevExpress.XtraEditors.SimpleButton
        Me.grpMetadata = New DevExpress.XtraEditors.GroupControl
        Me.grdProperty = New DevExpress.XtraGrid.GridControl
        Me.gvProperty = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton
        Me.lblFileDesc = New DevExpress.XtraEditors.LabelControl
        Me.txtFileDesc = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.tabStep1 = New DevExpress.XtraTab.XtraTabPage
        Me.PictureEdit2 = New DevExpress.XtraEditors.PictureEdit
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton
        Me.grpImportOpt = New DevExpress.XtraEditors.GroupControl
        Me.spnMinutes = New DevExpress.XtraEditors.SpinEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.rbtnWFOption = New DevExpress.XtraEditors.RadioGroup
        Me.chkOrgDate = New DevExpress.XtraEditors.CheckEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpSource = New DevExpress.XtraEditors.GroupControl
        Me.chkIncludeSubFolder = New DevExpress.XtraEditors.CheckEdit
        Me.btnBrowse = New DevExpress.XtraEditors.SimpleButton
        Me.txtwatchfolderpath = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.tcWatchFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWatchFolder.SuspendLayout()
        Me.tabStep2.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMetadata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMetadata.SuspendLayout()
        CType(Me.grdProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStep1.SuspendLayout()
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpImportOpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImportOpt.SuspendLayout()
        CType(Me.spnMinutes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.rbtnWFOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrgDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSource.SuspendLayout()
        CType(Me.chkIncludeSubFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtwatchfolderpath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcWatchFolder
        '
        Me.tcWatchFolder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tcWatchFolder.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tcWatchFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWatchFolder.Location = New System.Drawing.Point(2, 2)
        Me.tcWatchFolder.Name = "tcWatchFolder"
        Me.tcWatchFolder.SelectedTabPage = Me.tabStep2
        Me.tcWatchFolder.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.tcWatchFolder.Size = New System.Drawing.Size(510, 376)
        Me.tcWatchFolder.TabIndex = 0
        Me.tcWatchFolder.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabStep1, Me.tabStep2})
        '
        'tabStep2
        '
        Me.tabStep2.Controls.Add(Me.PictureEdit1)
        Me.tabStep2.Controls.Add(Me.btnFinish)
        Me.tabStep2.Controls.Add(Me.btnCancel2)
        Me.tabStep2.Controls.Add(Me.btnPrevious)
        Me.tabStep2.Controls.Add(Me.grpMetadata)
        Me.tabStep2.Name = "tabStep2"
        Me.tabStep2.Size = New System.Drawing.Size(502, 368)
        Me.tabStep2.Text = "Step2"
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = resources.GetObject("PictureEdit1.EditValue")
        Me.PictureEdit1.Location = New System.Drawing.Point(8, 1)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.PictureEdit1.Size = New System.Drawing.Size(48, 28)
        Me.PictureEdit1.TabIndex = 5
        '
        'btnFinish
        '
        Me.btnFinish.Location = New System.Drawing.Point(422, 342)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(73, 21)
        Me.btnFinish.TabIndex = 4
        Me.btnFinish.Text = "&Finish"
        '
        'btnCancel2
        '
        Me.btnCancel2.Location = New System.Drawing.Point(260, 342)
        Me.btnCancel2.Name = "btnCancel2"
        Me.btnCancel2.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel2.TabIndex = 2
        Me.btnCancel2.Text = "&Cancel"
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(341, 342)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(73, 21)
        Me.btnPrevious.TabIndex = 3
        Me.btnPrevious.Text = "<< &Previous"
        '
        'grpMetadata
        '
        Me.grpMetadata.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpMetadata.AppearanceCaption.Options.UseFont = True
        Me.grpMetadata.Controls.Add(Me.grdProperty)
        Me.grpMetadata.Controls.Add(Me.btnDelete)
        Me.grpMetadata.Controls.Add(Me.btnAdd)
        Me.grpMetadata.Controls.Add(Me.lblFileDesc)
        Me.grpMetadata.Controls.Add(Me.txtFileDesc)
        Me.grpMetadata.Controls.Add(Me.LabelControl5)
        Me.grpMetadata.Location = New System.Drawing.Point(6, 32)
        Me.grpMetadata.Name = "grpMetadata"
        Me.grpMetadata.Size = New System.Drawing.Size(491, 295)
        Me.grpMetadata.TabIndex = 0
        Me.grpMetadata.Text = "Metadata (Optional)"
        '
        'grdProperty
        '
        Me.grdProperty.Location = New System.Drawing.Point(13, 43)
        Me.grdProperty.MainView = Me.gvProperty
        Me.grdProperty.Name = "grdProperty"
        Me.grdProperty.Size = New System.Drawing.Size(466, 174)
        Me.grdProperty.TabIndex = 1
        Me.grdProperty.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProperty, Me.GridView2})
        '
        'gvProperty
        '
        Me.gvProperty.GridControl = Me.grdProperty
        Me.gvProperty.Name = "gvProperty"
        Me.gvProperty.OptionsCustomization.AllowColumnMoving = False
        Me.gvProperty.OptionsCustomization.AllowGroup = False
        Me.gvProperty.OptionsView.ShowGroupPanel = False
        Me.gvProperty.OptionsView.ShowIndicator = False
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.grdProperty
        Me.GridView2.Name = "GridView2"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(324, 223)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(73, 21)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "&Delete"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(406, 223)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(73, 21)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "&Add"
        '
        'lblFileDesc
        '
        Me.lblFileDesc.Location = New System.Drawing.Point(13, 249)
        Me.lblFileDesc.Name = "lblFileDesc"
        Me.lblFileDesc.Size = New System.Drawing.Size(123, 13)
        Me.lblFileDesc.TabIndex = 4
        Me.lblFileDesc.Text = "File Description (Optional)"
        '
        'txtFileDesc
        '
        Me.txtFileDesc.Location = New System.Drawing.Point(13, 265)
        Me.txtFileDesc.Name = "txtFileDesc"
        Me.txtFileDesc.Properties.MaxLength = 500
        Me.txtFileDesc.Size = New System.Drawing.Size(271, 20)
        Me.txtFileDesc.TabIndex = 5
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(13, 24)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(271, 13)
        Me.LabelControl5.TabIndex = 0
        Me.LabelControl5.Text = "Specify default index values for the files being imported."
        '
        'tabStep1
        '
        Me.tabStep1.Controls.Add(Me.PictureEdit2)
        Me.tabStep1.Controls.Add(Me.btnCancel)
        Me.tabStep1.Controls.Add(Me.btnNext)
        Me.tabStep1.Controls.Add(Me.grpImportOpt)
        Me.tabStep1.Controls.Add(Me.grpSource)
        Me.tabStep1.Name = "tabStep1"
        Me.tabStep1.Size = New System.Drawing.Size(502, 368)
        Me.tabStep1.Text = "Step1"
        '
        'PictureEdit2
        '
        Me.PictureEdit2.EditValue = resources.GetObject("PictureEdit2.EditValue")
        Me.PictureEdit2.Location = New System.Drawing.Point(4, 1)
        Me.PictureEdit2.Name = "PictureEdit2"
        Me.PictureEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit2.Size = New System.Drawing.Size(48, 28)
        Me.PictureEdit2.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(341, 339)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(422, 339)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = "&Next >>"
        '
        'grpImportOpt
        '
        Me.grpImportOpt.Controls.Add(Me.spnMinutes)
        Me.grpImportOpt.Controls.Add(Me.Label3)
        Me.grpImportOpt.Controls.Add(Me.PanelControl1)
        Me.grpImportOpt.Controls.Add(Me.chkOrgDate)
        Me.grpImportOpt.Controls.Add(Me.Label2)
        Me.grpImportOpt.Controls.Add(Me.Label1)
        Me.grpImportOpt.Location = New System.Drawing.Point(6, 137)
        Me.grpImportOpt.Name = "grpImportOpt"
        Me.grpImportOpt.Size = New System.Drawing.Size(491, 193)
        Me.grpImportOpt.TabIndex = 1
        Me.grpImportOpt.Text = "Import Options"
        '
        'spnMinutes
        '
        Me.spnMinutes.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnMinutes.Location = New System.Drawing.Point(146, 31)
        Me.spnMinutes.Name = "spnMinutes"
        Me.spnMinutes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnMinutes.Properties.IsFloatValue = False
        Me.spnMinutes.Properties.Mask.EditMask = "N00"
        Me.spnMinutes.Properties.MaxValue = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.spnMinutes.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnMinutes.Size = New System.Drawing.Size(55, 20)
        Me.spnMinutes.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(251, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "After importing files into Melranex do the following"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.rbtnWFOption)
        Me.PanelControl1.Location = New System.Drawing.Point(5, 100)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(481, 88)
        Me.PanelControl1.TabIndex = 17
        '
        'rbtnWFOption
        '
        Me.rbtnWFOption.Location = New System.Drawing.Point(5, 8)
        Me.rbtnWFOption.Name = "rbtnWFOption"
        Me.rbtnWFOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnWFOption.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnWFOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnWFOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Keep source files at original location"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Move source files to backup folder at watched location"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Delete source files")})
        Me.rbtnWFOption.Size = New System.Drawing.Size(419, 73)
        Me.rbtnWFOption.TabIndex = 0
        '
        'chkOrgDate
        '
        Me.chkOrgDate.Location = New System.Drawing.Point(12, 54)
        Me.chkOrgDate.Name = "chkOrgDate"
        Me.chkOrgDate.Properties.Caption = "Preserve original system created date && time for imported files"
        Me.chkOrgDate.Size = New System.Drawing.Size(335, 18)
        Me.chkOrgDate.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(207, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "minutes"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Check for new files every"
        '
        'grpSource
        '
        Me.grpSource.Controls.Add(Me.chkIncludeSubFolder)
        Me.grpSource.Controls.Add(Me.btnBrowse)
        Me.grpSource.Controls.Add(Me.txtwatchfolderpath)
        Me.grpSource.Controls.Add(Me.LabelControl2)
        Me.grpSource.Controls.Add(Me.txtName)
        Me.grpSource.Controls.Add(Me.lblDesc)
        Me.grpSource.Location = New System.Drawing.Point(6, 30)
        Me.grpSource.Name = "grpSource"
        Me.grpSource.Size = New System.Drawing.Size(491, 103)
        Me.grpSource.TabIndex = 0
        Me.grpSource.Text = "Source Setup"
        '
        'chkIncludeSubFolder
        '
        Me.chkIncludeSubFolder.Location = New System.Drawing.Point(107, 82)
        Me.chkIncludeSubFolder.Name = "chkIncludeSubFolder"
        Me.chkIncludeSubFolder.Properties.Caption = "Include Subfolders"
        Me.chkIncludeSubFolder.Size = New System.Drawing.Size(120, 18)
        Me.chkIncludeSubFolder.TabIndex = 3
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(406, 53)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "&Browse..."
        '
        'txtwatchfolderpath
        '
        Me.txtwatchfolderpath.Location = New System.Drawing.Point(100, 56)
        Me.txtwatchfolderpath.Name = "txtwatchfolderpath"
        Me.txtwatchfolderpath.Properties.MaxLength = 255
        Me.txtwatchfolderpath.Size = New System.Drawing.Size(300, 20)
        Me.txtwatchfolderpath.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(14, 59)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = "Watched Folder:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(100, 30)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 150
        Me.txtName.Size = New System.Drawing.Size(300, 20)
        Me.txtName.TabIndex = 0
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(14, 33)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(31, 13)
        Me.lblDesc.TabIndex = 2
        Me.lblDesc.Text = "Name:"
        '
        'frmWatchFolderWizard
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(514, 380)
        Me.Controls.Add(Me.tcWatchFolder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWatchFolderWizard"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Watch Folder"
        CType(Me.tcWatchFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWatchFolder.ResumeLayout(False)
        Me.tabStep2.ResumeLayout(False)
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMetadata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMetadata.ResumeLayout(False)
        Me.grpMetadata.PerformLayout()
        CType(Me.grdProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStep1.ResumeLayout(False)
        CType(Me.PictureEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpImportOpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImportOpt.ResumeLayout(False)
        Me.grpImportOpt.PerformLayout()
        CType(Me.spnMinutes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.rbtnWFOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrgDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSource.ResumeLayout(False)
        Me.grpSource.PerformLayout()
        CType(Me.chkIncludeSubFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtwatchfolderpath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcWatchFolder As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabStep1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpImportOpt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpSource As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tabStep2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents txtwatchfolderpath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkIncludeSubFolder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkOrgDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpMetadata As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblFileDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFileDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grdProperty As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProperty As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFinish As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrevious As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents rbtnWFOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents spnMinutes As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PictureEdit2 As DevExpress.XtraEditors.PictureEdit
End Class
End Namespace
