Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils

Namespace ZenvaVan
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm


    Friend WithEvents rpiAddChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents tabColumnChoser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ChkPropertyDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkSubFolderCustomize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gdDefCol As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDefCol As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpDefProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpAssgProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rpilookupedit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents tabEmailAlert As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents chkAuditE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersionE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkScannedE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettingsEmail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkViewE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRouteE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestoreE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRenameE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPerDeletedE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfileE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoved2TrashE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedoutE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoveE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedInE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwnerE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurityE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAddE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbAlertTime As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents lblAt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbDay As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbNotifyType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEmailAlertName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdDelAlert As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlAlert As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lkupSecurityTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents rdoSecurityOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblSTTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupProfieTemplate As DevExpress.XtraEditors.LookUpEdit

End Class
End Namespace
