Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports System.Management
Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.Win32

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents PanelControl9 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtDatabase As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRepository As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnDatabse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRepLocation As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents popGuardMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tpRestore As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl13 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TextEdit3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SimpleButton11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton12 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl14 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SimpleButton13 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton14 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton15 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton16 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton17 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextEdit4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl29 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl30 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl31 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbIncRestoreFile As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbFullRestoreFile As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnRestore As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblRestoreIncrBackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRestoreFullBackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnBrowseLocation As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtRestoreLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblRestoreLocation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlOwn As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtBackupLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnBrowLoc As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnIncreCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelMain As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents brnIncBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFullbackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblIncbackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFullbackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnBrowSche As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtBackupSchLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlUser As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblDBName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocsName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlRestoremain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpRestore As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblRestore As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl11 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpSechBackup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpManualBackup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlRestoreMesssage As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblSqlinstallbyus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHelp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageService1 As DevExpress.Utils.ImageCollection
End Class
