Namespace ZenvaVan
Partial Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmdFolderTemplate = New DevExpress.XtraEditors.SimpleButton
        Me.cmdProfileTemplate = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSecurityTemplate = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAuditTemplate = New DevExpress.XtraEditors.SimpleButton
        Me.tbTemplate = New DevExpress.XtraTab.XtraTabControl
        Me.tbpFolder = New DevExpress.XtraTab.XtraTabPage
        Me.gdFolderTemplate = New DevExpress.XtraGrid.GridControl
        Me.gvFolderTemplate = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdNewFolderTemp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditFolderTemp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDelFolderTemp = New DevExpress.XtraEditors.SimpleButton
        Me.tbpProfile = New DevExpress.XtraTab.XtraTabPage
        Me.GrdProfileTemplate = New DevExpress.XtraGrid.GridControl
        Me.gvProfileTemplate = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdNewProfTemp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditProfTemp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDelProfTemp = New DevExpress.XtraEditors.SimpleButton
        Me.tbpSecurity = New DevExpress.XtraTab.XtraTabPage
        Me.grdSecruityTemplate = New DevExpress.XtraGrid.GridControl
        Me.gvSecurityTemplate = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdNewSecTemp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditSecTemp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDelSecTemp = New DevExpress.XtraEditors.SimpleButton
        Me.tbpAudit = New DevExpress.XtraTab.XtraTabPage
        Me.grdAuditTemplate = New DevExpress.XtraGrid.GridControl
        Me.gvAuditTemplate = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cmdNewAuditTemp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditAuditTemp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDelAuditTemp = New DevExpress.XtraEditors.SimpleButton
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gdRight = New DevExpress.XtraGrid.GridControl
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView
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
        Me.chkOverwrite = New DevExpress.XtraEditors.CheckEdit
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tbTemplate.SuspendLayout()
        Me.tbpFolder.SuspendLayout()
        Me.tbpProfile.SuspendLayout()
        Me.tbpSecurity.SuspendLayout()
        Me.tbpAudit.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFolderTemplate
        '
        Me.cmdFolderTemplate.Location = New System.Drawing.Point(5, 5)
        Me.cmdFolderTemplate.Name = "cmdFolderTemplate"
        Me.cmdFolderTemplate.Size = New System.Drawing.Size(130, 30)
        Me.cmdFolderTemplate.Text = "Folder Templates"
        '
        'cmdProfileTemplate
        '
        Me.cmdProfileTemplate.Location = New System.Drawing.Point(5, 40)
        Me.cmdProfileTemplate.Name = "cmdProfileTemplate"
        Me.cmdProfileTemplate.Size = New System.Drawing.Size(130, 30)
        Me.cmdProfileTemplate.Text = "Profile Templates"
        '
        'cmdSecurityTemplate
        '
        Me.cmdSecurityTemplate.Location = New System.Drawing.Point(5, 75)
        Me.cmdSecurityTemplate.Name = "cmdSecurityTemplate"
        Me.cmdSecurityTemplate.Size = New System.Drawing.Size(130, 30)
        Me.cmdSecurityTemplate.Text = "Security Templates"
        '
        'cmdAuditTemplate
        '
        Me.cmdAuditTemplate.Location = New System.Drawing.Point(5, 110)
        Me.cmdAuditTemplate.Name = "cmdAuditTemplate"
        Me.cmdAuditTemplate.Size = New System.Drawing.Size(130, 30)
        Me.cmdAuditTemplate.Text = "Audit Templates"
        '
        'tbTemplate
        '
        Me.tbTemplate.Location = New System.Drawing.Point(140, 5)
        Me.tbTemplate.Name = "tbTemplate"
        Me.tbTemplate.Size = New System.Drawing.Size(560, 430)
        Me.tbTemplate.SelectedTabPage = Me.tbpFolder
        Me.tbTemplate.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpFolder, Me.tbpProfile, Me.tbpSecurity, Me.tbpAudit})
        '
        'tbpFolder
        '
        Me.tbpFolder.Controls.Add(Me.gdFolderTemplate)
        Me.tbpFolder.Controls.Add(Me.cmdNewFolderTemp)
        Me.tbpFolder.Controls.Add(Me.cmdEditFolderTemp)
        Me.tbpFolder.Controls.Add(Me.cmdDelFolderTemp)
        Me.tbpFolder.Name = "tbpFolder"
        Me.tbpFolder.Size = New System.Drawing.Size(550, 400)
        Me.tbpFolder.Tag = "F"
        Me.tbpFolder.Text = "Folder"
        '
        'gdFolderTemplate
        '
        Me.gdFolderTemplate.Location = New System.Drawing.Point(5, 5)
        Me.gdFolderTemplate.Name = "gdFolderTemplate"
        Me.gdFolderTemplate.Size = New System.Drawing.Size(455, 390)
        Me.gdFolderTemplate.MainView = Me.gvFolderTemplate
        Me.gdFolderTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFolderTemplate})
        '
        'gvFolderTemplate
        '
        Me.gvFolderTemplate.GridControl = Me.gdFolderTemplate
        Me.gvFolderTemplate.Name = "gvFolderTemplate"
        Me.gvFolderTemplate.OptionsView.ShowGroupPanel = False
        '
        'cmdNewFolderTemp
        '
        Me.cmdNewFolderTemp.Location = New System.Drawing.Point(470, 5)
        Me.cmdNewFolderTemp.Name = "cmdNewFolderTemp"
        Me.cmdNewFolderTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewFolderTemp.Text = "New"
        '
        'cmdEditFolderTemp
        '
        Me.cmdEditFolderTemp.Location = New System.Drawing.Point(470, 35)
        Me.cmdEditFolderTemp.Name = "cmdEditFolderTemp"
        Me.cmdEditFolderTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdEditFolderTemp.Text = "Edit"
        '
        'cmdDelFolderTemp
        '
        Me.cmdDelFolderTemp.Location = New System.Drawing.Point(470, 65)
        Me.cmdDelFolderTemp.Name = "cmdDelFolderTemp"
        Me.cmdDelFolderTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelFolderTemp.Text = "Delete"
        '
        'tbpProfile
        '
        Me.tbpProfile.Controls.Add(Me.GrdProfileTemplate)
        Me.tbpProfile.Controls.Add(Me.gdProfile)
        Me.tbpProfile.Controls.Add(Me.cmdNewProfTemp)
        Me.tbpProfile.Controls.Add(Me.cmdEditProfTemp)
        Me.tbpProfile.Controls.Add(Me.cmdDelProfTemp)
        Me.tbpProfile.Name = "tbpProfile"
        Me.tbpProfile.Size = New System.Drawing.Size(550, 400)
        Me.tbpProfile.Tag = "P"
        Me.tbpProfile.Text = "Profile"
        '
        'GrdProfileTemplate
        '
        Me.GrdProfileTemplate.Location = New System.Drawing.Point(5, 5)
        Me.GrdProfileTemplate.Name = "GrdProfileTemplate"
        Me.GrdProfileTemplate.Size = New System.Drawing.Size(455, 190)
        Me.GrdProfileTemplate.MainView = Me.gvProfileTemplate
        Me.GrdProfileTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfileTemplate})
        '
        'gvProfileTemplate
        '
        Me.gvProfileTemplate.GridControl = Me.GrdProfileTemplate
        Me.gvProfileTemplate.Name = "gvProfileTemplate"
        Me.gvProfileTemplate.OptionsView.ShowGroupPanel = False
        '
        'cmdNewProfTemp
        '
        Me.cmdNewProfTemp.Location = New System.Drawing.Point(470, 5)
        Me.cmdNewProfTemp.Name = "cmdNewProfTemp"
        Me.cmdNewProfTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewProfTemp.Text = "New"
        '
        'cmdEditProfTemp
        '
        Me.cmdEditProfTemp.Location = New System.Drawing.Point(470, 35)
        Me.cmdEditProfTemp.Name = "cmdEditProfTemp"
        Me.cmdEditProfTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdEditProfTemp.Text = "Edit"
        '
        'cmdDelProfTemp
        '
        Me.cmdDelProfTemp.Location = New System.Drawing.Point(470, 65)
        Me.cmdDelProfTemp.Name = "cmdDelProfTemp"
        Me.cmdDelProfTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelProfTemp.Text = "Delete"
        '
        'gdProfile
        '
        Me.gdProfile.Location = New System.Drawing.Point(5, 200)
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(455, 195)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        '
        'tbpSecurity
        '
        Me.tbpSecurity.Controls.Add(Me.grdSecruityTemplate)
        Me.tbpSecurity.Controls.Add(Me.gdRight)
        Me.tbpSecurity.Controls.Add(Me.cmdNewSecTemp)
        Me.tbpSecurity.Controls.Add(Me.cmdEditSecTemp)
        Me.tbpSecurity.Controls.Add(Me.cmdDelSecTemp)
        Me.tbpSecurity.Name = "tbpSecurity"
        Me.tbpSecurity.Size = New System.Drawing.Size(550, 400)
        Me.tbpSecurity.Tag = "S"
        Me.tbpSecurity.Text = "Security"
        '
        'grdSecruityTemplate
        '
        Me.grdSecruityTemplate.Location = New System.Drawing.Point(5, 5)
        Me.grdSecruityTemplate.Name = "grdSecruityTemplate"
        Me.grdSecruityTemplate.Size = New System.Drawing.Size(455, 190)
        Me.grdSecruityTemplate.MainView = Me.gvSecurityTemplate
        Me.grdSecruityTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSecurityTemplate})
        '
        'gvSecurityTemplate
        '
        Me.gvSecurityTemplate.GridControl = Me.grdSecruityTemplate
        Me.gvSecurityTemplate.Name = "gvSecurityTemplate"
        Me.gvSecurityTemplate.OptionsView.ShowGroupPanel = False
        '
        'cmdNewSecTemp
        '
        Me.cmdNewSecTemp.Location = New System.Drawing.Point(470, 5)
        Me.cmdNewSecTemp.Name = "cmdNewSecTemp"
        Me.cmdNewSecTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewSecTemp.Text = "New"
        '
        'cmdEditSecTemp
        '
        Me.cmdEditSecTemp.Location = New System.Drawing.Point(470, 35)
        Me.cmdEditSecTemp.Name = "cmdEditSecTemp"
        Me.cmdEditSecTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdEditSecTemp.Text = "Edit"
        '
        'cmdDelSecTemp
        '
        Me.cmdDelSecTemp.Location = New System.Drawing.Point(470, 65)
        Me.cmdDelSecTemp.Name = "cmdDelSecTemp"
        Me.cmdDelSecTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelSecTemp.Text = "Delete"
        '
        'gdRight
        '
        Me.gdRight.Location = New System.Drawing.Point(5, 200)
        Me.gdRight.Name = "gdRight"
        Me.gdRight.Size = New System.Drawing.Size(455, 195)
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRight})
        '
        'gvRight
        '
        Me.gvRight.GridControl = Me.gdRight
        Me.gvRight.Name = "gvRight"
        Me.gvRight.OptionsView.ShowGroupPanel = False
        '
        'tbpAudit
        '
        Me.tbpAudit.Controls.Add(Me.grdAuditTemplate)
        Me.tbpAudit.Controls.Add(Me.ChkAudit)
        Me.tbpAudit.Controls.Add(Me.chkAdd)
        Me.tbpAudit.Controls.Add(Me.chkView)
        Me.tbpAudit.Controls.Add(Me.chkVersion)
        Me.tbpAudit.Controls.Add(Me.chkCheckedin)
        Me.tbpAudit.Controls.Add(Me.chkCheckedout)
        Me.tbpAudit.Controls.Add(Me.chkCopy)
        Me.tbpAudit.Controls.Add(Me.chkMove)
        Me.tbpAudit.Controls.Add(Me.chkRename)
        Me.tbpAudit.Controls.Add(Me.chkMoved2Trash)
        Me.tbpAudit.Controls.Add(Me.chkPerDeleted)
        Me.tbpAudit.Controls.Add(Me.chkRestore)
        Me.tbpAudit.Controls.Add(Me.chkProfile)
        Me.tbpAudit.Controls.Add(Me.chkSecurity)
        Me.tbpAudit.Controls.Add(Me.chkChangedOwner)
        Me.tbpAudit.Controls.Add(Me.chkRoute)
        Me.tbpAudit.Controls.Add(Me.chkScanned)
        Me.tbpAudit.Controls.Add(Me.chkExport)
        Me.tbpAudit.Controls.Add(Me.chkPrint)
        Me.tbpAudit.Controls.Add(Me.chkNotes)
        Me.tbpAudit.Controls.Add(Me.chkOverwrite)
        Me.tbpAudit.Controls.Add(Me.cmdNewAuditTemp)
        Me.tbpAudit.Controls.Add(Me.cmdEditAuditTemp)
        Me.tbpAudit.Controls.Add(Me.cmdDelAuditTemp)
        Me.tbpAudit.Name = "tbpAudit"
        Me.tbpAudit.Size = New System.Drawing.Size(550, 400)
        Me.tbpAudit.Tag = "A"
        Me.tbpAudit.Text = "Audit"
        '
        'grdAuditTemplate
        '
        Me.grdAuditTemplate.Location = New System.Drawing.Point(5, 5)
        Me.grdAuditTemplate.Name = "grdAuditTemplate"
        Me.grdAuditTemplate.Size = New System.Drawing.Size(455, 190)
        Me.grdAuditTemplate.MainView = Me.gvAuditTemplate
        Me.grdAuditTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAuditTemplate})
        '
        'gvAuditTemplate
        '
        Me.gvAuditTemplate.GridControl = Me.grdAuditTemplate
        Me.gvAuditTemplate.Name = "gvAuditTemplate"
        Me.gvAuditTemplate.OptionsView.ShowGroupPanel = False
        '
        'cmdNewAuditTemp
        '
        Me.cmdNewAuditTemp.Location = New System.Drawing.Point(470, 5)
        Me.cmdNewAuditTemp.Name = "cmdNewAuditTemp"
        Me.cmdNewAuditTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewAuditTemp.Text = "New"
        '
        'cmdEditAuditTemp
        '
        Me.cmdEditAuditTemp.Location = New System.Drawing.Point(470, 35)
        Me.cmdEditAuditTemp.Name = "cmdEditAuditTemp"
        Me.cmdEditAuditTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdEditAuditTemp.Text = "Edit"
        '
        'cmdDelAuditTemp
        '
        Me.cmdDelAuditTemp.Location = New System.Drawing.Point(470, 65)
        Me.cmdDelAuditTemp.Name = "cmdDelAuditTemp"
        Me.cmdDelAuditTemp.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelAuditTemp.Text = "Delete"
        '
        'ChkAudit
        '
        Me.ChkAudit.Location = New System.Drawing.Point(10, 200)
        Me.ChkAudit.Name = "ChkAudit"
        Me.ChkAudit.Size = New System.Drawing.Size(220, 19)
        Me.ChkAudit.Properties.Caption = "Audit Settings Change"
        '
        'chkAdd
        '
        Me.chkAdd.Location = New System.Drawing.Point(235, 200)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Size = New System.Drawing.Size(220, 19)
        Me.chkAdd.Properties.Caption = "Import/Scan"
        '
        'chkView
        '
        Me.chkView.Location = New System.Drawing.Point(10, 218)
        Me.chkView.Name = "chkView"
        Me.chkView.Size = New System.Drawing.Size(220, 19)
        Me.chkView.Properties.Caption = "View"
        '
        'chkVersion
        '
        Me.chkVersion.Location = New System.Drawing.Point(235, 218)
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.Size = New System.Drawing.Size(220, 19)
        Me.chkVersion.Properties.Caption = "Version"
        '
        'chkCheckedin
        '
        Me.chkCheckedin.Location = New System.Drawing.Point(10, 236)
        Me.chkCheckedin.Name = "chkCheckedin"
        Me.chkCheckedin.Size = New System.Drawing.Size(220, 19)
        Me.chkCheckedin.Properties.Caption = "Check In"
        '
        'chkCheckedout
        '
        Me.chkCheckedout.Location = New System.Drawing.Point(235, 236)
        Me.chkCheckedout.Name = "chkCheckedout"
        Me.chkCheckedout.Size = New System.Drawing.Size(220, 19)
        Me.chkCheckedout.Properties.Caption = "Check Out"
        '
        'chkCopy
        '
        Me.chkCopy.Location = New System.Drawing.Point(10, 254)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Size = New System.Drawing.Size(220, 19)
        Me.chkCopy.Properties.Caption = "Copy"
        '
        'chkMove
        '
        Me.chkMove.Location = New System.Drawing.Point(235, 254)
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Size = New System.Drawing.Size(220, 19)
        Me.chkMove.Properties.Caption = "Move"
        '
        'chkRename
        '
        Me.chkRename.Location = New System.Drawing.Point(10, 272)
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Size = New System.Drawing.Size(220, 19)
        Me.chkRename.Properties.Caption = "Rename"
        '
        'chkMoved2Trash
        '
        Me.chkMoved2Trash.Location = New System.Drawing.Point(235, 272)
        Me.chkMoved2Trash.Name = "chkMoved2Trash"
        Me.chkMoved2Trash.Size = New System.Drawing.Size(220, 19)
        Me.chkMoved2Trash.Properties.Caption = "Delete"
        '
        'chkPerDeleted
        '
        Me.chkPerDeleted.Location = New System.Drawing.Point(10, 290)
        Me.chkPerDeleted.Name = "chkPerDeleted"
        Me.chkPerDeleted.Size = New System.Drawing.Size(220, 19)
        Me.chkPerDeleted.Properties.Caption = "Delete from Recycle Bin"
        '
        'chkRestore
        '
        Me.chkRestore.Location = New System.Drawing.Point(235, 290)
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.Size = New System.Drawing.Size(220, 19)
        Me.chkRestore.Properties.Caption = "Restore from Recycle Bin"
        '
        'chkProfile
        '
        Me.chkProfile.Location = New System.Drawing.Point(10, 308)
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Size = New System.Drawing.Size(220, 19)
        Me.chkProfile.Properties.Caption = "Profile Change"
        '
        'chkSecurity
        '
        Me.chkSecurity.Location = New System.Drawing.Point(235, 308)
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Size = New System.Drawing.Size(220, 19)
        Me.chkSecurity.Properties.Caption = "Security Change"
        '
        'chkChangedOwner
        '
        Me.chkChangedOwner.Location = New System.Drawing.Point(10, 326)
        Me.chkChangedOwner.Name = "chkChangedOwner"
        Me.chkChangedOwner.Size = New System.Drawing.Size(220, 19)
        Me.chkChangedOwner.Properties.Caption = "Owner Change"
        '
        'chkRoute
        '
        Me.chkRoute.Location = New System.Drawing.Point(235, 326)
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Size = New System.Drawing.Size(220, 19)
        Me.chkRoute.Properties.Caption = "Route"
        '
        'chkScanned
        '
        Me.chkScanned.Location = New System.Drawing.Point(10, 344)
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Size = New System.Drawing.Size(220, 19)
        Me.chkScanned.Properties.Caption = "Scanned"
        '
        'chkExport
        '
        Me.chkExport.Location = New System.Drawing.Point(235, 344)
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Size = New System.Drawing.Size(220, 19)
        Me.chkExport.Properties.Caption = "Export"
        '
        'chkPrint
        '
        Me.chkPrint.Location = New System.Drawing.Point(10, 362)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(220, 19)
        Me.chkPrint.Properties.Caption = "Print"
        '
        'chkNotes
        '
        Me.chkNotes.Location = New System.Drawing.Point(235, 362)
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.Size = New System.Drawing.Size(220, 19)
        Me.chkNotes.Properties.Caption = "Notes"
        '
        'chkOverwrite
        '
        Me.chkOverwrite.Location = New System.Drawing.Point(10, 380)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Size = New System.Drawing.Size(220, 19)
        Me.chkOverwrite.Properties.Caption = "Overwrite"
        '
        'frmFolderPropertyTemplate
        '
        Me.ClientSize = New System.Drawing.Size(705, 440)
        Me.Controls.Add(Me.cmdFolderTemplate)
        Me.Controls.Add(Me.cmdProfileTemplate)
        Me.Controls.Add(Me.cmdSecurityTemplate)
        Me.Controls.Add(Me.cmdAuditTemplate)
        Me.Controls.Add(Me.tbTemplate)
        Me.Name = "frmFolderPropertyTemplate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Templates"
        Me.tbTemplate.ResumeLayout(False)
        Me.tbpFolder.ResumeLayout(False)
        Me.tbpProfile.ResumeLayout(False)
        Me.tbpSecurity.ResumeLayout(False)
        Me.tbpAudit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents tbTemplate As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tbpFolder As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbpProfile As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbpSecurity As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbpAudit As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdFolderTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvFolderTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelFolderTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditFolderTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewFolderTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAuditTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSecurityTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdProfileTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdFolderTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GrdProfileTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfileTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelProfTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProfTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewProfTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvprofile1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelSecTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditSecTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewSecTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grdSecruityTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSecurityTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelAuditTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditAuditTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewAuditTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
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
    Friend WithEvents grdAuditTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAuditTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverwrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
End Namespace
