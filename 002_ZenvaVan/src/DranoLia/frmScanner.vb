' Holds the state of a DevExpress scanning form and sets up its layout when it is built. The
' constructor takes a backslash-separated parent path and keeps its last segment as the tag. It
' then sizes the form from a "width,height" setting and chains the preview panel, inner panel,
' picture box and labels off each other's sizes. The many fields carry scan options, page counts,
' zoom flags and property-grid state for the rest of the partial class, and Dispose releases the
' designer container.
#Region " Imports "
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Path
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing
Imports Openvault.clsmain
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress
#End Region

Namespace DranoLia

Partial Public Class frmScanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration and component part Code"
    ''' <summary>
    ''' Designer-owned container; Dispose frees it only when disposing is True.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents cmbProfile As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents lblSaveto As System.Windows.Forms.Label
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents chkMultiplePage As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbFileFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblFileFormat As System.Windows.Forms.Label
    Friend WithEvents cmbPaperSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblPaperSize As System.Windows.Forms.Label
    Friend WithEvents cmbQuality As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents cmbScanMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblScanMode As System.Windows.Forms.Label
    Friend WithEvents chkScanUI As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents pnlpicbox As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pbxImagePreview As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pnlFileInfo As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdScan As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
#End Region

#Region "Variables and controls"
    ''' <summary>
    ''' Created together with the form itself, so its events can be handled as soon as the scanner
    ''' form exists.
    ''' </summary>
    Private WithEvents frmOpVault As New Openvault.frmOpenvault
    Dim objfrmAdvancedSettings As frmAdvancedScanSettings
    Dim PanStartPt As Point
    Dim blnFitScreen, blnactualsize, blnFitWidth, blnzoomin, blnzoomout As Boolean
    Dim pbxht, pbxwd, newht, newwd, imght, imgwd, introtate As Integer
    Dim blnrotate As Boolean = False
    Dim blnImg_Modified As Boolean = False 'TO GET THE CHANGES IN IMAGE

    Dim ipgcnt As Integer = 1
    Dim iflcnt As Integer
    Dim blnmaximized As Boolean
    Dim itotalPgCnt As Integer
    Dim arrFladrs_img As New ArrayList ' To save images of all pages while scanning in multiple pages
    Dim iApnd_pgcnt As Integer
    Dim formht, formwd As Integer
    Dim blnload As Boolean = False
    Dim pbximage As Image
    Dim dsprofile As New DataSet
    Dim strMode As String = "", strptag_org As String
    Dim strQuality As String = "", strPaperSize As String = "", strFileFormat As String = ""
    Dim strflnm As String
    Dim intLoop As Integer
    Dim strfladrs As String ' Path of scanned doc
    Dim bthumbnail() As Byte
    Dim blnfstpg As Boolean = True
    Dim strSaveto As String
    Dim blnChkDuplex As Boolean
    Dim intBrightness, intContrast, intThreshold As Integer
    Dim blnChkDeskew As Boolean
    Dim blnchkSkipBlnkPg As Boolean
    Dim blnBlnkPg As Boolean = False
    Dim dblInkCoverage As Double
    Dim blnSavedSuccess As Boolean = False
    Dim blnLoadGrid As Boolean = True
    Dim blnfillPage As Boolean = False
    Dim blnSourceLoaded As Boolean = False
    Dim intPaperSize As Integer
    Dim strFiletosave As String = ""
    Dim intEnaDis As Integer = 0

    Dim intPageCount As Short = 0
    Dim blnvarFlg As Boolean = False

    Dim intptrScan As Integer

    Dim Hdib As IntPtr
    Dim nScanState As Short
    ''' <summary>
    ''' Inside this class the name Err refers to this field rather than Visual Basic's Err object.
    ''' </summary>
    Dim Err As Object

#End Region

    Public strPTag As String = ""
    Dim strFilename As String = ""
    Dim intPageNo As Integer = 0
    Dim blnApndflg As Boolean
    Dim strFlNamePath As String
    Dim strFlNamePath1 As String

    Dim spnNum As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Dim cmbStatic As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim dtpDate As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Dim inthandle As Short
    Dim blnhandle As Boolean
    Dim lstfiles As New ArrayList
    Dim strFName As String
    Dim strFPath As String
    Dim strFsize As Long
    Dim intFileid As Integer
    Dim strFullParentIDPath As String
    Dim strPFID As String
    Dim strColProfileID As String
    Dim strPFVal As String = ""
    Dim lkpProperty As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Dim strSql As String = ""
    Dim dsproperty As New DataSet
    Dim dslkp As New DataSet
    Dim drProp As DataRowView
    Dim strPropValue As String = ""
    Dim strPropID As String
    Dim intPropValueId As Integer
    Dim fbCmdTemp As FbCommand
    Dim lblThresh As New System.Windows.Forms.Label
    Private WithEvents hsbThreshold As New DevExpress.XtraEditors.HScrollBar
    Private WithEvents spnThres As New DevExpress.XtraEditors.SpinEdit
    Dim intbright As Integer
    Dim intContr As Integer
    Dim intThresh As Integer
    Dim strApndFileId As String
    Dim blnkeepchckout As Boolean
    Dim blnclose As Boolean
    Dim blnOCR_Trl_Comp As Boolean
    Dim currDomin As AppDomain = AppDomain.CurrentDomain
    Friend WithEvents rpilookupedit As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit

    ''' <summary>
    ''' Passes a GDI handle, such as one held in Hdib, to Gdi32.DeleteObject and returns that call's
    ''' success flag.
    ''' </summary>
    Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
        Return Gdi32.DeleteObject(hObject)
    End Function


#Region "Constructor So Property of utility is set"
    ''' <summary>
    ''' Layout sizing has to follow InitializeComponent, because it reads and sets properties of the
    ''' controls that call creates. A Nothing strSaveToPath or strFullId throws at once on Trim or
    ''' ToString.
    ''' </summary>
    Public Sub New(ByVal strFullId As String, ByVal strSaveToPath As String, ByVal apndflg As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        strSaveto = strSaveToPath.Trim
        blnApndflg = apndflg
        strFullParentIDPath = strFullId.ToString

        ' InStr returns 0 when there is no backslash, and the whole id becomes the tag. Otherwise
        ' the tag is the text after the last backslash: "A\B\C" gives "C", and a trailing
        ' backslash, as in "A\B\", gives an empty tag.
        If InStr(strFullId.ToString, "\") <> 0 Then
            strPTag = strFullId.ToString.Substring(strFullId.ToString.LastIndexOf("\") + 1)
        Else
            strPTag = strFullId
        End If

        ' A blank setting falls back to 750 by 679. The first comma-separated part becomes the
        ' width and the second the height, converted implicitly to Integer, so a value without a
        ' comma or with non-numeric parts throws here.
        If ScannerSize.Trim = "" Then
            ScannerSize = "750,679"
        End If
        Me.Size = New Size(ScannerSize.Split(",")(0), ScannerSize.Split(",")(1))
        ' The left 330 pixels stay free for the settings controls. With the default 750 x 679
        ' form, the preview panel becomes 404 x 613 (750-330-16, 679-66).
        pnlpicbox.Location = New Point(330, 1)
        pnlpicbox.Size = New Size(Me.Width - 330 - 16, Me.Height - 66)

        ' Panel1 sits 30 pixels down inside the preview panel and is sized from it, 402 x 580 for
        ' the default form. Each later size depends on the one before, so the order matters.
        Panel1.Location = New Point(0, 30)
        Panel1.Size = New Size(pnlpicbox.Width - 2, pnlpicbox.Height - 33)

        ' The picture box gets a 2-pixel inset on each side of Panel1: 398 x 576 by default.
        pbxImagePreview.Location = New Point(3, 3)
        pbxImagePreview.Size = New Size(Panel1.Width - 4, Panel1.Height - 4)

        ' Both labels are stretched to the picture box width, 398 by default.
        lblscan1.Width = Panel1.Width - 4
        lblscan.Width = Panel1.Width - 4

        ' Stores the picture box size less a 20-pixel margin (378 x 556 by default) in fields, so
        ' other code can fit images to the visible area.
        pbxwd = pbxImagePreview.Width - 20
        pbxht = pbxImagePreview.Height - 20

        pnlPrevBtns.Width = Panel1.Width - 4


    End Sub
#End Region

    ''' <summary>
    ''' The designer container is released only on an explicit dispose, not during finalization. The
    ''' base form always gets the call, to free its own controls.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
