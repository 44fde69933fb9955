Imports DevExpress.XtraGrid
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DVViewer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' InitializeComponent never assigns components, so it stays Nothing unless other code
            ' sets it, and the IsNot Nothing test keeps Dispose from throwing a
            ' NullReferenceException in that case.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose sits in Finally so the control's own handles are released even if
            ' disposing the component list throws. The component list is disposed only when
            ' disposing is True, not on the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim GridLevelNode3 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode
        Me.LayoutView1 = New DevExpress.XtraGrid.Views.Layout.LayoutView
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.LayoutViewCard1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard
        CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutView1
        '
        Me.LayoutView1.ActiveFilterEnabled = False
        Me.LayoutView1.Appearance.Card.BackColor = System.Drawing.Color.Transparent
        Me.LayoutView1.Appearance.Card.ForeColor = System.Drawing.Color.Black
        Me.LayoutView1.Appearance.Card.Options.UseBackColor = True
        Me.LayoutView1.Appearance.Card.Options.UseForeColor = True
        Me.LayoutView1.Appearance.CardCaption.BackColor = System.Drawing.Color.Transparent
        Me.LayoutView1.Appearance.CardCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutView1.Appearance.CardCaption.Options.UseBackColor = True
        Me.LayoutView1.Appearance.CardCaption.Options.UseForeColor = True
        Me.LayoutView1.Appearance.CardCaption.Options.UseTextOptions = True
        Me.LayoutView1.Appearance.CardCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.LayoutView1.Appearance.FieldCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutView1.Appearance.FieldCaption.Options.UseForeColor = True
        Me.LayoutView1.Appearance.FocusedCardCaption.BackColor = System.Drawing.Color.Transparent
        Me.LayoutView1.Appearance.FocusedCardCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutView1.Appearance.FocusedCardCaption.Options.UseBackColor = True
        Me.LayoutView1.Appearance.FocusedCardCaption.Options.UseForeColor = True
        Me.LayoutView1.Appearance.HideSelectionCardCaption.BackColor = System.Drawing.Color.Transparent
        Me.LayoutView1.Appearance.HideSelectionCardCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutView1.Appearance.HideSelectionCardCaption.Options.UseBackColor = True
        Me.LayoutView1.Appearance.HideSelectionCardCaption.Options.UseForeColor = True
        Me.LayoutView1.Appearance.SelectedCardCaption.BackColor = System.Drawing.Color.Transparent
        Me.LayoutView1.Appearance.SelectedCardCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutView1.Appearance.SelectedCardCaption.Options.UseBackColor = True
        Me.LayoutView1.Appearance.SelectedCardCaption.Options.UseForeColor = True
        Me.LayoutView1.Appearance.ViewCaption.ForeColor = System.Drawing.Color.Black
        Me.LayoutView1.Appearance.ViewCaption.Options.UseForeColor = True
        Me.LayoutView1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.LayoutView1.CardHorzInterval = 10
        Me.LayoutView1.CardMinSize = New System.Drawing.Size(90, 120)
        Me.LayoutView1.CardVertInterval = 10
        Me.LayoutView1.DetailHeight = 140
        Me.LayoutView1.GridControl = Me.GridControl1
        Me.LayoutView1.Name = "LayoutView1"
        Me.LayoutView1.OptionsBehavior.Editable = False
        Me.LayoutView1.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.LayoutView1.OptionsCustomization.AllowSort = False
        Me.LayoutView1.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
        Me.LayoutView1.OptionsSelection.MultiSelect = True
        Me.LayoutView1.OptionsView.AllowHotTrackFields = False
        Me.LayoutView1.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.LayoutView1.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.LayoutView1.OptionsView.ShowCardBorderIfCaptionHidden = False
        Me.LayoutView1.OptionsView.ShowCardExpandButton = False
        Me.LayoutView1.OptionsView.ShowCardFieldBorders = True
        Me.LayoutView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.LayoutView1.OptionsView.ShowHeaderPanel = False
        Me.LayoutView1.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.LayoutView1.PaintStyleName = "UltraFlat"
        Me.LayoutView1.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.Default
        Me.LayoutView1.SynchronizeClones = False
        Me.LayoutView1.TemplateCard = Me.LayoutViewCard1
        '
        'GridControl1
        '
        Me.GridControl1.AllowDrop = True
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode3.LevelTemplate = Me.LayoutView1
        GridLevelNode3.RelationName = "Level1"
        Me.GridControl1.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode3})
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(465, 483)
        Me.GridControl1.TabIndex = 3
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.LayoutView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.RowSeparator.BackColor = System.Drawing.Color.Gray
        Me.GridView1.Appearance.RowSeparator.Options.UseBackColor = True
        Me.GridView1.DetailHeight = 200
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupRowHeight = 1
        Me.GridView1.LevelIndent = 0
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsDetail.AllowExpandEmptyDetails = True
        Me.GridView1.OptionsDetail.ShowDetailTabs = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridView1.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsView.ShowColumnHeaders = False
        Me.GridView1.OptionsView.ShowDetailButtons = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowHorzLines = False
        Me.GridView1.OptionsView.ShowIndicator = False
        Me.GridView1.RowHeight = 20
        Me.GridView1.RowSeparatorHeight = 4
        '
        'LayoutViewCard1
        '
        Me.LayoutViewCard1.ExpandButtonLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.LayoutViewCard1.Name = "layoutViewTemplateCard"
        Me.LayoutViewCard1.OptionsItemText.TextToControlDistance = 5
        Me.LayoutViewCard1.TextLocation = DevExpress.Utils.Locations.Bottom
        '
        'DVViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControl1)
        Me.Name = "DVViewer"
        Me.Size = New System.Drawing.Size(465, 483)
        CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' WithEvents lets methods with a Handles clause attach to these grid objects. GridView1 is the
    ''' main view, and LayoutView1 is reached only as the template of the detail level "Level1".
    ''' </summary>
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    ''' <summary>
    ''' Cards appear only for detail rows reached through a relation named "Level1". If the bound
    ''' DataSet names the relation differently, the layout view is never used.
    ''' </summary>
    Friend WithEvents LayoutView1 As DevExpress.XtraGrid.Views.Layout.LayoutView
    ''' <summary>
    ''' Template card for LayoutView1. Captions sit below each field, with 5 pixels between text and
    ''' control. Its Name, layoutViewTemplateCard, differs from the field name, so look it up by the
    ''' field and not by Name.
    ''' </summary>
    Friend WithEvents LayoutViewCard1 As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    ''' <summary>
    ''' Main view of GridControl1. Master rows are 20 pixels high with a 4-pixel gray separator.
    ''' AllowExpandEmptyDetails lets a row with no child rows still open its detail level. Headers,
    ''' indicator and detail buttons are hidden, and cells are not editable.
    ''' </summary>
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView

    Private ds As DataSet
    ''' <summary>
    ''' Created empty together with the control, so it is never Nothing, but it has no columns until
    ''' some code adds them.
    ''' </summary>
    Private dtCopyPaste As New DataTable
    ''' <summary>
    ''' A node separate from the local GridLevelNode3 that InitializeComponent adds to LevelTree.
    ''' Creating it does not register it with the grid.
    ''' </summary>
    Dim GridLevelNode1 As New DevExpress.XtraGrid.GridLevelNode
    Dim mainImagid As Integer
    Dim pic As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit

    Private downhitInfo As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo
    Private downHitView As DevExpress.XtraGrid.Views.Layout.LayoutView
    Private ThumnailMaxWidth As Integer
    Private ThumnailMaxHeight As Integer
    Dim autoScrollHelper_ As AutoScrollHelper
    Dim lvautoScrollHelper_ As DVViewer.LVAutoScrollHelper

    Private MaxPageId As Integer
    Private MaxDocId As Integer
    Dim newcur As System.Windows.Forms.Cursor
    Private CurImage As Bitmap
    Private _gHotSpotPt As System.Drawing.Point
    Private blnCursorCreated As Boolean
    Private re As Rectangle
    Private pnDoc As Pen
    ''' <summary>
    ''' Pen, SolidBrush and LinearGradientBrush wrap GDI handles and implement IDisposable. They are
    ''' Nothing until created.
    ''' </summary>
    Private brSeparator As SolidBrush
    Private brDocTitle As System.Drawing.Drawing2D.LinearGradientBrush
    Private pnPage As Pen
    Private titleColor_unselected As Color
    Private titleColor2_unselected As Color
    ''' <summary>
    ''' Despite its name, this is a SolidBrush, created black along with the control. As a GDI
    ''' object it needs Dispose when it is replaced.
    ''' </summary>
    Private titleFont_Unselected As New SolidBrush(Color.Black)
    Private brCut As Brush

    Private blnStartDrag As Boolean

