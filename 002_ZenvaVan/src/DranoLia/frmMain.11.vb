' Handles drag-and-drop onto the explorer tree and the grid's context-menu commands, for a tree
' whose roots are tagged "LC" (local folders) or "DV" (the repository side). A drop is sorted by
' its payload: a Windows file list, a dragged tree node, or the grid's selected rows. Each kind is
' checked against its target and then passed to clsFile.FileCutOrCopy followed by
' clsFile.FilePaste. Form-level flags (blnDragOrCopy, blnRightClick, blnFlagDragCopy,
' blnClickOnGrid, cutNode, strCutorCopy) and the focused tree node are set before FilePaste runs,
' so the order of those assignments matters. The collapse handlers store the focused node so that
' the tab page is refilled only when a collapse moves the focus.
#Region "Imports"
Imports System
Imports System.IO
Imports System.Data
Imports System.Linq
Imports System.Management
Imports System.ServiceProcess
Imports System.Timers
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Security
Imports System.Net.Mail
Imports DevExpress.UserSkins
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports OpenDialog
Imports DevelopDotNet.Compression
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.Helpers
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Customization
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Tile

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.ApplicationServices
Imports FirebirdSql.Data.FirebirdClient
Imports Openvault
Imports DVPFiles = DranoLia.vg_sharedLibrary.DVPFiles
Imports Microsoft.Win32
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Popup
Imports System.Text.Encoding
Imports Microsoft.Search.Interop
Imports System.Security.Principal
Imports vml = Microsoft.VisualBasic

#End Region

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declare Variables"

#End Region


