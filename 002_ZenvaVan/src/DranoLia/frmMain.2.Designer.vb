Namespace DranoLia
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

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
    Friend WithEvents mnuCustomizeFields As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuMelranexonWeb As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuActivateMelranex As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuGiveFeedback As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuReportBug As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuAbout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExportTo As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popSendtoFolder As DevExpress.XtraBars.BarButtonItem
    Dim WithEvents popEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCreateLinkGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlProfile As DevExpress.XtraEditors.PanelControl
End Class
End Namespace
