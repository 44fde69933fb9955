Namespace DranoLia
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents mnuAuditquery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuOpenNewTab As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCheckin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuUndoCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuImportDocs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuScanDocs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuBurnToCDDVD As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSubExport As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuEmail As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
