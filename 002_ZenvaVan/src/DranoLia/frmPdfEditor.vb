' Declares the controls and form-level state of a DevExpress XtraForm for viewing and annotating
' PDFs. Its toolbar buttons and sub-menus cover zoom, rotation, page navigation, page layout,
' stamps, shapes, text and object ordering, and panels, a label and a close button make up a
' property pane. The Friend WithEvents fields let Handles clauses bind to the items' events. The
' plain Dim fields keep per-form state, VSPDFEditorX interface references hold objects from the
' PDF component, and a kernel32 import gives access to the process working set.
Option Explicit On 

Imports DevExpress.XtraBars

Imports System.Runtime.InteropServices

Namespace DranoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A Handles clause on one of these WithEvents names follows the field. Assigning a new item to
    ''' it moves the binding to the new instance, and the old item stops reaching that handler.
    ''' </summary>
    Friend WithEvents tbtnrotateright As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnzoomin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnzoomout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnfitwidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnActualSize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnfitWindows As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnprevpg As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarEditItem keeps its value in EditValue, typed Object, and edits it through the
    ''' repository item declared next. A typed page number therefore arrives as an Object and has to
    ''' be converted before it can be used as a page index.
    ''' </summary>
    Friend WithEvents bstpageno As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents tbtnNextpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLastpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSingle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtncontinuous As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnnotes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnHighlight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnzoomout1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnzoomout2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtntext As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarSubItem opens a dropdown of the items linked into it rather than running a command
    ''' itself. So the stamp, shape and grouping entries here act as menus for the button items
    ''' listed after them.
    ''' </summary>
    Friend WithEvents tbtnstamp As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnstamppstatic As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnstampdynamic As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnstampcustom As DevExpress.XtraBars.BarButtonItem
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
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents btnpaning As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A Bar is a toolbar container. An item shows on screen only through a link added to a Bar or
    ''' sub-item, so declaring a field here does not place the item anywhere.
    ''' </summary>
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents btnStFirstPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnStPrevPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bstStPageno As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents btnStNextPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstLastPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstSingle As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnstcontinuous As DevExpress.XtraBars.BarButtonItem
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
    Friend WithEvents barProp As DevExpress.XtraBars.Bar
    Friend WithEvents btnProp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlproperty As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnclose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblProp As System.Windows.Forms.Label
    Friend WithEvents pnlaxvspdfedit1 As System.Windows.Forms.Panel
    Friend WithEvents btnprop1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnhigh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem9 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem10 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnGotoPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' MemoEdit is a multi-line text editor. Its Text may contain line breaks that a single-line
    ''' parse would not expect.
    ''' </summary>
    Friend WithEvents txtappcontents As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnGroup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnUnGroup As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSnapshot As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBringFront As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSendBack As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnObjProp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFront As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsendback As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGrpSelection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnuUnGrpSelection As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Reference fields such as ds, tbl and cur start as Nothing. Code must assign them before any
    ''' member is read.
    ''' </summary>
    Dim ds As DataSet
    Dim strFullParentIDPath As String
    Dim tbl As DataTable
    Dim cur As Cursor
    Dim strfladrs As String
    ''' <summary>
    ''' izoom starts at 0 until it is assigned, so any code that divides by it or scales with it
    ''' needs a value set first.
    ''' </summary>
    Dim izoom As Integer

    ''' <summary>
    ''' These Double fields start at 0.0. Because they are form-level, each value persists between
    ''' calls until it is overwritten.
    ''' </summary>
    Dim tx As Double
    Dim ty As Double
    Dim wd As Double
    Dim hg As Double
    Dim blnpswd As Boolean

    ''' <summary>
    ''' A Bitmap owns a GDI handle. Replacing it without calling Dispose leaves the old handle alive
    ''' until finalization.
    ''' </summary>
    Dim bmpthumbnail As Bitmap
    Dim objfrmpswd As frmPdfPswd


    'For selecting words in text as well as most of formatting toolbar stuff 
    Dim fntText As Font
    Dim fontsz As Double ' font size of the particular selected text
    Dim blnbold As Boolean
    Dim blnitalic As Boolean
    Dim blnPnlVisible As Boolean

    Dim strImgfladrs As String

    'Moving annotation 
    ''' <summary>
    ''' In VB.NET the As clause applies to both names, so offsetX and offsetY are both Integer and
    ''' both start at 0.
    ''' </summary>
    Dim offsetX, offsetY As Integer

    ''' <summary>
    ''' String fields in this group start as Nothing, not as an empty string. A Nothing check and an
    ''' empty check can therefore give different results.
    ''' </summary>
    Dim strpgtext As String


    'Find and Replace
    Dim strFind As String

    'MERGING doc
    Dim strmergepswd As String

    Dim strfltosave As String


    ''' <summary>
    ''' blnOpenCancelled is the only Public field in this class. Code outside the form can read and
    ''' set it, and it starts False.
    ''' </summary>
    Public blnOpenCancelled As Boolean


    Dim blnIsLink As Boolean
    Dim strFullParentIDPathLnk As String

    Dim blnMatchCase As Boolean

    Private blnPrintOptions As Boolean

    Private blnStickyNotes As Boolean

    Private blnstamps As Boolean


    ''' <summary>
    ''' These private flags all default to False and keep their values for as long as the form
    ''' instance lives.
    ''' </summary>
    Private blnTPenClr As Boolean
    Private blnTPenWd As Boolean
    Private blnTChrSpc As Boolean
    Private blnTFntStyl As Boolean
    Private blnX As Boolean
    Private blnXEdit As Boolean
    Private blnY As Boolean
    Private blnYEdit As Boolean
    Private blnHeight As Boolean
    Private blnHtEdit As Boolean
    Private blnwidth As Boolean
    Private blnWdEdit As Boolean
    Private blnIcon As Boolean
    Private blnIconEdit As Boolean

    ''' <summary>
    ''' These fields reference COM objects through runtime callable wrappers. Setting a field to
    ''' Nothing drops only the managed reference. The COM object lives until its wrapper is released
    ''' with Marshal.ReleaseComObject or is finalized.
    ''' </summary>
    Dim objpdf As VSPDFEditorX.IVSPDFObj
    Dim objbrush As VSPDFEditorX.IVSPDFSolidBrushObj
    Dim objann As VSPDFEditorX.IVSPDFAnnotationObj
    Dim objTxtann As VSPDFEditorX.IVSPDFTextAnnotationObj
    REM For apply button on the properties of annotation
    Dim objpen As VSPDFEditorX.IVSPDFPenObj
    Dim objtxt As VSPDFEditorX.IVSPDFTextObj
    Dim objimg As VSPDFEditorX.IVSPDFImageObj
    Dim objstamp As VSPDFEditorX.IVSPDFStampAnnotationObj
    Dim objhigh As VSPDFEditorX.IVSPDFHighlightAnnotationObj
    Dim objfileatt As VSPDFEditorX.IVSPDFFileAttachAnnotationObj

    ''' <summary>
    ''' Each dialog field stays Nothing until a form is created. A form closed with Close after Show
    ''' is disposed and cannot be shown again, so reuse needs an IsDisposed check or a new instance.
    ''' </summary>
    Dim objfrmreorder As frmPdfReorder

    Dim objFrmFind As frmpdfFind

    Dim objfrmflprop As frmPdfFlProp

    Dim objfrmPdfGoto As FrmPDFGoTo

    ''' <summary>
    ''' Declare Auto lets the runtime pick the character-set variant of the export. Passing -1 for
    ''' both min and max asks Windows to trim the process working set, and the function returns
    ''' False on failure.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" ( _
      ByVal procHandle As System.IntPtr, _
      ByVal min As Integer, _
      ByVal max As Integer) As Boolean

End Class
End Namespace
