Namespace DranoLia
Partial Class frmAddFileFolder

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents File As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileParantPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lstFileFolder As System.Windows.Forms.ListView
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpProfProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gdProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lkupProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVersionNote As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdImport As DevExpress.XtraEditors.SimpleButton
    Public WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents chkreqfield As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents chkImportDelete As DevExpress.XtraEditors.CheckEdit

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.lstFileFolder = New System.Windows.Forms.ListView
        Me.File = New System.Windows.Forms.ColumnHeader
        Me.FileParantPath = New System.Windows.Forms.ColumnHeader
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.lblCount = New System.Windows.Forms.Label
        Me.cmdImport = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.grpProfProp = New DevExpress.XtraEditors.GroupControl
        Me.lkupProfile = New DevExpress.XtraEditors.LookUpEdit
        Me.gdProp = New DevExpress.XtraGrid.GridControl
        Me.gvProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lblProfile = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.txtVersionNote = New DevExpress.XtraEditors.TextEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.chkImportDelete = New DevExpress.XtraEditors.CheckEdit
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.grpProfProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfProp.SuspendLayout()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lstFileFolder)
        Me.GroupControl1.Location = New System.Drawing.Point(8, 68)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(512, 88)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "GrpFileFolder"
        Me.GroupControl1.Visible = False
        '
        'lstFileFolder
        '
        Me.lstFileFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFileFolder.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.File, Me.FileParantPath})
        Me.lstFileFolder.FullRowSelect = True
        Me.lstFileFolder.GridLines = True
        Me.lstFileFolder.ImeMode = System.Windows.Forms.ImeMode.On
        Me.lstFileFolder.Location = New System.Drawing.Point(8, 20)
        Me.lstFileFolder.Name = "lstFileFolder"
        Me.lstFileFolder.Size = New System.Drawing.Size(496, 64)
        Me.lstFileFolder.TabIndex = 0
        Me.lstFileFolder.UseCompatibleStateImageBehavior = False
        Me.lstFileFolder.View = System.Windows.Forms.View.Details
        '
        'File
        '
        Me.File.Text = "File Details"
        Me.File.Width = 408
        '
        'FileParantPath
        '
        Me.FileParantPath.Text = "File parent path"
        Me.FileParantPath.Width = 133
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(440, 12)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 25)
        Me.cmdAdd.TabIndex = 1
        Me.cmdAdd.Text = "&Add..."
        Me.cmdAdd.Visible = False
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(356, 12)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(75, 25)
        Me.cmdRemove.TabIndex = 5
        Me.cmdRemove.Text = "&Remove Files"
        Me.cmdRemove.Visible = False
        '
        'lblCount
        '
        Me.lblCount.Location = New System.Drawing.Point(52, 12)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(248, 24)
        Me.lblCount.TabIndex = 3
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(364, 288)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(75, 25)
        Me.cmdImport.TabIndex = 5
        Me.cmdImport.Text = "&Import"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(444, 288)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        '
        'grpProfProp
        '
        Me.grpProfProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.grpProfProp.Controls.Add(Me.lkupProfile)
        Me.grpProfProp.Controls.Add(Me.gdProp)
        Me.grpProfProp.Controls.Add(Me.lblProfile)
        Me.grpProfProp.Location = New System.Drawing.Point(8, 68)
        Me.grpProfProp.Name = "grpProfProp"
        Me.grpProfProp.ShowCaption = False
        Me.grpProfProp.Size = New System.Drawing.Size(512, 216)
        Me.grpProfProp.TabIndex = 3
        Me.grpProfProp.Text = "Profile Property"
        '
        'lkupProfile
        '
        Me.lkupProfile.Location = New System.Drawing.Point(80, 12)
        Me.lkupProfile.Name = "lkupProfile"
        Me.lkupProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkupProfile.Properties.MaxLength = 50
        Me.lkupProfile.Properties.NullText = ""
        Me.lkupProfile.Properties.ShowFooter = False
        Me.lkupProfile.Properties.ShowHeader = False
        Me.lkupProfile.Properties.ValidateOnEnterKey = True
        Me.lkupProfile.Size = New System.Drawing.Size(160, 20)
        Me.lkupProfile.TabIndex = 0
        '
        'gdProp
        '
        Me.gdProp.EmbeddedNavigator.Name = ""
        Me.gdProp.Location = New System.Drawing.Point(4, 39)
        Me.gdProp.MainView = Me.gvProp
        Me.gdProp.Name = "gdProp"
        Me.gdProp.Size = New System.Drawing.Size(504, 172)
        Me.gdProp.TabIndex = 2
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
        Me.gvProp.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProp.OptionsSelection.InvertSelection = True
        Me.gvProp.OptionsView.ShowGroupPanel = False
        Me.gvProp.OptionsView.ShowIndicator = False
        '
        'lblProfile
        '
        Me.lblProfile.Location = New System.Drawing.Point(23, 14)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(48, 16)
        Me.lblProfile.TabIndex = 0
        Me.lblProfile.Text = "Profile:"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(8, 44)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(71, 16)
        Me.lblDescription.TabIndex = 7
        Me.lblDescription.Text = "Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDesc
        '
        Me.txtDesc.EditValue = ""
        Me.txtDesc.Location = New System.Drawing.Point(88, 42)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 249
        Me.txtDesc.Size = New System.Drawing.Size(432, 20)
        Me.txtDesc.TabIndex = 1
        '
        'txtVersionNote
        '
        Me.txtVersionNote.EditValue = "Original file"
        Me.txtVersionNote.Location = New System.Drawing.Point(92, 66)
        Me.txtVersionNote.Name = "txtVersionNote"
        Me.txtVersionNote.Properties.MaxLength = 249
        Me.txtVersionNote.Size = New System.Drawing.Size(428, 20)
        Me.txtVersionNote.TabIndex = 2
        Me.txtVersionNote.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Version Note:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(8, 12)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 24)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Add..."
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkImportDelete
        '
        Me.chkImportDelete.Location = New System.Drawing.Point(8, 287)
        Me.chkImportDelete.Name = "chkImportDelete"
        Me.chkImportDelete.Properties.Appearance.Options.UseTextOptions = True
        Me.chkImportDelete.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkImportDelete.Properties.AutoHeight = False
        Me.chkImportDelete.Properties.Caption = "Delete source files and folders after successful import"
        Me.chkImportDelete.Size = New System.Drawing.Size(292, 30)
        Me.chkImportDelete.TabIndex = 4
        '
        'frmAddFileFolder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(528, 319)
        Me.Controls.Add(Me.chkImportDelete)
        Me.Controls.Add(Me.txtVersionNote)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.grpProfProp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddFileFolder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.grpProfProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfProp.ResumeLayout(False)
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
