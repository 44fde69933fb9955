' Fills and configures the explorer grid (gdExplorer with its view gvExplorer) for whichever
' source the user picks. GridSetting sets fixed view options once; FillSearch binds a search
' result table; FillGrid chooses a fill routine from the focused tree node's tags. Both fill paths
' end by setting the shared objMain state and then running setGridColumns and hideGridColumns, so
' column layout always follows the data just bound. Errors in these routines are written with
' WriteLog and shown in a message box only when Show_Error is set.
#Region "Imports"

Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Graphics
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing
Imports System.Collections
Imports System.Collections.Generic
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Nodes
Imports openserver.Melranex
Imports DevelopDotNet.Compression

#End Region

Namespace DranoLia
Partial Public Class clsGrid

#Region " Initialize Varialble "

    Friend Currpage As Integer
    Friend Totpage As Integer
    Private intScrollFactor As Integer
    Private imgFlag As RepositoryItemImageComboBox
    Private imgFlagList As ImageList
    Private WithEvents gvExplorer As GridView
    Private blnShowProperty As Boolean

    Private WithEvents gdExplorer As GridControl
    Private focNode As TreeListNode
    Private HitPoint As Point
    Private hitInfo As GridHitInfo
    Private Idx As Integer
    Private clsIcon As clsGetIcon
    Private strFileID As String
    Private blncntrl As Boolean
    Private blnDragOrSelect As Boolean
    Private blnMouseDown As Boolean
    Private blnEnterOnRename As Boolean
    Private blnstart As Boolean
    Private blnPage As Boolean
    Private pic1 As RepositoryItemPictureEdit
    Private pic As RepositoryItemPictureEdit
    Private arrPropList As ArrayList
    Private CurrentRow As Integer
    Private ImgSize As Size
    Private SizeConst As Size = New Size(90, 130)
    Private blnEmptyClick As Boolean
    Private t As Integer
    Private blntik As Boolean
#End Region

#Region "'Friend Component'"

    Friend WithEvents pnlThControl As System.Windows.Forms.Panel
    Friend WithEvents pnlWindow As System.Windows.Forms.Panel
    Friend WithEvents TrackTh As System.Windows.Forms.TrackBar
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents PnlRight As System.Windows.Forms.Panel
    Friend WithEvents cmdPlus As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdMinus As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdPrev As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdFirst As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdLast As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtPage As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblTotPage As System.Windows.Forms.Label

#End Region

#Region " 'Form Events' "

#End Region

#Region " 'TrackTh' "

#End Region

#Region " 'cmdNext' "

#End Region

#Region " 'cmdPrev' "

#End Region

#Region " 'cmdLast' "

#End Region

#Region " 'cmdFirst' "

#End Region

