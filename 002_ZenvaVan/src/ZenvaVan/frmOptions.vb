' Partial options form built on a DevExpress XtraForm: the constructor records which tab the
' caller wants, then builds the designer controls, and Dispose releases the designer's component
' container. Fields declare the navigation tree, the title bar, the tab pages, and form-level
' datasets, flags and editors shared across the class.
Imports DVPROIPC.IPCcliSessionClass
Imports DVPROIPC.IPCServerUtil
Imports DVPROIPC.IPCcliSession
Imports System.Data.SqlClient
Imports OpenVault
Imports DocsVaultCommon
Imports System.Management
Imports System.ServiceProcess
Imports DocsVaultCommon.clsThemes
Imports DevExpress.XtraPrinting
Imports ZenvaVan.clsReminder

Namespace ZenvaVan
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, and only if the designer created
        ' the container, so a form with no components does not raise a null reference here.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own handles are freed even when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class attach to these controls' events.
    ''' </summary>
    Friend WithEvents trvOptions As DevExpress.XtraTreeList.TreeList
    Friend WithEvents trvColOptions As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents pnlTitle As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblIcon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSelectedBar As DevExpress.XtraEditors.LabelControl

    Friend WithEvents tcOptions As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpGroupUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpTask As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpProfileProp As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpCheckInOut As DevExpress.XtraTab.XtraTabPage

    Friend WithEvents cbxStartDocsvault As DevExpress.XtraEditors.CheckEdit

    Dim intloop As Integer
    Dim strProfID As String
    Dim strPropertyID As String
    Dim dsUserGroup As New DataSet
    Dim dsProperty As DataSet
    Dim dsProfile As DataSet
    Dim frmobjProfile As frmAddProfile
    Dim frmobjProperty As frmAddProperties
    ''' <summary>
    ''' Int16 caps a stored row handle at 32767.
    ''' </summary>
    Dim intRowhandle As Int16
    Dim pt As Point
    Dim strCheckoutPathChange As String
    Dim blnCheckout As Boolean = False
    Dim blnTask As Boolean
    Dim blnTaskFill As Boolean
    Dim blnGeneral As Boolean
    Dim blnFavoriteChanged As Boolean
    Dim dsetTaskMember As DataSet

    Dim MemberName As ArrayList
    Dim userid As ArrayList
    Dim username As ArrayList

    Dim blnOthers As Boolean
    Dim blnAddinChange As Boolean
    Dim blnload As Boolean

    Dim DefaultTab As String
    Dim blnPlugins As Boolean
    Dim blnImport As Boolean
    Dim blnAlert As Boolean
    Dim dtskin As New DataTable
    Dim OfficeVersion As String
    Dim FormLoadAddins As Boolean
    Dim dsAlerts As DataSet = New DataSet

    Private WithEvents repcmbType As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private repcmbDay As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private repTime As New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Private repAlertname As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Dim blnEdit As Boolean = False
    Dim intEditRow As Integer
    Dim blnCancelPwd As Boolean = False

#Region "Constructor"
    ''' <summary>
    ''' The parameter shadows the field, so Me. is required; without it the field keeps Nothing and
    ''' callers omitting the argument lose the "General" default.
    ''' </summary>
    Public Sub New(Optional ByVal DefaultTab As String = "General")
        Me.DefaultTab = DefaultTab

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region


End Class
End Namespace
