Namespace ZenvaVan
Partial Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents trvFolder As DevExpress.XtraTreeList.TreeList
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPTTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpTrvFolder As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpFolderSetting As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblSTTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblATTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbPSSetting As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rdoProfileOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rdoSecurityOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rdoAuditOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lkupProfieTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkupSecurityTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkupAuditTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents popupFolderTemplate As DevExpress.XtraBars.PopupMenu
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents RepositoryItemMRUEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents zoomtbbar As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents RepositoryItemTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents popupAddFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupAddFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lkupProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents pbxDeletePT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pbxDeleteST As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pbxDeleteAT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents chkSubsettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabProperty As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ProfileProperties1 As ZenvaVan.ProfileProperties
    Friend WithEvents cmdApplySubFolderProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdApplySubFolderIndex As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdApplySubFolderSec As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdApplySubFolderColumns As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverWrite As DevExpress.XtraEditors.CheckEdit
    Private WithEvents dte As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
End Class
End Namespace