#Region "'Add Icons to ImageCombo box'"

    Private Sub fillIconCollection(ByVal i As Int16)
        Try
            ' The new item has an empty description and uses i + 1 as both its value and its image
            ' index, so i = 3 gives value 4 and image 4. IconArrayMain gets an empty entry at the
            ' same time, so the two lists grow together.
            iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i + 1, i + 1)})
            IconArrayMain.Add("")
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Set Grid Setting "

    Private Sub GridSetting()
        Try
            gvExplorer.OptionsView.ShowGroupPanel = False
            gvExplorer.OptionsView.ShowFilterPanel = False
            gvExplorer.OptionsView.ShowIndicator = False
            gvExplorer.OptionsView.ShowFooter = False

            gvExplorer.OptionsView.ShowHorzLines = False
            gvExplorer.OptionsView.ShowVertLines = False
            gvExplorer.FocusRectStyle = DrawFocusRectStyle.None
            gvExplorer.OptionsSelection.EnableAppearanceFocusedCell = False
            gvExplorer.OptionsSelection.EnableAppearanceHideSelection = True


            ' Alternating row colouring comes from the shared alternateRow and colorOddrows
            ' settings rather than being fixed here.
            gvExplorer.OptionsView.EnableAppearanceEvenRow = alternateRow
            gvExplorer.OptionsView.EnableAppearanceOddRow = colorOddrows

            'Remove One Options in the popup Meanu
            gvExplorer.OptionsMenu.EnableColumnMenu = False
            gvExplorer.OptionsMenu.EnableFooterMenu = False
            gvExplorer.OptionsMenu.EnableGroupPanelMenu = False
            gvExplorer.Appearance.HideSelectionRow.Options.UseBackColor = True
            gvExplorer.Appearance.HideSelectionRow.Options.UseForeColor = True

            ' With auto width off, columns keep the widths set in code, such as the 20-pixel Icon
            ' column in FillSearch.
            gvExplorer.OptionsView.ColumnAutoWidth = False
            ' Multi-select lets several files or folders be selected at once.
            gvExplorer.OptionsSelection.MultiSelect = True
            ' The view is read-only, so clicking a cell selects the row instead of opening an
            ' editor.
            gvExplorer.OptionsBehavior.Editable = False
            gvExplorer.OptionsCustomization.AllowColumnMoving = False
            gvExplorer.OptionsCustomization.AllowFilter = True
            gvExplorer.OptionsCustomization.AllowGroup = False
            gvExplorer.Appearance.HideSelectionRow.Options.UseBackColor = True
            gvExplorer.Appearance.HideSelectionRow.BackColor = System.Drawing.SystemColors.InactiveCaptionText
            ' Drop is enabled on the grid control itself, not on the view.
            gdExplorer.AllowDrop = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' The exception is always logged; the message box appears only when Show_Error is set.
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "FILL GRID IN SEARCH"

    ''' <summary>
    ''' The table is bound as-is and also stored in objMain.ActiveTable, so other code works on the
    ''' same instance the grid shows.
    ''' </summary>
    Public Sub FillSearch(ByRef dtTable As DataTable)
        Try
            gdExplorer.DataSource = dtTable
            objMain.ActiveTable = dtTable
            gdExplorer.RepositoryItems.Add(iconCombo)
            ' The setup below assumes the bound table has columns named Icon and FLAGICON. The
            ' Icon column is drawn with iconCombo and pinned first.
            gvExplorer.Columns("Icon").ColumnEdit = iconCombo
            gvExplorer.Columns("Icon").VisibleIndex = 0
            gvExplorer.Columns("Icon").OptionsColumn.ShowCaption = False
            gvExplorer.Columns("Icon").Width = 20

            ' FLAGICON is drawn with the imgFlag image combo in second place, and it has a fixed
            ' width and no caption.
            gdExplorer.RepositoryItems.Add(imgFlag)
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
            gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlag
            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False


            gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
            gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
            gvExplorer.Columns("FLAGICON").VisibleIndex = 1


            ' Publishing the view through objMain lets other parts of the main form act on the
            ' grid now showing.
            objMain.gvActiveView = gvExplorer
            setGridColumns()
            ' Search results always get the "DV" column visibility, which is the same tag FillGrid
            ' uses for the DV root.
            hideGridColumns("DV")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "FILL GRID WITH FILES AND FOLDERS COLLECTION"

    Public Sub FillGrid(ByVal node As TreeListNode)
        ' ''Gets Folder contains of iCDNode 
        Try
            ' The routine does nothing when the tree has no focused node. The focused node's tags
            ' choose the branch, but the fill routines get the node argument, and the two may
            ' differ.
            If objMain.trvExplorer.FocusedNode Is Nothing Then Exit Sub
            focNode = objMain.trvExplorer.FocusedNode()
            ' Only root tags "LC" and "DV" fill anything. Any other root tag skips straight to the
            ' shared column steps after the Select.
            Select Case focNode.RootNode.Tag
                Case "LC" ' Local Computer
                    Select Case focNode.Tag
                        Case "LC"
                            WaitCursor()
                            FillLocalComputer()
                            DefaultCursorProf()
                        Case "DT" ' Entire DeskTop
                            WaitCursor()
                            FillFolderLC(node)
                            DefaultCursorProf()
                        Case "MD"
                            WaitCursor()
                            FillFolderLC(node)
                            DefaultCursorProf()
                        Case "MC" ' MyComputer
                            WaitCursor()
                            ' Under "MC", a level-1 node calls FillMycomputer; deeper nodes are
                            ' listed as ordinary folders.
                            If node.Level = 1 Then
                                FillMycomputer()
                            Else
                                FillFolderLC(node)
                            End If
                            DefaultCursorProf()
                        Case "MN"
                            WaitCursor()
                            ' Both spellings of the entire-network path start network enumeration
                            ' from this node.
                            If node.Item("Path") = "Entire Network" OrElse node.Item("Path") = "EntireNetwork" Then
                                Dim clsEntireNetwork As New clsEntireNetwork(True)
                                Dim arrEntire As New ArrayList
                                arrEntire = clsEntireNetwork.EntireNetwork(node)
                                MyNetworkPlace(arrEntire, False)
                            Else
                                MyNetworkPlace(node.Item("Path").ToString(), node)
                            End If
                            DefaultCursorProf()
                        Case "MWN"
                            WaitCursor()
                            ' At level 4, the display texts in column 0 of the child nodes are
                            ' sent as computer names with False. At other levels, the list comes
                            ' from clsEntireNetwork and is sent with True.
                            If node.Level = 4 Then
                                Dim arrComputerName As New ArrayList
                                For Each Nod As TreeListNode In node.Nodes
                                    arrComputerName.Add(Nod.GetDisplayText(0))
                                Next
                                MyNetworkPlace(arrComputerName, False)
                            Else
                                Dim clsEntireNetwork As New clsEntireNetwork(True)
                                Dim arrEntire As New ArrayList
                                arrEntire = clsEntireNetwork.EntireNetwork(node)
                                MyNetworkPlace(arrEntire, True)
                            End If

                            DefaultCursorProf()
                    End Select
                    ' The caption and tag of the selected tab are set after the inner Select, so
                    ' they are updated for every LC node, even one whose tag matched no case.
                    objMain.tcMain.SelectedTabPage.Text = node.GetDisplayText("Folder")
                    objMain.tcMain.SelectedTabPage.Tag = node.Item("Path")
                Case "DV"
                    WaitCursor()
                    ' The DV root (level 0) gets FillDocsvault; any deeper node gets the contents
                    ' of that folder.
                    If focNode.Level = 0 Then
                        FillDocsvault()
                    Else
                        FillFoldersFiles(node)
                    End If
                    DefaultCursorProf()
                    objMain.tcMain.SelectedTabPage.Text = node.GetDisplayText("Folder")
                    objMain.tcMain.SelectedTabPage.Tag = node.Item("Path")
            End Select


            ' preNode records the last node shown, and the column steps below run for every root
            ' tag.
            preNode = node
            gvExplorer.Columns("Icon").OptionsColumn.ShowCaption = False
            gvExplorer.Columns("Icon").OptionsColumn.AllowSize = False
            setGridColumns()
            ' Column visibility is chosen by the root tag, so each source gets its own set of
            ' visible columns.
            hideGridColumns(CStr(focNode.RootNode.Tag))
            ' Date formatting runs last, after the columns have been set up and hidden.
            DateFormatColumn()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#End Region

End Class
End Namespace
