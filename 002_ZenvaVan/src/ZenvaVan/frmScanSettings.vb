Imports DevExpress.XtraEditors.Repository
Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmScanSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing if the designer never created any container-held components, so
        ' the null check is required. It is disposed only when disposing is True, because on the
        ' finalizer path those managed objects may already be gone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose must run on both paths so the form's window handle and child controls
        ' are released even when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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

    ''' <summary>
    ''' In a multi-name declaration like this, each name gets the String type. Both start as
    ''' Nothing, not an empty string.
    ''' </summary>
    Private strownerScan_Setting, strCustomFlNmFrmt As String ' custom filename format in DB
    ''' <summary>
    ''' Class-level Booleans start False, so every flag here reads as not loaded or not set until
    ''' code assigns it.
    ''' </summary>
    Private blncustomfilename As Boolean
    Private drLkpup As DataRow
    Private iflnmcntr As Integer
    Private intFlSepr As Integer   ''flag for file separator ADR/Barcode
    Private strflsepr, strFlSepOption, strDefFileNm As String
    Dim objfrmnewscansettings As frmNewScanSettings
    ''' <summary>
    ''' Public, so code outside the form can read or set this value directly.
    ''' </summary>
    Public scanid As String
    Private objfrmNewADR As frmNewADR
    ''' <summary>
    ''' Public like scanid, so it can be set from outside the form. It starts as Nothing until
    ''' assigned.
    ''' </summary>
    Public strADRIDSelection As String
    Dim strselection As String
    Private strBarcdSel As String
    Private x, y As Integer

End Class
End Namespace
