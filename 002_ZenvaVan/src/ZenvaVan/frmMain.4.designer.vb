Namespace ZenvaVan
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Toolbar"

#Region "Context Menu For Tree"

#Region "BarButtonItem"

    Friend WithEvents popBurnCDTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popImportDoscTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popScanDocsTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExporttoTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCutTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCopyTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPasteTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDeleteTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRenameTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRefreshTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPropertiesTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popViewGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popOpenWithGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popOpenNewTabGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCheckInGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCheckOutGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popUndoCheckOutGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popImportDocsGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popBurnCDGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExportToGrid As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popSearchGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCutGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCopyGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPasteGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDeleteGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRenameGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popAudittrailGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popVersionGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPropertiesGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEmailasAttchment As DevExpress.XtraBars.BarButtonItem

#End Region

#Region "Tooltip"

    Friend WithEvents ToolTipCtlProfile As DevExpress.Utils.ToolTipController

#End Region

#End Region

#End Region
#Region "Toolbar Menu"
    Friend WithEvents mnuAuditquery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuOpenNewTab As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCheckin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuUndoCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuImportDocs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuScanDocs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuBurnToCDDVD As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSubExport As DevExpress.XtraBars.BarSubItem
#End Region
    Friend WithEvents mnuFolder As DevExpress.XtraBars.BarButtonItem

End Class

End Namespace
