Namespace ZenvaVan
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents popOpenConnect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popLogOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popAbout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popOption As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuLogOutIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuRouteDocs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCreateLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popServerName As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarstaticUser As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticblnk As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents popRouteDocument As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AxMAPIMessages1 As AxMSMAPI.AxMAPIMessages
    Friend WithEvents AxMAPISession1 As AxMSMAPI.AxMAPISession
    Friend WithEvents DefaultLookAndFeel_Skins As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents pnlsearchBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpSearch As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlButton As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdStop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpTasks As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdTasks As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvTasks As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents popNewTask As DevExpress.XtraBars.PopupMenu
    Friend WithEvents miTaskOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miPersonal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlTaskIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PopupSearch As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popupSaveSearchDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lblTaskClose As DevExpress.XtraEditors.LabelControl
    Friend WithEvents trvColTask As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents trvColSearch As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BarStaticLeftPane As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents mnu_btnBySize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_btnByDate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_btnByName As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_btnByIcon As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miRequestCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgMenu As DevExpress.Utils.ImageCollection
    Friend WithEvents imgNotifyIcon As DevExpress.Utils.ImageCollection
    Friend WithEvents picNewTask As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picEditTask As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picDeleteTask As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picMarkDone As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picTaskPriority As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents imglstTaskAttributes As DevExpress.Utils.ImageCollection
    Friend WithEvents picSearch As System.Windows.Forms.PictureBox
End Class
End Namespace
