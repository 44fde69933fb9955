Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents hlePendingOCR As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents gcDatabase As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gcDocLoc As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tpBackupRestore As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents peInfo As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblServerlable As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblServerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gcServices As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvServices As DevExpress.XtraGrid.Views.Grid.GridView
    Public WithEvents btnStart As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Public WithEvents btnStop As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Public WithEvents btnRestart As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Public WithEvents btnChangeLogon As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents lblusercount As System.Windows.Forms.Label
    Friend WithEvents hlDetails As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents btnLogout As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlLeft As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblP114 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRP21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblP113 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblP12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblP11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ImageService As DevExpress.Utils.ImageCollection
    Friend WithEvents gcRExport As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ceRealtime As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnRealtimeBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblRealtimeNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpAbout As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpAbout As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlKeys As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gcLicense As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvLicense As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl7 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tpEmailAlerts As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpAuditTrail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlAudit As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Public WithEvents dtpTrailto As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpTrailFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PanelControl8 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDocsLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnAuditBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAuditQuery As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlAuditNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblATNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBrstatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRbstatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueUserName As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtEmailCheckFreq As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkEnableEmailAlerts As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpServerEmail As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grpClientEmail As DevExpress.XtraEditors.GroupControl

End Class
