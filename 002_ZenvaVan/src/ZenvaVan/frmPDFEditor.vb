' Declares the fields of a DevExpress XtraForm: toolbar and menu items from XtraBars, a few
' private state values, and Shared GDI+ TIFF encoder settings. The declaration holds no methods,
' so nothing here fixes an order of calls. Items declared WithEvents can have handlers attached
' through Handles clauses, and assigning a new object to such a field moves those handlers to it.
' The Shared encoder fields exist once per process, so every instance of the form reads and
' overwrites the same values.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports System.Text
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraTab
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting.Native
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Typed as the IContainer interface and Nothing until assigned, so any code that disposes it
    ''' has to allow for Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents bar items are visible throughout the assembly and let any method with a
    ''' matching Handles clause receive their events; replacing one of these fields detaches those
    ''' handlers from the old item.
    ''' </summary>
    Friend WithEvents tbtnzoomout2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtntext As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarSubItem opens a drop-down of linked items instead of acting as a single command;
    ''' tbtnstamp and tbtnShapes are of this kind, as is BarSubItem1 further down.
    ''' </summary>
    Friend WithEvents tbtnstamp As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnstampAprvd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampcom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampconf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampdrft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampFinal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampforcom As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstamppubr As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampinfo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampntaprv As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampntpub As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstamppre As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampvoid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampdyn_rvsd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampdynaprvd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampDyn_conf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampdyn_rcvd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnstampDyn_rvwd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnShapes As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnFileLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnInsImg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnseltxt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnselectObj As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnEllipse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRectangle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnBezier As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLine As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnpaning As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Bar3 and barTools are Bar objects, the toolbars that host item links; the items themselves
    ''' are declared as separate fields.
    ''' </summary>
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents btnStFirstPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStPrevPg As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarEditItem embeds an editor described by a repository item; RepositoryItemTextEdit2 is
    ''' the text-edit repository type declared next to it.
    ''' </summary>
    Friend WithEvents bstStPageno As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents btnStNextPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstLastPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstSingle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstcontinuous As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' BarStaticItem1, BarStaticItem2 and BarStaticItem3 are static items, which show text or an
    ''' image in a bar rather than serving as command buttons.
    ''' </summary>
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnFirstpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnhighlt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barTools As DevExpress.XtraBars.Bar
    Friend WithEvents btnshapes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnText1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSelectObject1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnProp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnprop1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnhigh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' cmdEditProfile is an ordinary SimpleButton control, not a bar item, so it sits among the
    ''' form's controls rather than inside a bar.
    ''' </summary>
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnrotateleftAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnrotaterightall As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSendBack As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnObjProp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFront As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsendback As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGrpSelection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnuUnGrpSelection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsnapshot As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnbookmark As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCheck_In As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCheck_In As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMerge As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnReorder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnExportJpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeletePg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnextractText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPrintOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' tbtnCheckIn is the only BarLargeButtonItem here; tbtnCheck_In and btnCheck_In are separate
    ''' BarButtonItem fields with similar names.
    ''' </summary>
    Friend WithEvents tbtnCheckIn As DevExpress.XtraBars.BarLargeButtonItem

#Region "Variable declaration"
    ''' <summary>
    ''' Dim at class level gives Private access, the same as the fields marked Private explicitly,
    ''' and each field starts at its default (Nothing, False or 0) until set.
    ''' </summary>
    Dim ds As DataSet
    Dim strFullParentIDPath As String
    Dim izoom As Integer
    Dim blnpswd As Boolean
    Dim objfrmpswd As frmPdfPswd
    Dim strmergepswd As String
    Dim strfltosave As String
    Private blnIsLink As Boolean
    Dim strFullParentIDPathLnk As String
    Private blnPrintOptions As Boolean
    ''' <summary>
    ''' objpdf is typed by the IVSPDFObj interface, so any object implementing it can be assigned;
    ''' it is Nothing for a new form.
    ''' </summary>
    Private objpdf As VSPDFEditorX.IVSPDFObj
    Private objFrmFind As frmpdfFind
    Private objfrmPdfGoto As FrmPDFGoTo
    Private strfladrs As String
    ''' <summary>
    ''' blnOpenCancelled is the only Public field, so code outside the form can read or set it; it
    ''' is False on a new instance.
    ''' </summary>
    Public blnOpenCancelled As Boolean
#End Region

#Region " Stamp Declaration"
    ''' <summary>
    ''' StampItem and the two stamp sub-items are Private WithEvents, so only this class can handle
    ''' their events, and assigning a new item moves Handles-bound handlers to that item.
    ''' </summary>
    Private WithEvents StampItem As BarButtonItem
    Private WithEvents StampsubItemStatic As BarSubItem
    Private WithEvents StampsubItemDynamic As BarSubItem
    Dim stampText As String
    ''' <summary>
    ''' SEID and OWNERID are private strings that stay Nothing until assigned.
    ''' </summary>
    Private SEID As String
    Private OWNERID As String
#End Region

    ' Declare CodecInfo object.
    Private Shared encoderAssigned As Boolean
    ''' <summary>
    ''' Shared like encoderAssigned above it, which begins False once per process and not once per
    ''' form; tifImageCodecInfo is the GDI+ ImageCodecInfo that Image.Save takes to choose an
    ''' encoder, and is Nothing until set.
    ''' </summary>
    Private Shared tifImageCodecInfo As ImageCodecInfo
    Private Shared tifEncoderParameterMultiFrame As EncoderParameter
    Private Shared tifEncoderParameterFrameDimensionPage As EncoderParameter
    Private Shared tifEncoderParameterFlush As EncoderParameter
    Private Shared tifEncoderParameterCompression As EncoderParameter
    Private Shared tifEncoderParameterLastFrame As EncoderParameter
    Private Shared tifEncoderParameter24BPP As EncoderParameter
    Private Shared tifEncoderParameter1BPP As EncoderParameter
    ''' <summary>
    ''' An EncoderParameters object carries an array of EncoderParameter values passed to Image.Save
    ''' or SaveAdd; GDI+ writes a multi-page TIFF by calling Save with the MultiFrame save flag,
    ''' SaveAdd with FrameDimensionPage for each further page, and a final Flush save flag.
    ''' </summary>
    Private Shared tifEncoderParametersPage1 As EncoderParameters
    Private Shared tifEncoderParametersPageX As EncoderParameters
    Private Shared tifEncoderParametersPageLast As EncoderParameters
    ''' <summary>
    ''' Encoder objects are GUID-keyed categories such as SaveFlag, Compression and ColorDepth; an
    ''' EncoderParameter pairs one of them with a value.
    ''' </summary>
    Private Shared tifEncoderSaveFlag As System.Drawing.Imaging.Encoder
    Private Shared tifEncoderCompression As System.Drawing.Imaging.Encoder
    Private Shared tifEncoderColorDepth As System.Drawing.Imaging.Encoder

End Class
End Namespace
