' Declares the per-instance state of a DevExpress XtraForm: plain flag, string, number and data
' fields, plus WithEvents references to tab pages, grids, layout views, check boxes, labels and
' buttons. No methods are declared here, so no call order is set by this code. Every field starts
' at its type's default until something assigns it. Because the class is declared Partial, these
' fields are visible to all code in the same class, wherever that code is declared.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports DBOperation
Imports System.Collections
Imports DVPlayer
Imports System.Drawing.Printing
Imports DevExpress.Utils
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports MelraNexApp.clsCommon

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' At class level, Dim gives Private access, so blnhandle, inthandle, CallFromBottomPanel and
    ''' clone are as hidden as the Private fields below. The Boolean starts False and the Short
    ''' starts at 0.
    ''' </summary>
    Dim blnhandle As Boolean
    ''' <summary>
    ''' A Short holds -32768 to 32767. With Visual Basic's default overflow checking, arithmetic
    ''' past that range throws an OverflowException instead of wrapping.
    ''' </summary>
    Dim inthandle As Short
    Dim CallFromBottomPanel As Boolean
    ''' <summary>
    ''' Starts as Nothing, so reading any member of it before a DataView is assigned raises a
    ''' NullReferenceException.
    ''' </summary>
    Dim clone As DataView
    Private strFileFolderID As String
    Private drObj As DataRow
    Private blnSectionChange As Boolean 'checking for section gird changing chkbox
    Private sqlStr As String
    Private strPropNm As String
    Private strDType As String
    Private FlProfVar As String
    Private blnDC As Boolean
    Private blnDP As Boolean
    Private blnrqdfld As Boolean
    Private blnGenProf As Boolean
    Private blnNoProfile As Boolean
    Private intpflag As Integer
    Private intPID As Integer
    Private strPropid As String
    Private strProfid As String
    Private strPropVal As String
    Private strDataType As String
    Private strProf As String
    ''' <summary>
    ''' Like the other DataSet and DataRow fields here, this starts as Nothing until a DataSet is
    ''' assigned.
    ''' </summary>
    Private dsFileright As DataSet
    Private blnclbxRight As Boolean
    Private blnclbxOtherRight As Boolean
    Private blnGeneral As Boolean
    Private blnProfile As Boolean
    Private blnProperty As Boolean
    Private blnSecurity As Boolean
    Private blnAudittrail As Boolean
    Private blnColoumnChoser As Boolean
    Private blnAssgineSecChange As Boolean
    Private blnRollback As Boolean
    Private strOwnID As String
    Private StrTempOwner As String
    Private strSecid As String
    Private strOwnerName As String
    Private frmobjchown As frmChangeOwner
    Private blnaddbox As Boolean
    Private strExt As String
    ''' <summary>
    ''' Declared without bounds, the array is Nothing rather than empty until it is assigned or
    ''' ReDim'd, so even its Length cannot be read before then.
    ''' </summary>
    Private strPath() As String
    Private strOldObjectName As String
    Private blndt As Boolean
    Private blnClickUser As Boolean
    Private blnOwnerChange As Boolean
    ''' <summary>
    ''' Dim again gives Private access here, and the Integer starts at 0.
    ''' </summary>
    Dim iTextProp As Integer
    Private drowProfile As DataRow
    Private SecurityTid As String
    Private AuditTid As String
    Private ProfileTId As String
    Private ParentProfTID As String
    Private ParentSecTID As String
    Private ParentAuditTID As String
    Private blnfolder As Boolean
    Private dsIcon As DataSet
    Dim strParentFolderPath As String
    ''' <summary>
    ''' WithEvents makes any handler written with a Handles clause for these controls attach when
    ''' the field is assigned, and detach when the field is reassigned or set to Nothing.
    ''' </summary>
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotesE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlAlert1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtVer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnEditAlert As DevExpress.XtraEditors.SimpleButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tabctrlNew As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpagProf As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tabpageSec As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabpageAud As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettingsAudit As DevExpress.XtraEditors.CheckEdit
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
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabPageGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkSubsettingProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblVersion As DevExpress.XtraEditors.LabelControl
#End Region
#Region "Variable"
    ''' <summary>
    ''' A Thread instance can be started only once. Running the work again needs a new Thread
    ''' assigned to this field, because calling Start twice on the same instance throws
    ''' ThreadStateException.
    ''' </summary>
    Dim sizeThread As System.Threading.Thread
    Dim objDBSize As clsSQLDBOperation
    Dim display As Display_Size
#End Region

End Class
End Namespace
