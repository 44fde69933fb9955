' Declares the fields and designer controls of a DevExpress XtraForm that holds a tree list, tab
' pages, check boxes and OK and Cancel buttons. The constructor calls InitializeComponent before
' anything else uses the controls. The private fields hold datasets, lists, paths and Boolean
' flags that the form's members share. Dispose releases the component container and then always
' hands off to the base form.
#Region "Imports"
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports System.Drawing
Imports System.Drawing.Imaging
Imports DranoLia.CommonLibrary
Imports DranoLia.Errorlog
Imports DranoLia.MultiLanguage
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.Win32
Imports DevExpress.XtraPrinting
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Security.AccessControl
#End Region
Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions : Inherits DevExpress.XtraEditors.XtraForm
#Region "Declarations"
    Dim intloop As Integer
    Dim strProfID As String
    Dim strPropertyID As String
    ''' <summary>
    ''' Only this dataset is created along with the form; dsProperty, dsProfile and dsetTaskMember
    ''' stay Nothing until something assigns them, so reading them first would throw.
    ''' </summary>
    Dim dsUserGroup As New DataSet()
    Private dsProperty As DataSet
    Private dsProfile As DataSet
    Private frmobjProfile As frmAddProfile
    Private frmobjProperty As frmAddProperties
    ''' <summary>
    ''' An Int16 can only hold row handles from -32768 to 32767.
    ''' </summary>
    Private intRowhandle As Int16
    Private pt As Point
    Dim strCheckoutPathChange As String
    ''' <summary>
    ''' Boolean fields start False even without an initializer, so this one only restates the
    ''' default.
    ''' </summary>
    Private blnCheckout As Boolean = False
    Private blnTask As Boolean
    Private blnTaskFill As Boolean
    Private blnGeneral As Boolean
    Private blnFavoriteChanged As Boolean
    Private dsetTaskMember As DataSet
    Private MemberName As ArrayList
    Private userid As ArrayList
    Private username As ArrayList
    Private blnOthers As Boolean
    Private blnCheckStatus As Boolean
    Private blnCopyRepException As Boolean
    Private DocFolderPath As String
    Private dtFolder As DataTable
    Private dtContainer As DataTable
    Private blnExport As Boolean
    Private blnOCRChange As Boolean
    Private blnIdxRights As Boolean

    ''' <summary>
    ''' This is the only flag that starts True, so it counts as set until code clears it.
    ''' </summary>
    Private blnAccess As Boolean = True
#End Region

    ''' <summary>
    ''' InitializeComponent must run first, or the WithEvents control fields below stay Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose and only if it was created; the
        ' finalizer path passes False and skips it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents trvOptions As DevExpress.XtraTreeList.TreeList
    Friend WithEvents trvColOptions As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents pnlTitle As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents lblSelectedBar As System.Windows.Forms.Label
    Friend WithEvents tcOptions As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpGroupUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpTask As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpProfileProp As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpCheckInOut As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpOthers As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tcProfileProp As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tcGroupUser As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents grpCheckOut As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpCheckIn As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkOpenFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkInclFlder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowDlg As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDelFilesChkFold As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxStartMelranex As DevExpress.XtraEditors.CheckEdit
End Class
End Namespace
