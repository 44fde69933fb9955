' Declares the designer-side members of a DevExpress scan settings form: how it disposes its
' component container, the editor controls it exposes, and private fields holding settings state
' such as the filename format, file-separator flags and the ADR and barcode selections. The enum
' gives each barcode type a distinct power-of-two value, so several types can be combined in one
' integer with Or and tested with And.
Imports DevExpress.XtraEditors.Repository
Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmScanSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True, meaning Dispose was called
        ' directly rather than from a finalizer, and only if components were ever created; the
        ' base call below still runs in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls.
    ''' </summary>
    Friend WithEvents lbladdon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkOCR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblTrail As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblocr1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSecurity As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkNeg As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSelBrcd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSelADR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ChkAutoFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents picLock As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents HlinkAdd As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents SpnADR As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lbladr As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDefault As DevExpress.XtraEditors.LabelControl

    Private strownerScan_Setting, strCustomFlNmFrmt As String ' custom filename format in DB
    Private blncustomfilename As Boolean
    Private drLkpup As DataRow
    Private iflnmcntr As Integer
    Private intFlSepr As Integer   ''flag for file separator ADR/Barcode
    Private strflsepr, strFlSepOption, strDefFileNm As String
    Dim objfrmnewscansettings As frmNewScanSettings
    ''' <summary>
    ''' These two are Public, so code outside the form can read or set them.
    ''' </summary>
    Public scanid As String
    Private objfrmNewADR As frmNewADR
    Public strADRIDSelection As String
    Dim strselection As String
    Private strBarcdSel As String
    Private x, y As Integer

    ''' <summary>
    ''' Barcode type ids stored in the file-separator option: the 1D reader type values the scanner
    ''' compares read barcodes against (setBarcode in frmScanSettings.4 reads the same ids back).
    ''' </summary>
    Private Enum SetBarcodeType
        ''' <summary>
        ''' Zero cannot be tested with And, so it only means that no type is set.
        ''' </summary>
        NO_BARCODE = 0
        INDUSTRIAL_2_OF_5 = 1
        INVERTED_2_OF_5 = 2
        INTERLEAVED_2_OF_5 = 4
        IATA_2_OF_5 = 8
        MATRIX_2_OF_5 = 16
        Code_39 = 32
        CODEBAR = 64
        BCD_MATRIX = 128
        DATALOGIC_2_OF_5 = 256
        ''' <summary>
        ''' Values jump from 256 to 4096, leaving 512, 1024 and 2048 unused; for example, CODE_128
        ''' Or EAN_13 gives 4096 + 32768 = 36864.
        ''' </summary>
        CODE_128 = 4096
        EAN_128 = 8192
        Code_93 = 16384
        EAN_13 = 32768
        UPC_VERSION_A = 65536
        EAN_8 = 131072
        UPC_VERSION_B = 262144
        ADD_5 = 524288
        ADD_2 = 1048576
    End Enum

End Class
End Namespace
