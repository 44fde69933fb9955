' Declares the controls of a DevExpress XtraForm as fields of one partial class, so other parts of
' the same class can read and change them by name. Every field is Friend WithEvents. A method with
' a Handles clause naming a field is wired to that field's events, and assigning a new control to
' the field moves that wiring to it. No field is given a value here, so each stays Nothing until
' something assigns it.
Imports OpenVault.BusinessLayer
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTab
Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PictIcon As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblIcon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblProgress As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tabPageSection As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl6 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkFromTempProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFromTempSec As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' An ImageCollection only stores images under indexes; a control shows one only when it is
    ''' pointed at this collection and given an index.
    ''' </summary>
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents chkFromTempAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lkupAuditTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblAuditEvents As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Each audit event option is its own CheckEdit field, so reading the whole selection means
    ''' checking every one of these fields separately.
    ''' </summary>
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkView As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRoute As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestore As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRename As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPerDeleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoved2Trash As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMove As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAll As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' This is a Windows Forms CheckBox, not a DevExpress CheckEdit like the other option boxes, so
    ''' code that casts those boxes to CheckEdit cannot handle it the same way.
    ''' </summary>
    Friend WithEvents ChkPropertyDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdDownSec As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUpSec As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' A GridControl draws its rows through a view. Both gvSection and GridView2 are GridView
    ''' fields, and which one the grid shows depends on how the grid's views are set up.
    ''' </summary>
    Friend WithEvents gdSection As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSection As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdEditSection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveSection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddSection As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' A RadioGroup reports the chosen item through its EditValue, which holds the selected item's
    ''' value rather than its position.
    ''' </summary>
    Friend WithEvents RdoSectype As DevExpress.XtraEditors.RadioGroup
    ''' <summary>
    ''' Clicking a HyperLinkEdit raises its OpenLink event, which a handler can use to run its own
    ''' action in place of opening a link.
    ''' </summary>
    Friend WithEvents lnkChangeIcon As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents pnlIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdIconOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hypAddRemove As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents cmdIconClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
    ''' <summary>
    ''' A LayoutView shows each record as a card instead of a grid row. layoutIconCard is the card
    ''' template that sets how each record is laid out.
    ''' </summary>
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
End Class
End Namespace