#Region "Page Deleted Event"
    Public Event SelectedPagesDeleted As SelectedPagesDeletedEventHandler

#End Region
    ''' <summary>
    ''' RaiseEvent on any of these events does nothing when no handler is attached, so the host form
    ''' need not subscribe to all of them.
    ''' </summary>
    Public Event DragDropPerformed As DragDropPerformedEventHandler
    Public Event DataSourceChanged As DataSourceChangedEventHandler

    Public Event PerformPageRightClick As PerformPageRightClickEventHandler

    Public Event PerformDocumentRightClick As PerformDocumentRightClickEventHandler
    Public Event PerformDoubleClick As PerformDoubleClickEventHandler
#Region "FocusChanged Event"
    Public Event FocusChanged As FocusChangedEventHandler
#End Region

#Region "Process Completed Events"
    Public Event CutOperationPerformed As CutOperationPerformedEventHandler
    Public Event CopyOperationPerformed As CopyOperationPerformedEventHandler

    Public Event PasteOperationPerformed As PasteOperationPerformedEventHandler
#End Region

#Region "Scroll Thumbnails"

    Public Event ScrollThumbnails As ScrollThumbnailsEventHandler

#End Region

#Region "ChangeDVFolder"
    ''' <summary>
    ''' This native call trims the process working set. Its sizes are declared as Integer, so any
    ''' value passed must fit in 32 bits.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
#End Region

    ''' <summary>
    ''' The icon handle returned here belongs to the caller and is not garbage collected. It must be
    ''' released with DestroyIcon once the cursor built from it is no longer in use.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="CreateIconIndirect")> _
    Private Shared Function CreateIconIndirect(ByVal iconInfo As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Release each handle only once. Destroying a handle still used by a live Cursor leaves that
    ''' cursor invalid.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="DestroyIcon", CharSet:=CharSet.Auto)> _
    Private Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' GDI handles, such as those from Bitmap.GetHbitmap used to build an ICONINFO, are not freed
    ''' by the Bitmap. Each one must be released here, or GDI objects accumulate.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="DeleteObject")> _
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Names of tables and key columns. All are Nothing until a host sets them through the
    ''' properties below.
    ''' </summary>
    Private _MasterTableName As String
    Private _ChildTableName As String
    Private _MasterTablePKName As String
    Private _ChildTablePKName As String
    Private _ScanDocFolderName As String
    Private _InfoFieldName As String
    Private _LookandFeel As DevExpress.LookAndFeel.UserLookAndFeel

    ''' <summary>
    ''' These Integer indexes start at 0, which is also a valid card or row index, so 0 alone does
    ''' not mean there is no drop target.
    ''' </summary>
    Private dropTargetCardVisibleIndex_Renamed As Integer
    Private dropTargetMasterRowIndex_Renamed As Integer
    Private dropTargetPrevCardVisibleIndex_Renamed As Integer
    Private dropTargetMasterPrevRowIndex_Renamed As Integer
    Private _gEffect As DVViewer.eEffect
    Private _GetSelectionOn As SelectionOn
    Private _NoActionPage As Boolean
    Private _NoActionDocument As Boolean
    ''' <summary>
    ''' Nothing until assigned, so check it before reading Length.
    ''' </summary>
    Private _SelectedMasterRows() As Integer
    Private _aspectRatio As System.Drawing.SizeF
    Private _SeparatorHeight As Double
    Private _MaxThumbnailSize As Integer
    ''' <summary>
    ''' These Short fields hold -32768 to 32767, and assigning a larger Integer throws
    ''' OverflowException.
    ''' </summary>
    Private _ZoomLevel As Short
    Private _Transparancy As Short

#Region "GetFocused/SelectedInfo"
    ''' <summary>
    ''' Nothing until assigned. The ArrayList fields are untyped, so each item must be cast when
    ''' read.
    ''' </summary>
    Private _GetFocusedPageInfo As DataRow
    Private _GetFocusedDocInfo As DataRow
    Private _GetSelectedPageInfo As ArrayList
    Private _GetSelectedDocInfo As ArrayList

#End Region
    Private _UserControlMode As ControlMode
    Private _CurrentPagePosition As Int16
    Private _ReadOnly As Boolean
    Private _MasterRowVisibility As Boolean
    ''' <summary>
    ''' This field is separate from the inherited SuspendLayout method. Me.SuspendLayout in
    ''' InitializeComponent calls the method and does not touch this flag.
    ''' </summary>
    Private _SuspendLayout As Boolean
    Private DontCallChange As Boolean
    Private CALLindex As Boolean

    ''' <summary>
    ''' Each property here only stores or returns its backing field. There is no validation and no
    ''' null check, and nothing re-reads the DataSet when a value changes.
    ''' </summary>
    Public Property ScanDocFolderName() As String
        Get
            Return _ScanDocFolderName
        End Get
        Set(ByVal value As String)
            _ScanDocFolderName = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a table name to Nothing, or to a name absent from the DataSet, is accepted here
    ''' without error.
    ''' </summary>
    Public Property MasterTableName() As String
        Get
            Return _MasterTableName
        End Get
        Set(ByVal value As String)
            _MasterTableName = value
        End Set
    End Property

    Public Property ChildTableName() As String
        Get
            Return _ChildTableName
        End Get
        Set(ByVal value As String)
            _ChildTableName = value
        End Set
    End Property

    Public Property InfoFieldName() As String
        Get
            Return _InfoFieldName
        End Get
        Set(ByVal value As String)
            _InfoFieldName = value
        End Set
    End Property

    Public Property MasterTablePKName() As String
        Get
            Return _MasterTablePKName
        End Get
        Set(ByVal value As String)
            _MasterTablePKName = value
        End Set
    End Property

    Public Property ChildTablePKName() As String
        Get
            Return _ChildTablePKName
        End Get
        Set(ByVal value As String)
            _ChildTablePKName = value
        End Set
    End Property

End Class
