Namespace ZenvaVan
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

    Friend WithEvents mnuEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuBackupRestore As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCloseTab As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnucopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSelectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuStatusBar As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuToolBar As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSubSkins As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuRecyclebin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuVersionHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuMelranexonWeb As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuActivateMelranex As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuGiveFeedback As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuReportBug As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuAbout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popSendtoFolder As DevExpress.XtraBars.BarButtonItem
    Private WithEvents popEmailTo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCreateLinkGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlTreeMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlTreeSub As System.Windows.Forms.Panel
    Friend WithEvents pnlProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlProperty As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlTask As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlTab As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tcmain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents chkCaramel As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkAsphalt As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkLiquidSky As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkCoffee As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkStardust As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkGlassOceans As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkMoneyTwins As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkiMaginary As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkLilian As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkLondonLiqSky As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuMyProfile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barFile As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barEdit As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barView As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barTool As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barHelp As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuSubRightPanel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuChkProfile As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuChkTask As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuChkNote As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSubArrangeIcon As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuChangePassword As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupNotify As DevExpress.XtraBars.PopupMenu


#End Region

End Class
End Namespace
