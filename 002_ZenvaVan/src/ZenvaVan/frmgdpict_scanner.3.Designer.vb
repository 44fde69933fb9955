Namespace ZenvaVan
Partial Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tbtnFirstPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrevPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbstPageno As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnNextPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLastPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnActualSize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFitWidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFitHeight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnfitpage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ttbarzoompg As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar5 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents BarButtonItem52 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlProfileName As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpbatProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpBatDocOpt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtBatDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtBatName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label30 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label31 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlSpacer As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLine As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgSettings As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents tbtnScanSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poptbtnPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSelectionErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnclosecrop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnapplycrop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnresetcrop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnclosecrop1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnApplycrop1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnresetcrop1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents popmnuEraser As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnSmallErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMediumErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLargeErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbspnLeft As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEditLeft As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents tbspnTop As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEditTop As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents tbspnHeight As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEditHeight As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents tbspnWidth As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEditWidth As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemSpinEdit8 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarCrop As DevExpress.XtraBars.Bar
    Friend WithEvents tbtnNegate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrevDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bstDoc As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnNextDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bstspace As DevExpress.XtraBars.BarStaticItem
End Class
End Namespace
