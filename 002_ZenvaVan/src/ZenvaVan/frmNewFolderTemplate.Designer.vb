Namespace ZenvaVan
Partial Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.trvFolder = New DevExpress.XtraTreeList.TreeList
        Me.txtTemplate = New DevExpress.XtraEditors.TextEdit
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.chkPreventEdit = New DevExpress.XtraEditors.CheckEdit
        Me.btnRoot = New DevExpress.XtraEditors.SimpleButton
        Me.btnAddFile = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.tabctrlNew = New DevExpress.XtraTab.XtraTabControl
        Me.tabpagProf = New DevExpress.XtraTab.XtraTabPage
        Me.rdoProfileOption = New DevExpress.XtraEditors.RadioGroup
        Me.lblPTTitle = New DevExpress.XtraEditors.LabelControl
        Me.lkupProfieTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.pbxDeletePT = New DevExpress.XtraEditors.ButtonEdit
        Me.lkupProfile = New DevExpress.XtraEditors.LookUpEdit
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.ChkPropertyDisplay = New System.Windows.Forms.CheckBox
        Me.cmdApplySubFolderProfile = New DevExpress.XtraEditors.SimpleButton
        Me.tabpageSec = New DevExpress.XtraTab.XtraTabPage
        Me.rdoSecurityOption = New DevExpress.XtraEditors.RadioGroup
        Me.lblSTTitle = New DevExpress.XtraEditors.LabelControl
        Me.lkupSecurityTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.pbxDeleteST = New DevExpress.XtraEditors.ButtonEdit
        Me.gdRight = New DevExpress.XtraGrid.GridControl
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.cmdApplySubFolderSec = New DevExpress.XtraEditors.SimpleButton
        Me.tabpageAud = New DevExpress.XtraTab.XtraTabPage
        Me.rdoAuditOption = New DevExpress.XtraEditors.RadioGroup
        Me.lblATTitle = New DevExpress.XtraEditors.LabelControl
        Me.lkupAuditTemplate = New DevExpress.XtraEditors.LookUpEdit
        Me.pbxDeleteAT = New DevExpress.XtraEditors.ButtonEdit
        Me.pnlAuditSetting = New DevExpress.XtraEditors.PanelControl
        Me.ChkAudit = New DevExpress.XtraEditors.CheckEdit
        Me.chkAdd = New DevExpress.XtraEditors.CheckEdit
        Me.chkView = New DevExpress.XtraEditors.CheckEdit
        Me.chkVersion = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedin = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedout = New DevExpress.XtraEditors.CheckEdit
        Me.chkCopy = New DevExpress.XtraEditors.CheckEdit
        Me.chkMove = New DevExpress.XtraEditors.CheckEdit
        Me.chkRename = New DevExpress.XtraEditors.CheckEdit
        Me.chkMoved2Trash = New DevExpress.XtraEditors.CheckEdit
        Me.chkPerDeleted = New DevExpress.XtraEditors.CheckEdit
        Me.chkRestore = New DevExpress.XtraEditors.CheckEdit
        Me.chkProfile = New DevExpress.XtraEditors.CheckEdit
        Me.chkSecurity = New DevExpress.XtraEditors.CheckEdit
        Me.chkChangedOwner = New DevExpress.XtraEditors.CheckEdit
        Me.chkRoute = New DevExpress.XtraEditors.CheckEdit
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit
        Me.chkExport = New DevExpress.XtraEditors.CheckEdit
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit
        Me.chkNotes = New DevExpress.XtraEditors.CheckEdit
        Me.chkOverWrite = New DevExpress.XtraEditors.CheckEdit
        Me.chkAll = New DevExpress.XtraEditors.CheckEdit
        Me.chkSubsettings = New DevExpress.XtraEditors.CheckEdit
        Me.tabColumnChoser = New DevExpress.XtraTab.XtraTabPage
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gdDefCol = New DevExpress.XtraGrid.GridControl
        Me.gvDefCol = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdAddProperty = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveProperty = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton
        Me.cmdApplySubFolderColumns = New DevExpress.XtraEditors.SimpleButton
        Me.tabProperty = New DevExpress.XtraTab.XtraTabPage
        Me.ProfileProperties1 = New ZenvaVan.ProfileProperties
        Me.grdProperty = New DevExpress.XtraGrid.GridControl
        Me.gvProperty = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdApplySubFolderIndex = New DevExpress.XtraEditors.SimpleButton
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.popupFolderTemplate = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popupAddFolder = New DevExpress.XtraBars.BarButtonItem
        Me.popupAddFile = New DevExpress.XtraBars.BarButtonItem
        Me.popupRename = New DevExpress.XtraBars.BarButtonItem
        Me.popupDelete = New DevExpress.XtraBars.BarButtonItem
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.tabctrlNew.SuspendLayout()
        Me.tabpagProf.SuspendLayout()
        Me.tabpageSec.SuspendLayout()
        Me.tabpageAud.SuspendLayout()
        Me.pnlAuditSetting.SuspendLayout()
        Me.tabColumnChoser.SuspendLayout()
        Me.tabProperty.SuspendLayout()
        Me.SuspendLayout()
        '
        'trvFolder
        '
        Me.trvFolder.Location = New System.Drawing.Point(5, 60)
        Me.trvFolder.Name = "trvFolder"
        Me.trvFolder.Size = New System.Drawing.Size(250, 440)
        '
        'txtTemplate
        '
        Me.txtTemplate.Location = New System.Drawing.Point(5, 8)
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.Size = New System.Drawing.Size(250, 20)
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(260, 8)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(300, 20)
        '
        'chkPreventEdit
        '
        Me.chkPreventEdit.Location = New System.Drawing.Point(570, 8)
        Me.chkPreventEdit.Name = "chkPreventEdit"
        Me.chkPreventEdit.Size = New System.Drawing.Size(180, 19)
        Me.chkPreventEdit.Properties.Caption = "Prevent editing"
        '
        'btnRoot
        '
        Me.btnRoot.Location = New System.Drawing.Point(5, 34)
        Me.btnRoot.Name = "btnRoot"
        Me.btnRoot.Size = New System.Drawing.Size(120, 23)
        Me.btnRoot.Text = "Add Folder"
        '
        'btnAddFile
        '
        Me.btnAddFile.Location = New System.Drawing.Point(135, 34)
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(120, 23)
        Me.btnAddFile.Text = "Add File"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(590, 510)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(675, 510)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.Text = "&Cancel"
        '
        'tabctrlNew
        '
        Me.tabctrlNew.Location = New System.Drawing.Point(260, 34)
        Me.tabctrlNew.Name = "tabctrlNew"
        Me.tabctrlNew.Size = New System.Drawing.Size(490, 470)
        Me.tabctrlNew.SelectedTabPage = Me.tabpagProf
        Me.tabctrlNew.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabpagProf, Me.tabpageSec, Me.tabpageAud, Me.tabColumnChoser, Me.tabProperty})
        '
        'tabpagProf
        '
        Me.tabpagProf.Controls.Add(Me.rdoProfileOption)
        Me.tabpagProf.Controls.Add(Me.lblPTTitle)
        Me.tabpagProf.Controls.Add(Me.lkupProfieTemplate)
        Me.tabpagProf.Controls.Add(Me.pbxDeletePT)
        Me.tabpagProf.Controls.Add(Me.lkupProfile)
        Me.tabpagProf.Controls.Add(Me.gdProfile)
        Me.tabpagProf.Controls.Add(Me.ChkPropertyDisplay)
        Me.tabpagProf.Controls.Add(Me.cmdApplySubFolderProfile)
        Me.tabpagProf.Name = "tabpagProf"
        Me.tabpagProf.Size = New System.Drawing.Size(480, 410)
        Me.tabpagProf.Text = "&Profile"
        '
        'rdoProfileOption
        '
        Me.rdoProfileOption.Location = New System.Drawing.Point(5, 5)
        Me.rdoProfileOption.Name = "rdoProfileOption"
        Me.rdoProfileOption.Size = New System.Drawing.Size(465, 25)
        Me.rdoProfileOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Inherit from parent folder"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Customize"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use a template")})
        '
        'lblPTTitle
        '
        Me.lblPTTitle.Location = New System.Drawing.Point(5, 39)
        Me.lblPTTitle.Name = "lblPTTitle"
        Me.lblPTTitle.Size = New System.Drawing.Size(120, 13)
        Me.lblPTTitle.Text = "Template:"
        '
        'lkupProfieTemplate
        '
        Me.lkupProfieTemplate.Location = New System.Drawing.Point(130, 35)
        Me.lkupProfieTemplate.Name = "lkupProfieTemplate"
        Me.lkupProfieTemplate.Size = New System.Drawing.Size(200, 20)
        '
        'pbxDeletePT
        '
        Me.pbxDeletePT.Location = New System.Drawing.Point(130, 35)
        Me.pbxDeletePT.Name = "pbxDeletePT"
        Me.pbxDeletePT.Size = New System.Drawing.Size(200, 20)
        Me.pbxDeletePT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.pbxDeletePT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.pbxDeletePT.Visible = False
        '
        'lkupProfile
        '
        Me.lkupProfile.Location = New System.Drawing.Point(130, 60)
        Me.lkupProfile.Name = "lkupProfile"
        Me.lkupProfile.Size = New System.Drawing.Size(200, 20)
        '
        'gdProfile
        '
        Me.gdProfile.Location = New System.Drawing.Point(5, 85)
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(465, 260)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        '
        'ChkPropertyDisplay
        '
        Me.ChkPropertyDisplay.Location = New System.Drawing.Point(5, 352)
        Me.ChkPropertyDisplay.Name = "ChkPropertyDisplay"
        Me.ChkPropertyDisplay.Size = New System.Drawing.Size(250, 20)
        Me.ChkPropertyDisplay.Text = "Show properties on import"
        '
        'cmdApplySubFolderProfile
        '
        Me.cmdApplySubFolderProfile.Location = New System.Drawing.Point(320, 380)
        Me.cmdApplySubFolderProfile.Name = "cmdApplySubFolderProfile"
        Me.cmdApplySubFolderProfile.Size = New System.Drawing.Size(150, 23)
        Me.cmdApplySubFolderProfile.Text = "Apply to subfolders"
        Me.cmdApplySubFolderProfile.Tag = "Profile"
        '
        'tabpageSec
        '
        Me.tabpageSec.Controls.Add(Me.rdoSecurityOption)
        Me.tabpageSec.Controls.Add(Me.lblSTTitle)
        Me.tabpageSec.Controls.Add(Me.lkupSecurityTemplate)
        Me.tabpageSec.Controls.Add(Me.pbxDeleteST)
        Me.tabpageSec.Controls.Add(Me.gdRight)
        Me.tabpageSec.Controls.Add(Me.cmdAdd)
        Me.tabpageSec.Controls.Add(Me.cmdEdit)
        Me.tabpageSec.Controls.Add(Me.cmdRemove)
        Me.tabpageSec.Controls.Add(Me.cmdApplySubFolderSec)
        Me.tabpageSec.Name = "tabpageSec"
        Me.tabpageSec.Size = New System.Drawing.Size(480, 410)
        Me.tabpageSec.Text = "S&ecurity"
        '
        'rdoSecurityOption
        '
        Me.rdoSecurityOption.Location = New System.Drawing.Point(5, 5)
        Me.rdoSecurityOption.Name = "rdoSecurityOption"
        Me.rdoSecurityOption.Size = New System.Drawing.Size(465, 25)
        Me.rdoSecurityOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Inherit from parent folder"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Customize"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use a template")})
        '
        'lblSTTitle
        '
        Me.lblSTTitle.Location = New System.Drawing.Point(5, 39)
        Me.lblSTTitle.Name = "lblSTTitle"
        Me.lblSTTitle.Size = New System.Drawing.Size(120, 13)
        Me.lblSTTitle.Text = "Template:"
        '
        'lkupSecurityTemplate
        '
        Me.lkupSecurityTemplate.Location = New System.Drawing.Point(130, 35)
        Me.lkupSecurityTemplate.Name = "lkupSecurityTemplate"
        Me.lkupSecurityTemplate.Size = New System.Drawing.Size(200, 20)
        '
        'pbxDeleteST
        '
        Me.pbxDeleteST.Location = New System.Drawing.Point(130, 35)
        Me.pbxDeleteST.Name = "pbxDeleteST"
        Me.pbxDeleteST.Size = New System.Drawing.Size(200, 20)
        Me.pbxDeleteST.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.pbxDeleteST.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.pbxDeleteST.Visible = False
        '
        'gdRight
        '
        Me.gdRight.Location = New System.Drawing.Point(5, 60)
        Me.gdRight.Name = "gdRight"
        Me.gdRight.Size = New System.Drawing.Size(385, 310)
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRight})
        '
        'gvRight
        '
        Me.gvRight.GridControl = Me.gdRight
        Me.gvRight.Name = "gvRight"
        Me.gvRight.OptionsView.ShowGroupPanel = False
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(400, 60)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(70, 23)
        Me.cmdAdd.Text = "Add"
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(400, 90)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(70, 23)
        Me.cmdEdit.Text = "Edit"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(400, 120)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(70, 23)
        Me.cmdRemove.Text = "Remove"
        '
        'cmdApplySubFolderSec
        '
        Me.cmdApplySubFolderSec.Location = New System.Drawing.Point(320, 380)
        Me.cmdApplySubFolderSec.Name = "cmdApplySubFolderSec"
        Me.cmdApplySubFolderSec.Size = New System.Drawing.Size(150, 23)
        Me.cmdApplySubFolderSec.Text = "Apply to subfolders"
        Me.cmdApplySubFolderSec.Tag = "Security"
        '
        'tabpageAud
        '
        Me.tabpageAud.Controls.Add(Me.rdoAuditOption)
        Me.tabpageAud.Controls.Add(Me.lblATTitle)
        Me.tabpageAud.Controls.Add(Me.lkupAuditTemplate)
        Me.tabpageAud.Controls.Add(Me.pbxDeleteAT)
        Me.tabpageAud.Controls.Add(Me.pnlAuditSetting)
        Me.tabpageAud.Name = "tabpageAud"
        Me.tabpageAud.Size = New System.Drawing.Size(480, 410)
        Me.tabpageAud.Tag = 4
        Me.tabpageAud.Text = "&Audit"
        '
        'rdoAuditOption
        '
        Me.rdoAuditOption.Location = New System.Drawing.Point(5, 5)
        Me.rdoAuditOption.Name = "rdoAuditOption"
        Me.rdoAuditOption.Size = New System.Drawing.Size(465, 25)
        Me.rdoAuditOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Inherit from parent folder"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Customize"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use a template")})
        '
        'lblATTitle
        '
        Me.lblATTitle.Location = New System.Drawing.Point(5, 39)
        Me.lblATTitle.Name = "lblATTitle"
        Me.lblATTitle.Size = New System.Drawing.Size(120, 13)
        Me.lblATTitle.Text = "Template:"
        '
        'lkupAuditTemplate
        '
        Me.lkupAuditTemplate.Location = New System.Drawing.Point(130, 35)
        Me.lkupAuditTemplate.Name = "lkupAuditTemplate"
        Me.lkupAuditTemplate.Size = New System.Drawing.Size(200, 20)
        '
        'pbxDeleteAT
        '
        Me.pbxDeleteAT.Location = New System.Drawing.Point(130, 35)
        Me.pbxDeleteAT.Name = "pbxDeleteAT"
        Me.pbxDeleteAT.Size = New System.Drawing.Size(200, 20)
        Me.pbxDeleteAT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.pbxDeleteAT.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.pbxDeleteAT.Visible = False
        '
        'pnlAuditSetting
        '
        Me.pnlAuditSetting.Controls.Add(Me.ChkAudit)
        Me.pnlAuditSetting.Controls.Add(Me.chkAdd)
        Me.pnlAuditSetting.Controls.Add(Me.chkView)
        Me.pnlAuditSetting.Controls.Add(Me.chkVersion)
        Me.pnlAuditSetting.Controls.Add(Me.chkCheckedin)
        Me.pnlAuditSetting.Controls.Add(Me.chkCheckedout)
        Me.pnlAuditSetting.Controls.Add(Me.chkCopy)
        Me.pnlAuditSetting.Controls.Add(Me.chkMove)
        Me.pnlAuditSetting.Controls.Add(Me.chkRename)
        Me.pnlAuditSetting.Controls.Add(Me.chkMoved2Trash)
        Me.pnlAuditSetting.Controls.Add(Me.chkPerDeleted)
        Me.pnlAuditSetting.Controls.Add(Me.chkRestore)
        Me.pnlAuditSetting.Controls.Add(Me.chkProfile)
        Me.pnlAuditSetting.Controls.Add(Me.chkSecurity)
        Me.pnlAuditSetting.Controls.Add(Me.chkChangedOwner)
        Me.pnlAuditSetting.Controls.Add(Me.chkRoute)
        Me.pnlAuditSetting.Controls.Add(Me.chkScanned)
        Me.pnlAuditSetting.Controls.Add(Me.chkExport)
        Me.pnlAuditSetting.Controls.Add(Me.chkPrint)
        Me.pnlAuditSetting.Controls.Add(Me.chkNotes)
        Me.pnlAuditSetting.Controls.Add(Me.chkOverWrite)
        Me.pnlAuditSetting.Controls.Add(Me.chkAll)
        Me.pnlAuditSetting.Controls.Add(Me.chkSubsettings)
        Me.pnlAuditSetting.Location = New System.Drawing.Point(5, 60)
        Me.pnlAuditSetting.Name = "pnlAuditSetting"
        Me.pnlAuditSetting.Size = New System.Drawing.Size(465, 340)
        '
        'ChkAudit
        '
        Me.ChkAudit.Location = New System.Drawing.Point(10, 5)
        Me.ChkAudit.Name = "ChkAudit"
        Me.ChkAudit.Size = New System.Drawing.Size(220, 19)
        Me.ChkAudit.Properties.Caption = "Audit Settings Change"
        '
        'chkAdd
        '
        Me.chkAdd.Location = New System.Drawing.Point(240, 5)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Size = New System.Drawing.Size(220, 19)
        Me.chkAdd.Properties.Caption = "Import/Scan"
        '
        'chkView
        '
        Me.chkView.Location = New System.Drawing.Point(10, 29)
        Me.chkView.Name = "chkView"
        Me.chkView.Size = New System.Drawing.Size(220, 19)
        Me.chkView.Properties.Caption = "View"
        '
        'chkVersion
        '
        Me.chkVersion.Location = New System.Drawing.Point(240, 29)
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.Size = New System.Drawing.Size(220, 19)
        Me.chkVersion.Properties.Caption = "Version"
        '
        'chkCheckedin
        '
        Me.chkCheckedin.Location = New System.Drawing.Point(10, 53)
        Me.chkCheckedin.Name = "chkCheckedin"
        Me.chkCheckedin.Size = New System.Drawing.Size(220, 19)
        Me.chkCheckedin.Properties.Caption = "Check In"
        '
        'chkCheckedout
        '
        Me.chkCheckedout.Location = New System.Drawing.Point(240, 53)
        Me.chkCheckedout.Name = "chkCheckedout"
        Me.chkCheckedout.Size = New System.Drawing.Size(220, 19)
        Me.chkCheckedout.Properties.Caption = "Check Out"
        '
        'chkCopy
        '
        Me.chkCopy.Location = New System.Drawing.Point(10, 77)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Size = New System.Drawing.Size(220, 19)
        Me.chkCopy.Properties.Caption = "Copy"
        '
        'chkMove
        '
        Me.chkMove.Location = New System.Drawing.Point(240, 77)
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Size = New System.Drawing.Size(220, 19)
        Me.chkMove.Properties.Caption = "Move"
        '
        'chkRename
        '
        Me.chkRename.Location = New System.Drawing.Point(10, 101)
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Size = New System.Drawing.Size(220, 19)
        Me.chkRename.Properties.Caption = "Rename"
        '
        'chkMoved2Trash
        '
        Me.chkMoved2Trash.Location = New System.Drawing.Point(240, 101)
        Me.chkMoved2Trash.Name = "chkMoved2Trash"
        Me.chkMoved2Trash.Size = New System.Drawing.Size(220, 19)
        Me.chkMoved2Trash.Properties.Caption = "Delete"
        '
        'chkPerDeleted
        '
        Me.chkPerDeleted.Location = New System.Drawing.Point(10, 125)
        Me.chkPerDeleted.Name = "chkPerDeleted"
        Me.chkPerDeleted.Size = New System.Drawing.Size(220, 19)
        Me.chkPerDeleted.Properties.Caption = "Delete from Recycle Bin"
        '
        'chkRestore
        '
        Me.chkRestore.Location = New System.Drawing.Point(240, 125)
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.Size = New System.Drawing.Size(220, 19)
        Me.chkRestore.Properties.Caption = "Restore from Recycle Bin"
        '
        'chkProfile
        '
        Me.chkProfile.Location = New System.Drawing.Point(10, 149)
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Size = New System.Drawing.Size(220, 19)
        Me.chkProfile.Properties.Caption = "Profile Change"
        '
        'chkSecurity
        '
        Me.chkSecurity.Location = New System.Drawing.Point(240, 149)
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Size = New System.Drawing.Size(220, 19)
        Me.chkSecurity.Properties.Caption = "Security Change"
        '
        'chkChangedOwner
        '
        Me.chkChangedOwner.Location = New System.Drawing.Point(10, 173)
        Me.chkChangedOwner.Name = "chkChangedOwner"
        Me.chkChangedOwner.Size = New System.Drawing.Size(220, 19)
        Me.chkChangedOwner.Properties.Caption = "Owner Change"
        '
        'chkRoute
        '
        Me.chkRoute.Location = New System.Drawing.Point(240, 173)
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Size = New System.Drawing.Size(220, 19)
        Me.chkRoute.Properties.Caption = "Route"
        '
        'chkScanned
        '
        Me.chkScanned.Location = New System.Drawing.Point(10, 197)
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Size = New System.Drawing.Size(220, 19)
        Me.chkScanned.Properties.Caption = "Scanned"
        '
        'chkExport
        '
        Me.chkExport.Location = New System.Drawing.Point(240, 197)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Size = New System.Drawing.Size(220, 19)
        Me.chkExport.Properties.Caption = "Export"
        '
        'chkPrint
        '
        Me.chkPrint.Location = New System.Drawing.Point(10, 221)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(220, 19)
        Me.chkPrint.Properties.Caption = "Print"
        '
        'chkNotes
        '
        Me.chkNotes.Location = New System.Drawing.Point(240, 221)
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.Size = New System.Drawing.Size(220, 19)
        Me.chkNotes.Properties.Caption = "Notes"
        '
        'chkOverWrite
        '
        Me.chkOverWrite.Location = New System.Drawing.Point(10, 245)
        Me.chkOverWrite.Name = "chkOverWrite"
        Me.chkOverWrite.Size = New System.Drawing.Size(220, 19)
        Me.chkOverWrite.Properties.Caption = "Overwrite"
        '
        'chkAll
        '
        Me.chkAll.Location = New System.Drawing.Point(10, 269)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(220, 19)
        Me.chkAll.Properties.Caption = "Select all events/flags"
        '
        'chkSubsettings
        '
        Me.chkSubsettings.Location = New System.Drawing.Point(10, 293)
        Me.chkSubsettings.Name = "chkSubsettings"
        Me.chkSubsettings.Size = New System.Drawing.Size(300, 19)
        Me.chkSubsettings.Properties.Caption = "Apply settings to subfolders and files"
        '
        'tabColumnChoser
        '
        Me.tabColumnChoser.Controls.Add(Me.gdAvailProp)
        Me.tabColumnChoser.Controls.Add(Me.cmdAddProperty)
        Me.tabColumnChoser.Controls.Add(Me.cmdAddAll)
        Me.tabColumnChoser.Controls.Add(Me.cmdRemoveProperty)
        Me.tabColumnChoser.Controls.Add(Me.cmdRemoveAll)
        Me.tabColumnChoser.Controls.Add(Me.gdAssgProp)
        Me.tabColumnChoser.Controls.Add(Me.cmdUp)
        Me.tabColumnChoser.Controls.Add(Me.cmdDown)
        Me.tabColumnChoser.Controls.Add(Me.gdDefCol)
        Me.tabColumnChoser.Controls.Add(Me.cmdApplySubFolderColumns)
        Me.tabColumnChoser.Name = "tabColumnChoser"
        Me.tabColumnChoser.Size = New System.Drawing.Size(480, 410)
        Me.tabColumnChoser.Text = "&Columns"
        '
        'gdAvailProp
        '
        Me.gdAvailProp.Location = New System.Drawing.Point(5, 5)
        Me.gdAvailProp.Name = "gdAvailProp"
        Me.gdAvailProp.Size = New System.Drawing.Size(200, 180)
        Me.gdAvailProp.MainView = Me.gvAvailProp
        Me.gdAvailProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAvailProp})
        '
        'gvAvailProp
        '
        Me.gvAvailProp.GridControl = Me.gdAvailProp
        Me.gvAvailProp.Name = "gvAvailProp"
        Me.gvAvailProp.OptionsView.ShowGroupPanel = False
        '
        'cmdAddProperty
        '
        Me.cmdAddProperty.Location = New System.Drawing.Point(210, 20)
        Me.cmdAddProperty.Name = "cmdAddProperty"
        Me.cmdAddProperty.Size = New System.Drawing.Size(30, 23)
        Me.cmdAddProperty.Text = ">"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.Location = New System.Drawing.Point(210, 50)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(30, 23)
        Me.cmdAddAll.Text = ">>"
        '
        'cmdRemoveProperty
        '
        Me.cmdRemoveProperty.Location = New System.Drawing.Point(210, 80)
        Me.cmdRemoveProperty.Name = "cmdRemoveProperty"
        Me.cmdRemoveProperty.Size = New System.Drawing.Size(30, 23)
        Me.cmdRemoveProperty.Text = "<"
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Location = New System.Drawing.Point(210, 110)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(30, 23)
        Me.cmdRemoveAll.Text = "<<"
        '
        'gdAssgProp
        '
        Me.gdAssgProp.Location = New System.Drawing.Point(245, 5)
        Me.gdAssgProp.Name = "gdAssgProp"
        Me.gdAssgProp.Size = New System.Drawing.Size(185, 180)
        Me.gdAssgProp.MainView = Me.gvAssgProp
        Me.gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAssgProp})
        '
        'gvAssgProp
        '
        Me.gvAssgProp.GridControl = Me.gdAssgProp
        Me.gvAssgProp.Name = "gvAssgProp"
        Me.gvAssgProp.OptionsView.ShowGroupPanel = False
        '
        'cmdUp
        '
        Me.cmdUp.Location = New System.Drawing.Point(435, 50)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(40, 23)
        Me.cmdUp.Text = "Up"
        '
        'cmdDown
        '
        Me.cmdDown.Location = New System.Drawing.Point(435, 80)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(40, 23)
        Me.cmdDown.Text = "Down"
        '
        'gdDefCol
        '
        Me.gdDefCol.Location = New System.Drawing.Point(5, 190)
        Me.gdDefCol.Name = "gdDefCol"
        Me.gdDefCol.Size = New System.Drawing.Size(470, 180)
        Me.gdDefCol.MainView = Me.gvDefCol
        Me.gdDefCol.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDefCol})
        '
        'gvDefCol
        '
        Me.gvDefCol.GridControl = Me.gdDefCol
        Me.gvDefCol.Name = "gvDefCol"
        Me.gvDefCol.OptionsView.ShowGroupPanel = False
        '
        'cmdApplySubFolderColumns
        '
        Me.cmdApplySubFolderColumns.Location = New System.Drawing.Point(320, 380)
        Me.cmdApplySubFolderColumns.Name = "cmdApplySubFolderColumns"
        Me.cmdApplySubFolderColumns.Size = New System.Drawing.Size(150, 23)
        Me.cmdApplySubFolderColumns.Text = "Apply to subfolders"
        Me.cmdApplySubFolderColumns.Tag = "Columns"
        '
        'tabProperty
        '
        Me.tabProperty.Controls.Add(Me.ProfileProperties1)
        Me.tabProperty.Controls.Add(Me.grdProperty)
        Me.tabProperty.Controls.Add(Me.cmdApplySubFolderIndex)
        Me.tabProperty.Name = "tabProperty"
        Me.tabProperty.Size = New System.Drawing.Size(480, 410)
        Me.tabProperty.Text = "&Index"
        '
        'ProfileProperties1
        '
        Me.ProfileProperties1.Location = New System.Drawing.Point(5, 5)
        Me.ProfileProperties1.Name = "ProfileProperties1"
        Me.ProfileProperties1.Size = New System.Drawing.Size(470, 220)
        '
        'grdProperty
        '
        Me.grdProperty.Location = New System.Drawing.Point(5, 230)
        Me.grdProperty.Name = "grdProperty"
        Me.grdProperty.Size = New System.Drawing.Size(470, 140)
        Me.grdProperty.MainView = Me.gvProperty
        Me.grdProperty.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProperty})
        '
        'gvProperty
        '
        Me.gvProperty.GridControl = Me.grdProperty
        Me.gvProperty.Name = "gvProperty"
        Me.gvProperty.OptionsView.ShowGroupPanel = False
        '
        'cmdApplySubFolderIndex
        '
        Me.cmdApplySubFolderIndex.Location = New System.Drawing.Point(320, 380)
        Me.cmdApplySubFolderIndex.Name = "cmdApplySubFolderIndex"
        Me.cmdApplySubFolderIndex.Size = New System.Drawing.Size(150, 23)
        Me.cmdApplySubFolderIndex.Text = "Apply to subfolders"
        Me.cmdApplySubFolderIndex.Tag = "Index"
        '
        'barMain
        '
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.popupAddFolder, Me.popupAddFile, Me.popupRename, Me.popupDelete})
        '
        'popupAddFolder
        '
        Me.popupAddFolder.Caption = "Add Folder"
        Me.popupAddFolder.Id = 0
        Me.popupAddFolder.Name = "popupAddFolder"
        '
        'popupAddFile
        '
        Me.popupAddFile.Caption = "Add File"
        Me.popupAddFile.Id = 1
        Me.popupAddFile.Name = "popupAddFile"
        '
        'popupRename
        '
        Me.popupRename.Caption = "Rename"
        Me.popupRename.Id = 2
        Me.popupRename.Name = "popupRename"
        '
        'popupDelete
        '
        Me.popupDelete.Caption = "Delete"
        Me.popupDelete.Id = 3
        Me.popupDelete.Name = "popupDelete"
        '
        'popupFolderTemplate
        '
        Me.popupFolderTemplate.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupAddFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popupAddFile), New DevExpress.XtraBars.LinkPersistInfo(Me.popupRename, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDelete)})
        Me.popupFolderTemplate.Manager = Me.barMain
        Me.popupFolderTemplate.Name = "popupFolderTemplate"
        '
        'frmNewFolderTemplate
        '
        Me.ClientSize = New System.Drawing.Size(760, 545)
        Me.Controls.Add(Me.trvFolder)
        Me.Controls.Add(Me.txtTemplate)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.chkPreventEdit)
        Me.Controls.Add(Me.btnRoot)
        Me.Controls.Add(Me.btnAddFile)
        Me.Controls.Add(Me.tabctrlNew)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "frmNewFolderTemplate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Folder Template"
        Me.tabctrlNew.ResumeLayout(False)
        Me.tabpagProf.ResumeLayout(False)
        Me.tabpageSec.ResumeLayout(False)
        Me.tabpageAud.ResumeLayout(False)
        Me.pnlAuditSetting.ResumeLayout(False)
        Me.tabColumnChoser.ResumeLayout(False)
        Me.tabProperty.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkPreventEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTemplate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnAddFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRoot As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabctrlNew As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpagProf As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grdProperty As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProperty As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView9 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvprofile1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblFolProf As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tabpageSec As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabpageAud As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlAuditSetting As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAuditEvents As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkView As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRoute As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestore As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRename As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPerDeleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoved2Trash As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMove As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tabColumnChoser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpDefProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdDefCol As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDefCol As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents grpAssgProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ChkPropertyDisplay As System.Windows.Forms.CheckBox
End Class
End Namespace
