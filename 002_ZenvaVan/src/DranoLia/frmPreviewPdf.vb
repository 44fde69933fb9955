' A preview form for one file whose path the constructor keeps in strflname, with toolbar buttons
' for zooming, rotating, fit-to-page or fit-to-width and stepping through pages and pictures. The
' main constructor stores its arguments first, then sizes and places the window from the
' comma-separated MainModule.PreviewSize setting. The remaining fields hold image, size, rotation
' and navigation state along with native handles; the GDI DeleteObject wrapper is the way to
' release such a handle.
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports System.Management
Imports System.Runtime.InteropServices
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Control

Namespace DranoLia
Partial Public Class frmPreviewPdf
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are declared WithEvents so that event handlers can bind to them through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents barPreview As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tbtnZoomOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnZoomIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRotate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnAntiRotate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFirstPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrevPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbstNoOfPage As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnNextPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLastPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barPrevw As DevExpress.XtraBars.Bar
    Friend WithEvents tbtnActualSize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtFitPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imglstPreview As DevExpress.Utils.ImageCollection
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pbxpreview As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents tbtnFirstPic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrevPic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNextPic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLastPic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnprevpic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPicture As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents btnnextpic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtbFitwidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents barStaticFile As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents PrintingSystem1 As DevExpress.XtraPrinting.PrintingSystem
    Friend WithEvents btnSearch As DevExpress.XtraBars.BarButtonItem

    Private ipgcnt As Integer
    Private istate As Integer
    Private icntr As Integer
    Private ipic As Integer
    Private ht As Integer
    Private wd As Integer
    Private newwd As Integer
    Private newht As Integer
    Private pbxPrevHt As Integer
    Private pbxPrevWd As Integer
    Private formht As Integer
    Private formwd As Integer
    Private orgwd As Integer
    Private orght As Integer
    Private introtate As Integer
    Private h As Integer
    Private w As Integer
    Private blnrotate As Boolean
    Private strfladrs As String
    Private strflname As String ' filename of the pdf file
    Private ext As String
    Private strFileId As String
    Private blndisable As Boolean
    Private blnlc As Boolean
    Private blnload As Boolean
    Private blnFitScreen As Boolean
    Private blnFitWidth As Boolean
    Private blnfromOutside As Boolean

    ''' <summary>
    ''' Native handles are held as raw IntPtr values, so the garbage collector never frees what they
    ''' point to.
    ''' </summary>
    Private Hdib As IntPtr
    Private Hdib1 As IntPtr
    Private img As System.Drawing.Image
    Private ratio As Double
    Private arrPictureFiles As New ArrayList()

    Dim PanStartPt As Point

    ''' <summary>
    ''' blnfrmfind is Public and starts False, so other code can read or set it directly.
    ''' </summary>
    Private objFrmFind As frmpdfFind
    Public blnfrmfind As Boolean = False

    ''' <summary>
    ''' Shared forwarder to Gdi32.DeleteObject, which under Win32 frees a GDI object such as a
    ''' bitmap and returns False if the handle is invalid or still selected into a device context.
    ''' </summary>
    Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
        Return Gdi32.DeleteObject(hObject)
    End Function

    ''' <summary>
    ''' The optional arguments default to zero pages and False, so a caller may pass only the path.
    ''' </summary>
    Public Sub New(ByVal strFIlePath As String, Optional ByVal intPages As Integer = 0, Optional ByVal blnflg As Boolean = False)
        Try
            InitializeComponent()
            ' The arguments are copied into fields before PreviewSize is parsed, so the path and
            ' page count survive even when that parse throws.
            strflname = strFIlePath
            icntr = intPages
            blndisable = blnflg

            ' MainModule.PreviewSize must hold at least five comma-separated integers: width,
            ' height, left, top, then a maximized flag where 0 means normal. Too few fields or a
            ' non-numeric one throws here, skipping the rest of the setup; blndisable is already
            ' set by then.
            If CInt(MainModule.PreviewSize.Split(",")(4)) = 0 Then
                ' Manual start position makes Windows honour the Location set below instead of
                ' choosing its own. For example, "800,600,10,20,0" gives a normal 800 by 600
                ' window at left 10, top 20.
                Me.StartPosition = FormStartPosition.Manual
                Me.WindowState = FormWindowState.Normal
                Me.Width = CInt(MainModule.PreviewSize.Split(",")(0))
                Me.Height = CInt(MainModule.PreviewSize.Split(",")(1))
            Else
                ' The size is set before maximizing, so those values become the bounds the window
                ' returns to when the user restores it.
                Me.Width = CInt(MainModule.PreviewSize.Split(",")(0))
                Me.Height = CInt(MainModule.PreviewSize.Split(",")(1))
                Me.WindowState = FormWindowState.Maximized
            End If
            ' Fields 2 and 3 supply left and top in both branches.
            Me.Location = New System.Drawing.Point(CInt(MainModule.PreviewSize.Split(",")(2)), CInt(MainModule.PreviewSize.Split(",")(3)))
        Catch ex As Exception
            ' When Show_Error is not True the exception is swallowed silently and the form keeps
            ' the size and position it already had.
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This constructor reads no PreviewSize, so strflname stays Nothing, icntr 0 and blndisable
    ''' False.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit Dispose call, not from the
        ' finalizer, and only if it exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case so that the form's window and its own resources are
        ' released.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
