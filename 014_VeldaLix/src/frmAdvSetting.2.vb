' Declares the controls of one part of the advanced settings form: alert check boxes, an SMTP
' sender setup, Active Directory fields, group and user grids, a navigation tree and layout
' panels. Every field is Friend WithEvents, so any part of this partial class can bind handlers
' with Handles clauses, and other code in the same assembly can reach the controls. No logic lives
' here. The fields only hold references that are assigned when the form's layout code runs.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid

Imports System.Data.OleDb
Imports System.security.cryptography
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports System.ServiceProcess
Imports System.DirectoryServices

Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' These alert options are DevExpress CheckEdit controls. Their Checked state is the value
    ''' other code can read.
    ''' </summary>
    Friend WithEvents chkClientSideAlert As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertSchdBkpFailure As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertSchdBkp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlertServiceDown As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' As a TextEdit, txtExpDocCount holds text. Any use as a count needs a conversion.
    ''' </summary>
    Friend WithEvents txtExpDocCount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkAlertExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tpEmailSetup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnApplyEmailAlert As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Tab pages only group controls. Moving a control between pages changes where it appears, not
    ''' how it behaves.
    ''' </summary>
    Friend WithEvents tpADSetting As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpGroups As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdAddGroup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditGroup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDeleteGroup As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Each GridControl shows its data through a GridView. Columns and row handling are reached
    ''' through gvUsers, gvGroup and gvADUsers, not through the controls.
    ''' </summary>
    Friend WithEvents gdUsers As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvUsers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdGroup As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroup As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' gvIndex is a GridView whose hosting GridControl is not among these fields.
    ''' </summary>
    Friend WithEvents gvIndex As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdAddADUsers As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdADUsers As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvADUsers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpEnableAD As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpADSetting As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' LabelControl accepts no typed input. Values placed on these labels can only be changed from
    ''' code.
    ''' </summary>
    Friend WithEvents lblADDomain As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblADServerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblADPort As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblADUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblADPwd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdEditADSetting As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkEnableAD As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblADpwdtxt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblADUsertxt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblADPorttxt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblADServertxt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblADDomaintxt As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' The tree has a single declared column, objects. Its node text lives in that column.
    ''' </summary>
    Friend WithEvents trvleft As DevExpress.XtraTreeList.TreeList
    Friend WithEvents objects As DevExpress.XtraTreeList.Columns.TreeListColumn
    ''' <summary>
    ''' These two are plain Windows Forms labels, so DevExpress appearance settings do not apply to
    ''' them.
    ''' </summary>
    Friend WithEvents lblUserLogin As System.Windows.Forms.Label
    Friend WithEvents lblFilePurge As System.Windows.Forms.Label
    Friend WithEvents pnlADSetting As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlAuditmain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl10 As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' The sender name, sender address, server, port, user name and password are all TextEdit text
    ''' values. txtPortNo needs a numeric conversion before it can be used as a port.
    ''' </summary>
    Friend WithEvents txtSenderName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblSenderName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblEmailPort As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSender As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblsenderEmail As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSaveSMTP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkEnabledSSL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnTest As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSMTPPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSMTPUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPortNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSMTPName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' Despite its prefix, chkStartupLogin is typed as a PanelControl. It has no Checked state and
    ''' acts only as a container.
    ''' </summary>
    Friend WithEvents chkStartupLogin As DevExpress.XtraEditors.PanelControl
End Class
