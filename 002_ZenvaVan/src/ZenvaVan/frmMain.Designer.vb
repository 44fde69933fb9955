Namespace ZenvaVan
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pnlWFOthers As DevExpress.XtraEditors.PanelControl
    Friend WithEvents hypapplytoselectedwf As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents txtCheckOutBy As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtVerNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCheckout As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFlags As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDescp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtmodifd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblModifd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtsize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblsize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCreated As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblcreated As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtVer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents vgdFlag As DevExpress.XtraVerticalGrid.VGridControl
    Friend WithEvents splitleft As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents spiltright As DevExpress.XtraEditors.SplitterControl

    Friend WithEvents popbtmpnl As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popbtmview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmOpenLoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmRmvRel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmMkCrnt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmDel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmCopyVer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmDelShrt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmEditVerNt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmUndoCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AlertControl1 As DevExpress.XtraBars.Alerter.AlertControl
    Friend WithEvents tbtnUpfolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuBtmPnl As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSubItemTheme As DevExpress.XtraBars.BarSubItem
    Friend WithEvents DocNoteWindow As ctlDocumentNotes
    Friend WithEvents ToolTipControllerGrid As DevExpress.Utils.ToolTipController
    Friend WithEvents tbtnSortBy As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rpicmbSortBy As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemImageComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents SEID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents OWNERID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tbtnsubPDFView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsubScanaddpages As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsubSpiltExtPages As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsubAppendFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsubReorderPages As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsubAdvanceEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarLinkContainerItem1 As DevExpress.XtraBars.BarLinkContainerItem
    Friend WithEvents mnuCustomizeFlag As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents tbtnRefresh As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents popSetRelationGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popgridOpenFileLoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPDFOptions As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents poppdfoption As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ICONID As DevExpress.XtraTreeList.Columns.TreeListColumn
End Class
End Namespace
