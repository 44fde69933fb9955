Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
    Friend WithEvents mnuChkProfile As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuChkTask As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuChkNote As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuCreateLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popServerName As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AxMAPIMessages1 As AxMSMAPI.AxMAPIMessages
    Friend WithEvents AxMAPISession1 As AxMSMAPI.AxMAPISession
    Friend WithEvents pnlsearch As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpSearch As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlButton As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdStop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpTasks As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdTasks As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvTasks As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents miTaskOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miPersonal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlTaskButtons As DevExpress.XtraEditors.PanelControl
    Friend WithEvents mnuImagePreview As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents lblTaskClose As System.Windows.Forms.Label
    Friend WithEvents miOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miRequestCheckIn As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