#Region "Treelist tree event"

    ''' <summary>
    ''' Paste path for every drop on the tree. The source kind is taken from the root tag of the
    ''' dragged node or of the focused node. The target kind is taken from the root tag of the node
    ''' under the cursor. A drop that fails a check shows a message and exits early, and the Finally
    ''' block still resets the flags.
    ''' </summary>
    Private Sub trvExplorer_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvExplorer.DragDrop

        Try
            Application.DoEvents()
            ' Both flags stay set only while the drop runs. The Finally block clears them on every
            ' exit path, including the early Exit Sub calls below.
            blnRightClick = True
            blnDragOrCopy = True

            ' The drag effect picks copy or move as the starting mode. Some branches below force
            ' copy regardless of the effect.
            If e.Effect = DragDropEffects.Copy Then
                blnFlagDragCopy = True
            Else
                blnFlagDragCopy = False
            End If

            ' The drop point arrives in screen coordinates, so it is converted to tree-client
            ' coordinates before the hit test. Node.Node is the drop target used throughout this
            ' method.
            Dim Node = trvExplorer.CalcHitInfo(trvExplorer.PointToClient(New Point(e.X, e.Y)))

            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                'paste: file from windows
                Dim arrayCopyList As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
                ReDim clsFile.copyStr(arrayCopyList.Length) 'Asign length to copyitem array
                clsFile.copyStr = arrayCopyList

                ' In every branch, the target becomes the focused node before FilePaste is called.
                ' Keep that order when adding new branches.
                trvExplorer.FocusedNode = Node.Node
                clsFile.FilePaste()

            ElseIf e.Data.GetDataPresent(GetType(TreeListNode)) Then
                Dim dragNode As TreeListNode = CType(e.Data.GetData(GetType(TreeListNode)), TreeListNode)
                ' Dropping a node onto its own parent would leave it where it already is, so the
                ' drop is refused with the A58/A59 message.
                If dragNode.ParentNode Is Node.Node Then
                    XtraMessageBox.Show(Me, Message("A58") + dragNode.GetDisplayText(0) + Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    blnDragOrCopy = False
                    Exit Sub
                ElseIf IsSameOrInside(CStr(Node.Node.Item(1)), CStr(dragNode.Item(1))) Then
                    XtraMessageBox.Show(Me, Message("A58") + dragNode.GetDisplayText(0) + Message("A60"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    blnDragOrCopy = False
                    Exit Sub
                End If

                ' Four source/target combinations are handled: LC→LC, LC→DV, DV→LC and DV→DV. Any
                ' other root tag falls through without pasting.
                Select Case dragNode.RootNode.Tag
                    Case "LC"
                        Select Case Node.Node.RootNode.Tag
                            Case "LC"
                                ''paste: LC into LC
                                clsFile.FileCutOrCopy(dragNode)
                                ' A move is only kept when both paths share the same first two
                                ' characters and neither path is a UNC path. Example: dragging
                                ' "C:\a" onto "D:\b" fails StartsWith("D:") and becomes a copy,
                                ' and "\\srv\x" always copies. For a move, cutNode records the
                                ' dragged node's parent.
                                If Not dragNode("Path").ToString.StartsWith(Mid(Node.Node("Path"), 1, 2)) OrElse Mid(dragNode("Path"), 1, 2) = "\\" OrElse Mid(Node.Node("Path"), 1, 2) = "\\" Then
                                    blnFlagDragCopy = True
                                ElseIf Not blnFlagDragCopy Then
                                    cutNode = dragNode.ParentNode
                                End If
                                trvExplorer.FocusedNode = Node.Node
                                tcMain.Focus()

                                clsFile.FilePaste()
                                trvExplorer.Focus()


                            Case "DV"
                                ''paste: LC into Melranex
                                clsFile.FileCutOrCopy(dragNode)

                                trvExplorer.FocusedNode = Node.Node
                                tcMain.Focus()

                                clsFile.FilePaste()

                                trvExplorer.Focus()

                                ' Of the tree-node branches, only LC→DV refreshes the tree
                                ' explicitly after pasting.
                                RefreshTree(trvExplorer.FocusedNode)
                        End Select
                    Case "DV"
                        Select Case Node.Node.RootNode.Tag
                            Case "LC"
                                ''paste: Melranex into LC
                                clsFile.FileCutOrCopy(dragNode)
                                ' A drop from DV into LC is always a copy, whatever the drag
                                ' effect was.
                                blnFlagDragCopy = True
                                trvExplorer.FocusedNode = Node.Node
                                tcMain.Focus()

                                clsFile.FilePaste()

                                trvExplorer.Focus()

                            Case "DV"
                                ''paste: Melranex into Melranex
                                clsFile.FileCutOrCopy(dragNode)
                                ' A move within DV records the source parent in cutNode. A copy
                                ' leaves cutNode unchanged.
                                If Not blnFlagDragCopy Then
                                    cutNode = dragNode.ParentNode
                                End If
                                trvExplorer.FocusedNode = Node.Node
                                tcMain.Focus()

                                ' When FilePaste reports failure, focus returns to preNode instead
                                ' of staying on the drop target.
                                If Not clsFile.FilePaste() Then
                                    trvExplorer.SetFocusedNode(preNode)
                                End If
                                trvExplorer.Focus()
                        End Select
                End Select
            Else
                'paste to tree by grid
                Dim intIndex As Int16 = 0
                ' Grid rows are dragged here. Each selected row with a path is checked against the
                ' target, and a single offending row cancels the whole drop.
                Dim arrCurRowHandlers As Int32() = gvActiveView.GetSelectedRows()
                ''*check same path item
                For intIndex = 0 To arrCurRowHandlers.Length - 1
                    If gvActiveView.GetRowCellValue(arrCurRowHandlers(intIndex), gvActiveView.Columns("Path")) IsNot DBNull.Value Then
                        Dim strPath As String = gvActiveView.GetRowCellValue(arrCurRowHandlers(intIndex), gvActiveView.Columns("Path"))
                        If IsSameOrInside(CStr(Node.Node.Item(1)), strPath) Then
                            ' The message names the row differently per side: DV uses the grid's
                            ' Name column, and LC uses the file name taken from the path.
                            If Node.Node.RootNode.Tag = "DV" Then
                                XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(arrCurRowHandlers(intIndex), gvActiveView.Columns("Name")) & Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Else
                                XtraMessageBox.Show(Message("A58") + System.IO.Path.GetFileName(strPath) + Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            End If
                            blnDragOrCopy = False
                            Exit Sub
                        End If
                    End If
                Next

                ' For a grid drag, the source passed to FileCutOrCopy is the focused tree node,
                ' not a grid row.
                Dim dragNode As TreeListNode = trvExplorer.FocusedNode
                ' A drop back onto the focused node is refused. Only the first selected row picks
                ' the message. A path whose file name starts with "FL" (for example "fl01.x" →
                ' "FL"), or an existing local file, gets A97. "FD" or anything else gets A59.
                If dragNode Is Node.Node Then
                    Select Case UCase(Mid(System.IO.Path.GetFileName(gvActiveView.GetRowCellValue(arrCurRowHandlers(0), gvActiveView.Columns("Path"))), 1, 2))
                        Case "FL"
                            XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(arrCurRowHandlers(0), gvActiveView.Columns("Name")) & Message("A97"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                        Case "FD"
                            XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(arrCurRowHandlers(0), gvActiveView.Columns("Name")) & Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                        Case Else
                            If System.IO.File.Exists(gvActiveView.GetRowCellValue(arrCurRowHandlers(0), gvActiveView.Columns("Path"))) Then
                                XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(arrCurRowHandlers(0), gvActiveView.Columns("Name")) & Message("A97"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Else
                                XtraMessageBox.Show(Message("A58") & gvActiveView.GetRowCellValue(arrCurRowHandlers(0), gvActiveView.Columns("Name")) & Message("A59"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            End If
                    End Select
                    blnDragOrCopy = False
                    Exit Sub
                End If

                Select Case dragNode.RootNode.Tag
                    Case "DV"
                        Select Case Node.Node.RootNode.Tag
                            Case "DV"
                                'paste: Melranex to Melranex
                                clsFile.FileCutOrCopy(dragNode)
                                trvExplorer.FocusedNode = Node.Node
                                tcMain.Focus()
                                ' Every grid-drag branch clears blnClickOnGrid before FilePaste
                                ' runs.
                                blnClickOnGrid = False
                                If Not clsFile.FilePaste() Then
                                    trvExplorer.SetFocusedNode(preNode)
                                End If
                                trvExplorer.Focus()


                            Case "LC"
                                'paste: Melranex to local
                                clsFile.FileCutOrCopy(dragNode)
                                trvExplorer.FocusedNode = Node.Node
                                tcMain.Focus()
                                ' As with tree drags, a grid drag from DV into LC is always a
                                ' copy.
                                blnFlagDragCopy = True
                                blnClickOnGrid = False

                                clsFile.FilePaste()

                                trvExplorer.Focus()
                        End Select

                    Case "LC"
                        Select Case Node.Node.RootNode.Tag

                            Case "DV"
                                ''paste: Local to DV
                                clsFile.FileCutOrCopy(dragNode)
                                trvExplorer.FocusedNode = Node.Node
                                tcMain.Focus()

                                blnClickOnGrid = False
                                ' A grid drag from LC into DV is also forced to copy, after the
                                ' focus change and before the paste.
                                blnFlagDragCopy = True

                                If Not clsFile.FilePaste() Then
                                    trvExplorer.SetFocusedNode(preNode)
                                End If
                                trvExplorer.Focus()

                            Case "LC"
                                ''paste: Local to Local
                                clsFile.FileCutOrCopy(dragNode)

                                ' This is the same drive/UNC test as the tree branch. Here,
                                ' though, a move stores the focused node itself in cutNode rather
                                ' than its parent.
                                If Not dragNode("Path").ToString.StartsWith(Mid(Node.Node("Path"), 1, 2)) OrElse Mid(dragNode("Path"), 1, 2) = "\\" OrElse Mid(Node.Node("Path"), 1, 2) = "\\" Then
                                    blnFlagDragCopy = True
                                ElseIf Not blnFlagDragCopy Then
                                    cutNode = dragNode
                                End If
                                trvExplorer.FocusedNode = Node.Node
                                tcMain.Focus()

                                blnClickOnGrid = False
                                If Not clsFile.FilePaste() Then
                                    trvExplorer.SetFocusedNode(preNode)
                                End If
                                trvExplorer.Focus()
                        End Select
                End Select
            End If
        Catch ex As Exception
            ' Errors are always written to the log. They are shown to the user only when
            ' Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            blnDragOrCopy = False
            blnRightClick = False
            Application.DoEvents()
        End Try

    End Sub

    ' True when strTarget is strSource or lies inside it (case-insensitive; "\" or "/" after
    ' strSource), so "C:\Docs2" is not taken as inside "C:\Docs".
    Private Function IsSameOrInside(ByVal strTarget As String, ByVal strSource As String) As Boolean
        ' A null or empty source, or a null target, falls back to a plain case-insensitive
        ' substring test instead of the prefix logic below.
        If String.IsNullOrEmpty(strSource) OrElse strTarget Is Nothing Then
            Return InStr(strTarget, strSource, CompareMethod.Text) <> 0
        End If
        ' An exact case-insensitive match counts as the same folder. Example: "c:\docs" against
        ' "C:\Docs" returns True.
        If String.Compare(strTarget, strSource, True) = 0 Then Return True
        ' Trailing separators are trimmed, so "C:\Docs\" and "C:\Docs" both become the prefix
        ' "C:\Docs". A separator is then appended before the StartsWith test.
        Dim strPrefix As String = strSource.TrimEnd("\"c, "/"c)
        Return strTarget.StartsWith(strPrefix & "\", StringComparison.OrdinalIgnoreCase) OrElse strTarget.StartsWith(strPrefix & "/", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The first column is re-fitted to the visible nodes. The tab page is refilled only when the
    ''' focused node differs from the one stored in BeforeCollapse, which happens when a collapse
    ''' moves focus away from a hidden child.
    ''' </summary>
    Private Sub trvExplorer_AfterCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvExplorer.AfterCollapse

        Try
            trvExplorer.BestFitVisibleOnly = True
            trvExplorer.Columns(0).BestFit()
            ' Skipped while the form is hidden, so collapses made before it is shown do not fill
            ' the tab page.
            If Me.Visible Then
                If colNode IsNot trvExplorer.FocusedNode Then
                    FillTabPage()
                End If
            End If

        Catch expcol As Exception
            WriteLog(expcol.ToString)
            If Show_Error Then
                MsgBox(expcol.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Expanding only re-fits the first column. Unlike collapsing, it never changes the focused
    ''' node, so the tab page is left alone.
    ''' </summary>
    Private Sub trvExplorer_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvExplorer.AfterExpand

        Try
            trvExplorer.BestFitVisibleOnly = True
            trvExplorer.Columns(0).BestFit()

        Catch expcol As Exception
            WriteLog(expcol.ToString)
            If Show_Error Then
                MessageBox.Show(expcol.ToString)
            End If
        End Try

    End Sub

    Private Sub trvExplorer_BeforeCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles trvExplorer.BeforeCollapse

        Try
            ' This stores the focus for AfterCollapse to compare against.
            colNode = trvExplorer.FocusedNode

        Catch expstr As Exception
            WriteLog(expstr.ToString)
            If Show_Error Then
                MsgBox(expstr.ToString)
            End If
        End Try

    End Sub

#End Region

#Region "PopMenu Grid"

    ''' <summary>
    ''' Copies the selected grid rows into a DataTable and opens frmBurnToCD modally. LC rows carry
    ''' a Tag column and pass True. DV rows omit Tag and pass False.
    ''' </summary>
    Private Sub popBurnCDGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popBurnCDGrid.ItemClick
        Dim dtb As New DataTable
        Dim xfrmBurn As frmBurnToCD = Nothing
        Dim i As Int32
        ' This one three-slot buffer is reused for every DV row. Rows.Add copies the values into a
        ' new row, so reusing it does not change rows already added.
        Dim arrValues As Object() = New Object(2) {}

        Try
            If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then

                dtb.Columns.Add("Name")
                dtb.Columns.Add("Path")
                dtb.Columns.Add("Size")
                dtb.Columns.Add("Tag")

                Dim rowHandlers As Int32() = gvActiveView.GetSelectedRows()
                For i = 0 To rowHandlers.Length - 1
                    ' Rows whose ID is DBNull are left out of the table.
                    If gvActiveView.GetRowCellValue(rowHandlers(i), "ID") IsNot DBNull.Value Then
                        Dim row As DataRow = dtb.NewRow
                        row.Item("Name") = gvActiveView.GetRowCellValue(rowHandlers(i), "Name")
                        row.Item("Path") = gvActiveView.GetRowCellValue(rowHandlers(i), "Path")
                        row.Item("Size") = gvActiveView.GetRowCellValue(rowHandlers(i), "Size")
                        row.Item("Tag") = gvActiveView.GetRowCellValue(rowHandlers(i), "Tag")
                        dtb.Rows.Add(row)
                    End If
                Next
                xfrmBurn = New frmBurnToCD(dtb, True)
                xfrmBurn.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' explicitly here.
                xfrmBurn.Dispose()
            Else
                dtb.Columns.Add("Name")
                dtb.Columns.Add("Path")
                dtb.Columns.Add("Size")

                Dim rowHandlers As Int32() = gvActiveView.GetSelectedRows()
                Dim arrPaths(gvActiveView.SelectedRowsCount - 1) As String
                Dim strPath As String
                For i = 0 To rowHandlers.Length - 1
                    If gvActiveView.GetRowCellValue(rowHandlers(i), "ID") IsNot DBNull.Value Then
                        strPath = gvActiveView.GetRowCellValue(rowHandlers(i), gvActiveView.Columns(6))

                        arrValues(0) = gvActiveView.GetRowCellValue(rowHandlers(i), "Name")
                        arrValues(1) = gvActiveView.GetRowCellValue(rowHandlers(i), "Path")
                        arrValues(2) = gvActiveView.GetRowCellValue(rowHandlers(i), "Size")
                        dtb.Rows.Add(arrValues)
                    End If
                Next

                xfrmBurn = New frmBurnToCD(dtb, False)
                xfrmBurn.ShowDialog()
                xfrmBurn.Dispose()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            If xfrmBurn IsNot Nothing Then
                xfrmBurn = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The first FileOpen flag is False here and True in the "open with" handler below. A False
    ''' return shows the A64 message before the cursor is reset.
    ''' </summary>
    Private Sub popViewGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popViewGrid.ItemClick

        Try
            WaitCursor()

            If Not clsFile.FileOpen(False, False) Then
                XtraMessageBox.Show(Message("A64"), strDVTitle.ToString, MessageBoxButtons.OK)
            End If
            DefaultCursorProf()

        Catch expprop As Exception
            WriteLog(expprop.ToString)
            If Show_Error Then
                MsgBox(expprop.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' This is the same flow as viewing, but FileOpen gets True as its first argument.
    ''' </summary>
    Private Sub popOpenWithGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popOpenWithGrid.ItemClick

        Try
            WaitCursor()

            If Not clsFile.FileOpen(True, False) Then
                XtraMessageBox.Show(Message("A64"), strDVTitle.ToString, MessageBoxButtons.OK)
            End If
            DefaultCursorProf()

        Catch expprop As Exception
            WriteLog(expprop.ToString)
            If Show_Error Then
                MsgBox(expprop.ToString)
            End If
        End Try

    End Sub

    Private Sub popCheckInGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCheckInGrid.ItemClick

        Try
            ' The grid menu's check-in passes False, True and no extra object. The arguments are
            ' fixed for this entry point.
            clsFile.CheckIn(False, True, Nothing)

        Catch expprop As Exception
            WriteLog(expprop.ToString)
            If Show_Error Then
                MsgBox(expprop.ToString)
            End If
        End Try

    End Sub

    Private Sub popCheckOutGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCheckOutGrid.ItemClick

        Try
            ' Check-out is called with False, and then the normal cursor is restored.
            clsFile.CheckOut(False)
            DefaultCursorProf()

        Catch expprop As Exception
            WriteLog(expprop.ToString)
            If Show_Error Then
                MsgBox(expprop.ToString)
            End If
        End Try

    End Sub

    Private Sub popUndoCheckOutGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popUndoCheckOutGrid.ItemClick

        Try
            ' The undo is delegated entirely to clsFile, with no arguments from the grid.
            clsFile.UndoCheckOut()

        Catch expprop As Exception
            WriteLog(expprop.ToString)
            If Show_Error Then
                MsgBox(expprop.ToString)
            End If
        End Try

    End Sub


#Region "Popup Tree/Grid"

    ''' <summary>
    ''' blnDragOrCopy is cleared to mark a menu action rather than a drag. strCutorCopy is set
    ''' before FileCutOrCopy, and the focused tree node is passed even though the menu belongs to
    ''' the grid.
    ''' </summary>
    Private Sub popCutGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCutGrid.ItemClick

        Try
            blnDragOrCopy = False
            strCutorCopy = "Cut"

            clsFile.FileCutOrCopy(trvExplorer.FocusedNode)

        Catch expprop As Exception
            WriteLog(expprop.ToString)
            If Show_Error Then
                MsgBox(expprop.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' This mirrors the cut handler, only with strCutorCopy set to "Copy".
    ''' </summary>
    Private Sub popCopyGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCopyGrid.ItemClick

        Try
            blnDragOrCopy = False
            strCutorCopy = "Copy"

            clsFile.FileCutOrCopy(trvExplorer.FocusedNode)

        Catch expprop As Exception
            WriteLog(expprop.ToString)
            If Show_Error Then
                MsgBox(expprop.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The paste uses whatever the last cut or copy left in clsFile. This menu path does not set
    ''' the target; it pastes into whichever tree node is currently focused.
    ''' </summary>
    Private Sub popPasteGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPasteGrid.ItemClick

        Try
            Dim fileFuction As clsFile = New clsFile
            Call clsFile.FilePaste()

        Catch expprop As Exception
            WriteLog(expprop.ToString)
            If Show_Error Then
                MsgBox(expprop.ToString)
            End If
        End Try

    End Sub

#End Region

#End Region

End Class
End Namespace
