' Declares the fields of a DevExpress XtraForm and the Dispose override that releases them. The
' fields hold group boxes, check boxes, a tree list with four columns, a lookup and text editors,
' buttons, a popup menu, and a bar manager whose page, zoom, rotate and pan buttons sit next to a
' GdPicture viewer. They also hold counters, string IDs, Boolean flags and repository editor
' items. Dispose frees the components container first and then always calls the base Dispose.
' Option Strict Off applies only to this file and allows late binding and implicit narrowing
' conversions here.
Option Strict Off
Option Explicit On

Imports System.IO
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports Microsoft.Office.Interop
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports OpenVault.SMBOpenData
Imports GdPicture

Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the call comes from a finalizer, where managed objects must not
        ' be touched. The Nothing check covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not components existed, so the base form always releases its window
        ' handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' With WithEvents, any method carrying a matching Handles clause is attached to the control's
    ''' events. Assigning a new instance to the field moves those handlers from the old object to
    ''' the new one.
    ''' </summary>
    Friend WithEvents gcsource As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkOriSystem As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkImportDelete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents trvAdd As DevExpress.XtraTreeList.TreeList
    Friend WithEvents grpProfProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblSection As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gcpp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents imgViewer As DevExpress.Utils.ImageCollection
    Friend WithEvents barViewer As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiRotateLeft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiRotateRight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiZoonIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiZoomOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiAutoZoom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiFitToScreen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiFirstPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiNextPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPreviousPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiLastPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiWheel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbiPageChanging As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiPageScrolling As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiZoomChanging As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pnlView As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdThumpnailViewer As GdPicture.GdViewer
    Friend WithEvents cmdImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtVersionNote As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnApplytoSubFolders As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents toolTipsAddTree As DevExpress.Utils.ToolTipController
    ''' <summary>
    ''' Inside this class, Path and Dir are member names, so they take precedence over the imported
    ''' System.IO.Path type and the Visual Basic Dir function. Code here must fully qualify those
    ''' names to reach them.
    ''' </summary>
    Friend WithEvents Name_Tree As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Path As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Dir As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents FileFolder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents PropProf As ProfileProperties
    Friend WithEvents chkOCR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlTree As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlTreeTop As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlTreeBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblTreeTopLine As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTreeBottomLine As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PopupRename As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRemove As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' A Short holds at most 32767. Under Option Strict Off, assigning a larger Integer converts
    ''' implicitly and throws OverflowException at run time instead of failing at compile time.
    ''' </summary>
    Public intFolderPathLength As Short
    ''' <summary>
    ''' Both counters are declared on one line as Integer and start at 0 until code sets them.
    ''' </summary>
    Private intFileCount, intFolderCount As Integer

    Private strProfID As String
    Private strFolderHeader As String
    ''' <summary>
    ''' At class level, Dim declares a Private field. These three repository items stay Nothing
    ''' until an instance is assigned.
    ''' </summary>
    Dim cmbTemp As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim dtpTemp As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Dim spnNum As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Private strFullParentIDPath As String
    Private blnOpenDialog As Boolean
    Private blnOCRFolder As Boolean
    ''' <summary>
    ''' Being Private WithEvents, this editor field and the next one raise events to Handles methods
    ''' only for the instance currently assigned.
    ''' </summary>
    Private WithEvents lkpProperty As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private WithEvents lkpEdit As DevExpress.XtraEditors.LookUpEdit
    ''' <summary>
    ''' Stays Nothing until a row view is assigned, so reading its columns before that throws.
    ''' </summary>
    Private drProp As DataRowView
    Private strPropID As String
    Private intPropValueId As Integer
    ''' <summary>
    ''' Int16 is the same type as Short and has the same 32767 upper limit.
    ''' </summary>
    Private inthandle As Int16
    Private blnhandle As Boolean
    Private intLoop As Integer
    Private blnAddinsProfile As Boolean
    Private rpicmbt As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private rpicmbs As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private m_main_Img As Integer
    Private sectionID As String
    Private blnSection As Boolean
    Private impFrom As ImportFrom
    Private strAddinsMsg As String
    ''' <summary>
    ''' Holds an OpenVault form whose events can be handled in this class. It is Nothing until an
    ''' instance is assigned.
    ''' </summary>
    Private WithEvents openDLGSMB As OpenVault.frmOpenvault
End Class
End Namespace
