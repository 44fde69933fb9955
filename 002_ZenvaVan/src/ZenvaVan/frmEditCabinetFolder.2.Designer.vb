Namespace ZenvaVan
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents rdoProfileOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblPTTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoAuditOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lkupAuditTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblATTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents hypAddRemove As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents cmdIconClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents HypChangeIcon As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PictIcon As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pnlOwner As DevExpress.XtraEditors.PanelControl
    Friend WithEvents HypChangeOwner As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblOwnershipText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOwnership As DevExpress.XtraEditors.LabelControl
    Friend WithEvents HypChangeOwnership As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOwnerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tabSection As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpSection As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdRemoveSection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdSection As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSection As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdAddSection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdEditSection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpSectionAssign As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdDownSec As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUpSec As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RdoSectype As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lkupSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents cmdIconOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkReOCR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblReocr As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOCRStatusVal As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOCRStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbxDeletePT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pbxDeleteST As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pbxDeleteAT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tabProperty As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ProfileProperties1 As ZenvaVan.ProfileProperties
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAccess As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblModify As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverWrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrintE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverwriteE As DevExpress.XtraEditors.CheckEdit
End Class
End Namespace
