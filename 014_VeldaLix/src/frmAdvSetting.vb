Imports DevExpress.XtraWizard
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports System.Net.Mail
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Repository
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports DevExpress.XtraTreeList.Columns
Imports System.Drawing.Imaging
Imports Microsoft.Search.Interop
Imports System.Drawing.Printing.PrinterSettings
Partial Public Class frmAdvSetting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' &amp;H11 is the Windows WM_QUERYENDSESSION message ID, which top-level windows receive when
    ''' the user logs off or the system shuts down. It is Shared but not Const, so it can be
    ''' reassigned at run time. Any code matching incoming messages against it depends on it staying
    ''' &amp;H11.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = &H11
    ''' <summary>
    ''' WithEvents lets methods in other parts of this partial class attach to these controls with
    ''' Handles clauses. Assigning a different control to one of these fields moves those handlers
    ''' to the new instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents hplnkPurchase As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents grpOCRLiceseInfo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdOCRActivate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblOCRKey_Page As System.Windows.Forms.Label
    Friend WithEvents lblOCRPageRemaning As System.Windows.Forms.Label
    Friend WithEvents lblOCRLicenseKey As System.Windows.Forms.Label
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    ''' <summary>
    ''' A HyperLinkEdit raises OpenLink when clicked, and unless a handler sets e.Handled to True
    ''' DevExpress then starts the link itself, so a handler that replaces that action must mark the
    ''' event handled.
    ''' </summary>
    Friend WithEvents hplnkOCRPurchase As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents grpOther As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' GroupControl and the PanelControl fields below are containers: hiding, disabling, moving or
    ''' disposing one does the same to every control placed inside it.
    ''' </summary>
    Friend WithEvents gcFilePurge As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnFilePurge As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' lblOptimize and the four labels above are plain WinForms Label controls, unlike the
    ''' LabelControl fields further down, so DevExpress skins and appearance settings do not restyle
    ''' them.
    ''' </summary>
    Friend WithEvents lblOptimize As System.Windows.Forms.Label
    ''' <summary>
    ''' An XtraTabPage shows its content only after it is added to an XtraTabControl's TabPages
    ''' collection; tpOCR below follows the same rule.
    ''' </summary>
    Friend WithEvents tpWatchFolder As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlright As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdDelWatchFolder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditWatchFolder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewWatchFolder As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' gvSWF draws and edits rows only as a view of a GridControl such as gdSWF, and its row
    ''' handles stop matching data source indexes once the rows are sorted or filtered.
    ''' </summary>
    Friend WithEvents gdSWF As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSWF As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Services As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Numbered names such as SimpleButton4 say nothing of a button's role; its Text and its Click
    ''' handlers decide what it does.
    ''' </summary>
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnADSetting As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpOCR As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlOCR1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblP22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblP21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents OCRStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOCRMode As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' A RadioGroup's EditValue is the Value of the selected item, and SelectedIndex is -1 while
    ''' nothing is selected, so reads of either field must allow for that case.
    ''' </summary>
    Friend WithEvents rgOCRService As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rgOCRProcess As DevExpress.XtraEditors.RadioGroup
    ''' <summary>
    ''' SpinEdit.Value is a Decimal, and when MinValue equals MaxValue no range is enforced, so any
    ''' limit on spCPU rests on those two properties being set apart.
    ''' </summary>
    Friend WithEvents spCPU As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblP23 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' TimeEdit keeps a full DateTime whose date part can differ between editors, so comparing
    ''' teFrom with teTo by TimeOfDay keeps the date from deciding which is earlier.
    ''' </summary>
    Friend WithEvents teFrom As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents teTo As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents lblP24 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' With AllowGrayed on, a CheckEdit has a third, indeterminate state that reading only Checked
    ''' loses; CheckState reports all three.
    ''' </summary>
    Friend WithEvents ceOCRPDF As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Note As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlP21 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gcSummary As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblP44 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblP43 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblP42 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblP41 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNotmarkedOCR As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFailedOCR As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPendingOCR As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFileOCRed As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' These HyperLinkEdit fields raise OpenLink on click too and follow the same Handled rule as
    ''' hplnkPurchase and hplnkOCRPurchase.
    ''' </summary>
    Friend WithEvents hleFileOCRed As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents hleNotmarkedOCR As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents hleFailedOCR As DevExpress.XtraEditors.HyperLinkEdit
End Class
