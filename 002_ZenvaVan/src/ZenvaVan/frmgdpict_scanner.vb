' Declares a DevExpress XtraForm that hosts a GdPicture image viewer, together with ribbon groups,
' bar items, popup menus, group boxes, spin editors and many grid repository editors. It also
' declares a large set of private instance fields for state. Fields declared WithEvents can have
' their events bound with Handles clauses, and assigning a new instance to such a field moves
' those handlers to it. Every state field starts at its type default (False, 0 or Nothing) until
' code assigns it. Three Win32 entry points let the class build an icon from an ICONINFO block and
' release icon and GDI handles.
Imports System.Data.OleDb
Imports System.IO
Imports OpenVault
Imports System.Threading
Imports System.Configuration.Install
Imports System.Runtime.InteropServices

Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' GdPicture viewer control. Because it is declared WithEvents, any handler that uses a Handles
    ''' clause on it stays attached only to whatever instance this field currently holds.
    ''' </summary>
    Friend WithEvents GdViewer1 As GdPicture.GdViewer
    Friend WithEvents grpAdvancedOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnAdvOpCls As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkNeg As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHdIndi As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl6 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnContrast As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnBrig As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnThres As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents popbtndocMergeNext As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The full name is needed because System.Threading is imported and also defines a Timer type.
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ttbarbrightness As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rptbBrightness As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents ttBarContrast As DevExpress.XtraBars.BarEditItem
    Friend WithEvents rptbContrast As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemTrackBar4 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents RepositoryItemTrackBar3 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents RepositoryItemTrackBar5 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents RepositoryItemTrackBar6 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents RepositoryItemTrackBar7 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents RepositoryItemTrackBar8 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents rpgView As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RepositoryItemRadioGroup1 As DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents rpgRotate As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents tbtnRotateright As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRotateleft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents RepositoryItemZoomTrackBar4 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents RepositoryItemZoomTrackBar3 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents BarEditItem7 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents tbtnCut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDelPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeleteDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeletetillend As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu2 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarEditItem8 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents PopupMenu3 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu4 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgRescan As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgDelete As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents tbtnPgViewDelPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDespek As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Unlike the Friend designer controls, this field is Private, so only this class can reach it.
    ''' Its events can still be handled through Handles clauses.
    ''' </summary>
    Private WithEvents PropProfSim As ZenvaVan.ProfileProperties
    ''' <summary>
    ''' This is the only Public control field in the class, so code outside the assembly can also
    ''' read or replace it.
    ''' </summary>
    Public WithEvents BarEditItem31 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarEditItem14 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemFontEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemFontEdit
    Friend WithEvents BarEditItem15 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarEditItem16 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

    ''' <summary>
    ''' Like the other Boolean flags below, this starts as False.
    ''' </summary>
    Private blnsetflnm As Boolean
    Private section As String
    Private blnPasteEnable As Boolean
    ''' <summary>
    ''' A second WithEvents field of the same ProfileProperties type as PropProfSim. The two hold
    ''' separate instances, and each has its own handlers.
    ''' </summary>
    Private WithEvents profpropbat As ProfileProperties
    Private blnscanstart As Boolean
    Private ADRPercent As Double
    ' For undoing the scan work
    Private ilkpUnDo As Integer

    Private defaultcursor As Cursor
    Private erasersize As Single
    Private blnfillPage As Boolean
    Private dblBlnkPg As Double
    Private blnfeeder As Boolean
    Private blnerase As Boolean
    Private blnselectionerase As Boolean
    Private blnsetdvscan As Boolean
    Private blnImportstart As Boolean
    Private blncustomname As Boolean
    ''' <summary>
    ''' Declared WithEvents so that DataView events such as ListChanged can be handled here.
    ''' Replacing the view reattaches those handlers to the new one.
    ''' </summary>
    Private WithEvents chng_dataview As DataView
    ''' <summary>
    ''' All three Integer fields are declared together and start at 0.
    ''' </summary>
    Private iprefix, isuffix, idateformat As Integer


    Private strFLNMText As String
    ''' <summary>
    ''' A form type from the imported OpenVault namespace. It is WithEvents so the class can react
    ''' to that form's events.
    ''' </summary>
    Private WithEvents frmOpVault As OpenVault.frmOpenvault

    Private blnupdating As Boolean
    Private ext As String

    ''' <summary>
    ''' An untyped ArrayList, so every element comes back as Object and must be cast before use.
    ''' </summary>
    Private arrDest As ArrayList
    Private dssimProfile As DataSet
    Private dsbatprofile As DataSet
    Private dsScanFiles As DataSet
    Private blnscanProf As Boolean
    Private strDefaultScanner As String
    Private arrAdrTmplt As ArrayList

    Private objNewScanSettings As frmScanSettings
    'For appending the scanned documents to an existing document
    Private prevdocid As Integer
    Private iflnmcntr As Integer

    Private WithEvents Folder As DevExpress.XtraTreeList.Columns.TreeListColumn
    ''' <summary>
    ''' Because this field is named Path, an unqualified Path inside this class means this column
    ''' and not System.IO.Path. File-path helpers therefore need the full System.IO.Path name here.
    ''' </summary>
    Private WithEvents Path As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents Notes As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents SEID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents OWNERID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents ICONID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private strfolderid As String
    ''' <summary>
    ''' A Visual Basic Collection, which is indexed from 1, not 0.
    ''' </summary>
    Private collProDS As Collection
    Private strProfID As String
    Private strfladrs As String
    Private strScanFolderName As String
    Private strAdrFoldername As String
    Private iundocntr As Integer
    Private blnserialise As Boolean
    'this variable is for binding datatable to datagridview.datatable will not be altered first time when pasting
    Private blnundoaction As Boolean
    Private dtADR As DataTable
    Private strsaveto As String
    Private blnApndFlg As Boolean
    Private iDocPageCount As Integer
    Private iDoc_CrntPg As Integer
    Private iDocCnt As Integer
    Private iCrntDoc As Integer
    Private icompression As Integer
    Private strCurrentfilename As String
    Private iCurrtentPageID As Integer
    Private pkChangeid As Integer
    Private dscounter As Integer
    Private dslkp As DataSet
    ''' <summary>
    ''' An OleDb connection and data adapter from the imported System.Data.OleDb namespace. Until
    ''' they are assigned, both are Nothing.
    ''' </summary>
    Private con1 As OleDbConnection
    Private da As OleDbDataAdapter
    Private dsScan_Setting As DataSet
    Private blndonescanning As Boolean
    Private strDefFileNm As String
    Private intFlSepr As Integer
    Private strFlSepOption As String
    Private blnstamp As Boolean
    Private img_stamp As Integer
    Private blnshow As Boolean
    ''' <summary>
    ''' A Color structure, not a reference, so until it is assigned it holds Color.Empty rather than
    ''' Nothing.
    ''' </summary>
    Private clr As System.Drawing.Color
    Private strtesslib As String
    Private blnnew As Boolean
    Private strScanSettings As String
    Private dsscan As DataSet
    Private dtMaster As DataTable
    Private dtChild As DataTable
    Private dtChanges As DataTable
    Private GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode
    Private pic As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    ''' <summary>
    ''' Hit-test information and the layout view it came from, held as a pair. Both are Nothing
    ''' until assigned.
    ''' </summary>
    Private downhitInfo As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo
    Private downHitView As DevExpress.XtraGrid.Views.Layout.LayoutView
    Private oGdPictureImaging As GdPicture.GdPictureImaging
    Private m_imageid As Integer
    Private blnresponse As Boolean
    Private strfilename As String
    Private strDocName As String
    Private ipagecnt As Integer
    Private iRvrsPgCnt As Integer
    Private iDocucnt As Integer
    Private ireverse As Integer
    Private picwd As Integer
    Private picht As Integer
    ''' <summary>
    ''' A Bitmap holds unmanaged GDI+ resources. Replacing the reference does not release the old
    ''' image until it is disposed or collected.
    ''' </summary>
    Private picimage As Bitmap
    Private arr As ArrayList
    Private x As Integer ' x position of rectangle  
    Private Main_image_id As Integer
    ''' <summary>
    ''' Six Integer fields declared on one line, all starting at 0.
    ''' </summary>
    Private x1, y1, x2, y2, wd, ht1 As Integer
    Private blnmousedown As Boolean

    'For showing the type of each field present in a document line
    Dim repspnedit As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    ''' <summary>
    ''' Dim at class level declares a Private field, so these editors are as private as the ones
    ''' above.
    ''' </summary>
    Dim repDateedit As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Dim repcmbedit As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim repchkedit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Picture-edit and lookup repository items are declared WithEvents so that clicks and value
    ''' changes in grid cells using them can be handled in this class.
    ''' </summary>
    Private WithEvents repbtn_Add_Sim As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private WithEvents repbtn_Add_bat As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private WithEvents repLkpupEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    ''' <summary>
    ''' A Point structure, so its default is (0, 0) rather than Nothing.
    ''' </summary>
    Private _gHotSpotPt As System.Drawing.Point
    Private blnhighlight As Boolean
    Private tmp_main_image_id As Integer
    Private blntrvfilling As Boolean

    ''' <summary>
    ''' CreateIconIndirect takes a pointer to an ICONINFO structure in unmanaged memory, so the
    ''' caller must marshal that block first. It returns an icon handle, or zero on failure. The
    ''' returned handle is owned by the caller and must later go to DestroyIcon.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="CreateIconIndirect")> _
    Private Shared Function CreateIconIndirect(ByVal iconInfo As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Frees an icon handle made by CreateIconIndirect and returns False if it fails. CharSet.Auto
    ''' changes nothing here because no strings are passed.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="DestroyIcon", CharSet:=CharSet.Auto)> _
    Private Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Frees a GDI object handle such as an HBITMAP, for example one made by Bitmap.GetHbitmap or
    ''' placed in an ICONINFO block. Such handles are not released by the garbage collector.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="DeleteObject")> _
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function
End Class
End Namespace
