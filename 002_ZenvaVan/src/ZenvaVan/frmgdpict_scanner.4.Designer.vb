Namespace ZenvaVan
Partial Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents PopContlCntrUndo As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents gdUndo As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvUndo As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tbtnUndo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepoGridLookUp_Undo As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents RepositoryItemGridLookUpEdit1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemCheckedComboBoxEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents repLkupUndo As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemComboBox3 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents PopupMenuUndo As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents tbstBlbkPg As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit7 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlRadiogrpscanner As DevExpress.XtraEditors.PanelControl
    Friend WithEvents hypsimAddEditScanSetting As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents hypAddEditScanSetting As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents PopupMenu8 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ImglstSmall As System.Windows.Forms.ImageList
    Friend WithEvents btnBatImportSel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnApplyToAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lkpBatSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkpSimSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList4 As System.Windows.Forms.ImageList
    Friend WithEvents btnSimImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkDplx As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpsimprofile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnSimSaveAt As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnsimopt As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem
    Friend WithEvents PopupControlContainer1 As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents StandaloneBarDockControl2 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPopupContainerEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPopupContainerEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents popDocument As DevExpress.XtraBars.PopupMenu
    Friend WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents poptbtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poptbtncut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poptbtncopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnpgDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnpgDeletetillend As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents test As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents poppgbtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poppgNewDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popDocDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtndocMergeprev As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtndocMergNext As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ttbarzoomth As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar7 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents RepositoryItemZoomTrackBar6 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
End Class
End Namespace
