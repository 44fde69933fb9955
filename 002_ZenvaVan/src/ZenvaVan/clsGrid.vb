' Configures and fills an explorer-style file grid built on DevExpress controls, as part of a
' larger class. GridSetting sets up the GridView's look and behaviour only when thumbnail mode is
' off, and it enables drag-and-drop on the grid control in both modes. FillSearch binds a
' DataTable to the grid and records both the table and the view on objMain. It then sets up the
' Icon and FLAGICON columns with repository editors and calls hideGridColumns and setGridColumns
' to finish the column layout. Both methods log any exception through WriteLog and show it in a
' message box only when show_error is set.
Imports DevExpress.Utils
Imports System.IO
Imports System.Data.OleDb
Imports DevExpress.XtraGrid
Imports System.Net.Mail
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.Office.Interop
Imports DevExpress.Skins
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel.TypeConverter
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports System.Data.Odbc
Imports DevExpress.LookAndFeel
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class clsGrid

#Region "Variable Declaration"
    Private WithEvents headerEdit As TextEdit
    Dim FixcolCount As Integer
    Private objaddthumbnail As addthumbnail
    Friend Currpage As Integer
    Private blnShowUPIcon As Boolean
    Friend Totpage As Integer
    Private intScrollFactor As Integer
    Private oGdPictureImaging As GdPicture.GdPictureImaging
    Private oGDPViewver As GdPicture.GdViewer
    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses in the class can bind to
    ''' their events.
    ''' </summary>
    Public WithEvents lvexplorer As LayoutView
    Private imgFlagList As System.Windows.Forms.ImageList
    Public WithEvents gvExplorer As GridView
    Friend WithEvents AdvBandedGridView1 As AdvBandedGridView
    Friend WithEvents childview As GridView
    Private blnShowProperty As Boolean
    Public WithEvents gdExplorer As GridControl
    Private focNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private HitPoint As Point
    Private hitInfo As GridHitInfo
    Private lvhitinfo As LayoutViewHitInfo
    Private Idx As Integer
    Private clsIcon As clsGetIcon
    Private strFileID As String
    Dim blncntrl As Boolean
    Dim blnDragOrSelect As Boolean
    Private blnMouseDown As Boolean
    Private blnEnterOnRename As Boolean
    Dim blnstart As Boolean
    Dim blnPage As Boolean
    Dim pic1 As RepositoryItemPictureEdit
    Dim pic As RepositoryItemPictureEdit
    Dim arrPropList As ArrayList
    Dim CurrentRow As Integer
    Dim ImgSize As Size
    Dim SizeConst As Size
    Dim blnEmptyClick As Boolean
    Private LayoutViewCard1 As LayoutViewCard
    Private t As Integer
    Private blntik As Boolean
    Private CALLindex As Boolean
#End Region
#Region "Grid Settings"

    ''' <summary>
    ''' GridSetting:Grid setting properties set here
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GridSetting()
        Try
            ' In thumbnail mode the GridView options are left untouched, and only AllowDrop below
            ' is applied.
            If Not (blnthumbnail) Then
                gvExplorer.OptionsView.ShowGroupPanel = False
                gvExplorer.OptionsView.ShowFilterPanel = False
                gvExplorer.OptionsView.ShowIndicator = False
                gvExplorer.OptionsView.ShowFooter = False
                gvExplorer.OptionsView.ShowHorzLines = False
                gvExplorer.OptionsView.ShowVertLines = False
                gvExplorer.FocusRectStyle = DrawFocusRectStyle.None
                gvExplorer.OptionsSelection.EnableAppearanceFocusedCell = False
                gvExplorer.OptionsSelection.EnableAppearanceHideSelection = True

                ' The even-row and odd-row appearances are switched separately by the alternateRow
                ' and colorOddrows flags, so either, both or neither can be shaded.
                gvExplorer.OptionsView.EnableAppearanceEvenRow = alternateRow
                gvExplorer.OptionsView.EnableAppearanceOddRow = colorOddrows
                gvExplorer.OptionsMenu.EnableColumnMenu = False
                gvExplorer.OptionsMenu.EnableFooterMenu = False
                gvExplorer.OptionsMenu.EnableGroupPanelMenu = True
                gvExplorer.Appearance.HideSelectionRow.Options.UseBackColor = True
                gvExplorer.Appearance.HideSelectionRow.Options.UseForeColor = True
                ' With auto width off, each column keeps its own width and the view scrolls
                ' horizontally instead of squeezing columns, which lets the fixed 50-pixel Icon
                ' width in FillSearch hold.
                gvExplorer.OptionsView.ColumnAutoWidth = False
                ' Users can select several rows at once, but because the view is not editable no
                ' cell opens an in-place editor.
                gvExplorer.OptionsSelection.MultiSelect = True
                gvExplorer.OptionsBehavior.Editable = False
                gvExplorer.OptionsCustomization.AllowFilter = True
                gvExplorer.OptionsCustomization.AllowGroup = True
                gvExplorer.Appearance.HideSelectionRow.Options.UseBackColor = True
                gvExplorer.Appearance.HideSelectionRow.BackColor = SystemColors.InactiveCaptionText
            End If
            ' This sits outside the If so the grid accepts drops in both list and thumbnail mode.
            gdExplorer.AllowDrop = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region
#Region "Fill Grid"

    Public Sub setHeight()

    End Sub

    ''' <summary>
    ''' Fill the Entered File
    ''' </summary>
    ''' <param name="dtTable">Data table to Fill</param>
    ''' <remarks></remarks>
    Public Sub FillSearch(ByRef dtTable As DataTable)
        Try
            ' The Icon, FLAGICON and Location columns must exist in the view after binding. If one
            ' is missing, the Columns indexer yields Nothing, and the resulting exception skips
            ' every later step of this method.
            gdExplorer.DataSource = dtTable
            objMain.ActiveTable = dtTable

            ' The shared icon editor is added to the grid's repository and then assigned as the
            ' Icon column's editor, so the column draws the image for each row's value.
            gdExplorer.RepositoryItems.Add(MainModule.iconCombo)
            gvExplorer.Columns("Icon").ColumnEdit = MainModule.iconCombo
            gvExplorer.Columns("Icon").VisibleIndex = 0
            gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False
            gvExplorer.Columns("Icon").OptionsColumn.AllowSize = False
            gvExplorer.Columns("Icon").OptionsColumn.ShowCaption = False
            gvExplorer.Columns("Icon").Width = 50
            gvExplorer.Columns("Icon").VisibleIndex = 0
            ' The flag editor is registered the same way before being attached to FLAGICON.
            ' Together with Icon at index 0, this puts the two image columns first, uncaptioned
            ' and not resizable.
            gdExplorer.RepositoryItems.Add(imgFlagRepo)

            gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
            gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
            gvExplorer.Columns("FLAGICON").VisibleIndex = 1


            objMain.gvActiveView = gvExplorer
            hideGridColumns("DV")
            ' Location is placed at index 3 only after hideGridColumns("DV") has run, and
            ' setGridColumns("") is the last layout step applied.
            gvExplorer.Columns("Location").VisibleIndex = 3


            setGridColumns("")



        Catch ex As Exception
            ' A failure here leaves the grid bound to dtTable with whatever column setup finished
            ' before the exception.
            WriteLog(ex.ToString)
            If (show_error) Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

#End Region

End Class
End Namespace
