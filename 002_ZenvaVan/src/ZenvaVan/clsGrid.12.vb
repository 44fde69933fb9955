' Decides and carries out drag-and-drop onto the explorer grid, which shows either a layout
' (thumbnail) view or a grid view depending on blnthumbnail. The DragEnter/DragOver handler looks
' at the hovered row, the kind of data being dragged and the tree node focused in the main
' explorer tree. From these it sets e.Effect to None, Copy or Move, or hands the choice to
' TreetoGridEffect or OutsidetoGridEffect. The DragDrop handler reads that effect back to pick
' copy or move, stages the source through FileCutOrCopy or copyStr, focuses the target row and
' calls FilePaste. The shared flags blnDragOrCopy, blnFlagDragCopy and blnClickOnGrid carry the
' drop state into those calls.
#Region " Imports "
Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Columns
Imports System.Drawing

#End Region
Namespace ZenvaVan
Partial Public Class clsGrid

#Region "Form Controls"

#End Region

#Region "Grid Drag/Copy Event Handler"

    ''' <summary>
    ''' Handles both DragEnter and DragOver, so the effect is worked out again each time the pointer
    ''' moves to another row. Each path either sets e.Effect and exits, or delegates to a helper
    ''' that sets it. Three kinds of data are told apart: a TreeListNode from a tree list, a file
    ''' drop from outside the application, and anything else, which is treated as rows dragged
    ''' within this grid.
    ''' </summary>
    Public Sub gdExplorer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles gdExplorer.DragEnter, gdExplorer.DragOver

        Dim dragTreeNode As TreeListNode
        Dim cutTreeNode As TreeListNode
        Dim gvInfo As GridHitInfo
        Dim lvInfo As LayoutViewHitInfo
        Dim strPath As String
        Dim strFileName As String

        Dim strTag As String
        Try

            ' On tabs tagged "<Search>" the handler returns before touching e.Effect, so no effect
            ' is chosen here.
            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then Exit Sub

            ' Only the hit info for the active view is computed; the other variable stays Nothing,
            ' so every later branch has to pick the view by the same blnthumbnail test.
            If blnthumbnail Then
                lvInfo = lvexplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            Else
                gvInfo = gvExplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            End If

            ' Hovering a row whose Path is DBNull refuses the drop before the dragged data is
            ' examined at all.
            If Not blnthumbnail Then

                'Set Drag Drop Effect None at Child Level
                If gvExplorer.GetRowCellValue(gvInfo.RowHandle, gvExplorer.Columns.Item("Path")) Is DBNull.Value Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
            Else
                If lvexplorer.GetRowCellValue(lvInfo.RowHandle, lvexplorer.Columns("Path")) Is DBNull.Value Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
            End If

            ' Tree-list node branch: the dragged node's tag and level decide whether the drop is
            ' refused outright or passed to TreetoGridEffect.
            If (e.Data.GetDataPresent(GetType(TreeListNode))) Then

                dragTreeNode = e.Data.GetData(GetType(TreeListNode))

                If Not dragTreeNode Is Nothing Then
                    ' Any node whose root is tagged "WF" is refused, whatever its own tag or
                    ' level.
                    If dragTreeNode.RootNode.Tag = "WF" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                End If

                ' cutTreeNode is the folder node currently focused in the explorer tree. A dragged
                ' node with the same Path as that node is refused, so a folder cannot be dropped
                ' onto its own listing.
                cutTreeNode = objMain.trvExplorer.FocusedNode

                If dragTreeNode("Path") = cutTreeNode("Path") Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If

                ' Tree tags are compared by their first two characters, upper-cased, except the
                ' three-letter "MWN" prefix. "mnx" and "MN" both take the "MN" branch below.
                strTag = UCase(Mid(dragTreeNode.Tag, 1, 2))
                If UCase(Mid(dragTreeNode.Tag, 1, 3)) = "MWN" Then strTag = "MWN"

                ' Tags "LC", "DV", "MWN" and "DR" are always refused. Other tags are accepted only
                ' at certain levels, and each accepted case passes the active view and hovered row
                ' handle to TreetoGridEffect, which sets the final effect.
                Select Case strTag
                    Case "LC", "DV", "MWN", "DR"
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ' Example: an "MN" node at level 1 is refused. At level 2 with Folder "Entire
                    ' Network" it is refused, while any other level 2 Folder goes to
                    ' TreetoGridEffect.
                    Case "MN"
                        If dragTreeNode.Level = 1 Then                   ' Will not Handle At First Level
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        ElseIf dragTreeNode.Level = 2 Then                   ' Case Qualifier At Second Level
                            If dragTreeNode("Folder") = "Computers Near Me" Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            ElseIf dragTreeNode("Folder") = "Entire Network" Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Else
                                If blnthumbnail Then
                                    Call TreetoGridEffect(dragTreeNode, lvexplorer, lvInfo.RowHandle, cutTreeNode, e)
                                Else
                                    Call TreetoGridEffect(dragTreeNode, gvExplorer, gvInfo.RowHandle, cutTreeNode, e)
                                End If
                                Exit Sub
                            End If
                        Else
                            If dragTreeNode.Level = 3 Then
                                ' At level 3 only children of "Computers Near Me" are refused.
                                If dragTreeNode.ParentNode("Folder") = "Computers Near Me" Then
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Else
                                    If blnthumbnail Then
                                        Call TreetoGridEffect(dragTreeNode, lvexplorer, lvInfo.RowHandle, cutTreeNode, e)
                                    Else
                                        Call TreetoGridEffect(dragTreeNode, gvExplorer, gvInfo.RowHandle, cutTreeNode, e)
                                    End If
                                    Exit Sub
                                End If
                            ElseIf dragTreeNode.ParentNode.Tag = "MWN" Then
                                ' Below level 3 a node is refused only when its direct parent is
                                ' tagged "MWN"; otherwise it is handed on as well.
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Else
                                If blnthumbnail Then
                                    Call TreetoGridEffect(dragTreeNode, lvexplorer, lvInfo.RowHandle, cutTreeNode, e)
                                Else
                                    Call TreetoGridEffect(dragTreeNode, gvExplorer, gvInfo.RowHandle, cutTreeNode, e)
                                End If
                                Exit Sub
                            End If
                        End If
                    ' "DT" and "MD" nodes are accepted at every level except 1.
                    Case "DT", "MD"
                        If dragTreeNode.Level = 1 Then                       ' Will not Handle At First Level
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else
                            If blnthumbnail Then
                                Call TreetoGridEffect(dragTreeNode, lvexplorer, lvInfo.RowHandle, cutTreeNode, e)
                            Else
                                Call TreetoGridEffect(dragTreeNode, gvExplorer, gvInfo.RowHandle, cutTreeNode, e)
                            End If
                            Exit Sub
                        End If
                    ' "MC" nodes need level 3 or deeper, so both of the top two levels are
                    ' refused.
                    Case "MC"
                        If dragTreeNode.Level = 1 OrElse dragTreeNode.Level = 2 Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else
                            If blnthumbnail Then
                                Call TreetoGridEffect(dragTreeNode, lvexplorer, lvInfo.RowHandle, cutTreeNode, e)
                            Else
                                Call TreetoGridEffect(dragTreeNode, gvExplorer, gvInfo.RowHandle, cutTreeNode, e)
                            End If
                            Exit Sub
                        End If
                    ' Tags not listed above always go to TreetoGridEffect without a level check.
                    Case Else
                        If blnthumbnail Then
                            Call TreetoGridEffect(dragTreeNode, lvexplorer, lvInfo.RowHandle, cutTreeNode, e)
                        Else
                            Call TreetoGridEffect(dragTreeNode, gvExplorer, gvInfo.RowHandle, cutTreeNode, e)
                        End If
                        Exit Sub
                End Select

            ElseIf (e.Data.GetDataPresent(DataFormats.FileDrop)) Then

                ' For files dropped from outside the application, OutsidetoGridEffect decides the
                ' effect from the hovered row and the current folder node.
                cutTreeNode = objMain.trvExplorer.FocusedNode

                If blnthumbnail Then
                    Call OutsidetoGridEffect(lvexplorer, lvInfo.RowHandle, cutTreeNode, e)
                Else
                    Call OutsidetoGridEffect(gvExplorer, gvInfo.RowHandle, cutTreeNode, e)
                End If
                Exit Sub

            Else
                ' In-grid drag: the focused row is selected so that it counts as the dragged
                ' source in the checks below.
                If blnthumbnail Then
                    lvexplorer.SelectRow(lvexplorer.FocusedRowHandle)
                Else
                    gvExplorer.SelectRow(gvExplorer.FocusedRowHandle)
                End If

                cutTreeNode = objMain.trvExplorer.FocusedNode

                ' This matches the folder node's whole Tag, unlike the two-character prefix match
                ' used for dragged nodes above.
                Select Case cutTreeNode.Tag
                    Case "LC", "DV", "MWN"                                             ' Case Library and Drive
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    Case "MC"
                        If cutTreeNode.Level = 1 Then                                ' Will Not Handle First Level
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else
                            ' GoTo jumps into the Case Else block at CopyLogic, so "MC" and "MN"
                            ' folders that pass their level rule go through the same row checks as
                            ' every other folder.
                            GoTo CopyLogic
                        End If
                    Case "MN"
                        If cutTreeNode.Level = 2 Then                                ' Will Not Handle Qualifier Level
                            If cutTreeNode("Folder") = "Computers Near Me" Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Else
                                GoTo CopyLogic
                            End If
                        Else
                            GoTo CopyLogic
                        End If
                    Case Else
' Reached both by falling into Case Else and by the GoTo statements above.
CopyLogic:

                        Dim isSelected As Boolean
                        If blnthumbnail Then

                            ' Hovering over the dragged row itself (the focused row) refuses the
                            ' drop, so a row cannot be moved onto itself.
                            isSelected = CBool(lvexplorer.FocusedRowHandle = lvInfo.RowHandle)
                            If isSelected Then                                  ' DragLeve1 is the object which Drag
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Else
                                ' Selected Node

                                If Not lvexplorer.GetRowCellValue(lvexplorer.FocusedRowHandle, lvexplorer.Columns.Item("Path")) Is DBNull.Value Then
                                    ' The last segment of the dragged row's Path is compared with
                                    ' fixed network entry names. At folder level 1 the two top
                                    ' network entries cannot be dragged, and at level 2 the named
                                    ' network entry cannot be dragged.
                                    strFileName = CStr(lvexplorer.GetRowCellValue(lvexplorer.FocusedRowHandle, lvexplorer.Columns.Item("Path")))
                                    strPath = Path.GetFileName(strFileName)
                                    If cutTreeNode.Level = 1 Then
                                        If strPath = "Computers Near Me" OrElse
                                                strPath = "Entire Network" Then
                                            e.Effect = DragDropEffects.None
                                            Exit Sub
                                        End If
                                    End If
                                    If cutTreeNode.Level = 2 Then

                                        If strPath = "Microsoft Windows Network" Then
                                            e.Effect = DragDropEffects.None
                                            Exit Sub
                                        End If
                                    End If

                                    'Selected Node
                                    If Not (lvInfo.RowHandle < 0 OrElse lvexplorer.GetRowCellValue(lvInfo.RowHandle, lvexplorer.Columns.Item("Tag")) = "c" OrElse (lvInfo.RowHandle = 0 AndAlso lvexplorer.GetRowCellValue(lvInfo.RowHandle, lvexplorer.Columns.Item("Path")) Is DBNull.Value)) Then

                                        ' The effect depends on the tag of the current folder's
                                        ' root. A root other than "LC" or "DV" matches no Case, so
                                        ' e.Effect is left unset.
                                        Select Case cutTreeNode.RootNode.Tag
                                            Case ("LC")  ' Acquiring Tree
                                                ' Under an "LC" root, when the folder itself is an
                                                ' "MN" node at level 1, the target row's name is
                                                ' checked as well, and the two network entries
                                                ' cannot be targets. And evaluates both operands
                                                ' here.
                                                If cutTreeNode.Tag = "MN" And cutTreeNode.Level = 1 Then
                                                    strFileName = CStr(lvexplorer.GetRowCellValue(lvInfo.RowHandle, lvexplorer.Columns.Item("Path")))
                                                    strPath = Path.GetFileName(strFileName)
                                                    If strPath = "Entire Network" OrElse
                                                       strPath = "Computers Near Me" Then
                                                        e.Effect = DragDropEffects.None
                                                        Exit Sub
                                                    Else
                                                        ' KeyState 9 means the left mouse button (1) plus
                                                        ' Ctrl (8), which gives Copy. Only that exact value
                                                        ' copies: a plain drag (1) or Ctrl+Shift (13) gives
                                                        ' Move.
                                                        If e.KeyState = 9 Then

                                                            e.Effect = DragDropEffects.Copy
                                                            Exit Sub
                                                        Else

                                                            e.Effect = DragDropEffects.Move
                                                            Exit Sub

                                                        End If
                                                    End If
                                                Else
                                                    If e.KeyState = 9 Then

                                                        e.Effect = DragDropEffects.Copy
                                                        Exit Sub
                                                    Else

                                                        e.Effect = DragDropEffects.Move
                                                        Exit Sub

                                                    End If
                                                End If
                                            Case ("DV")  ' MelraNex Tree

                                                ' Under a "DV" root there is no name check; the only
                                                ' choice is Copy for Ctrl plus left button and Move
                                                ' for everything else.
                                                If e.KeyState = 9 Then

                                                    e.Effect = DragDropEffects.Copy
                                                    Exit Sub
                                                Else
                                                    e.Effect = DragDropEffects.Move
                                                    Exit Sub
                                                End If


                                        End Select
                                    Else
                                        e.Effect = DragDropEffects.None
                                        Exit Sub
                                    End If
                                Else
                                    ' A dragged row with no Path cannot be the source of an
                                    ' in-grid move or copy.
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' The grid-view path repeats the layout-view checks one for one
                            ' against gvExplorer and gvInfo, so any change to one copy needs the
                            ' same change in the other.
                            isSelected = CBool(gvExplorer.FocusedRowHandle = gvInfo.RowHandle)
                            If isSelected Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If

                            ' Same source-row checks as in the thumbnail path: a Path is required,
                            ' and the network entries are refused at folder levels 1 and 2.
                            If Not gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns.Item("Path")) Is DBNull.Value Then

                                strFileName = CStr(gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns.Item("Path")))
                                strPath = Path.GetFileName(strFileName)
                                If cutTreeNode.Level = 1 Then
                                    If strPath = "Computers Near Me" OrElse
                                            strPath = "Entire Network" Then
                                        e.Effect = DragDropEffects.None
                                        Exit Sub
                                    End If
                                End If
                                If cutTreeNode.Level = 2 Then

                                    If strPath = "Microsoft Windows Network" Then
                                        e.Effect = DragDropEffects.None
                                        Exit Sub
                                    End If
                                End If

                                'Selected Node
                                If Not (gvInfo.RowHandle < 0 OrElse gvExplorer.GetRowCellValue(gvInfo.RowHandle, gvExplorer.Columns.Item("Tag")) = "c" OrElse (gvInfo.RowHandle = 0 AndAlso gvExplorer.GetRowCellValue(gvInfo.RowHandle, gvExplorer.Columns.Item("Path")) Is DBNull.Value)) Then

                                    Select Case cutTreeNode.RootNode.Tag
                                        Case ("LC")  ' Acquiring Tree
                                            ' Under an "LC" root at an "MN" level 1 folder, the
                                            ' hovered row's name must not be one of the two
                                            ' network entries.
                                            If cutTreeNode.Tag = "MN" And cutTreeNode.Level = 1 Then
                                                strFileName = CStr(gvExplorer.GetRowCellValue(gvInfo.RowHandle, gvExplorer.Columns.Item("Path")))
                                                strPath = Path.GetFileName(strFileName)
                                                If strPath = "Entire Network" OrElse
                                                   strPath = "Computers Near Me" Then
                                                    e.Effect = DragDropEffects.None
                                                    Exit Sub
                                                Else
                                                    If e.KeyState = 9 Then

                                                        e.Effect = DragDropEffects.Copy
                                                        Exit Sub
                                                    Else

                                                        e.Effect = DragDropEffects.Move
                                                        Exit Sub

                                                    End If
                                                End If
                                            Else
                                                If e.KeyState = 9 Then

                                                    e.Effect = DragDropEffects.Copy
                                                    Exit Sub
                                                Else

                                                    e.Effect = DragDropEffects.Move
                                                    Exit Sub

                                                End If
                                            End If
                                        Case ("DV")  ' MelraNex Tree

                                            If e.KeyState = 9 Then

                                                e.Effect = DragDropEffects.Copy
                                                Exit Sub
                                            Else
                                                e.Effect = DragDropEffects.Move
                                                Exit Sub
                                            End If


                                    End Select
                                Else
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                End If
                            Else
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If
                        End If

                End Select
            End If
            ' Reached when a branch finishes without setting an effect, for example when the
            ' folder's root tag matches neither "LC" nor "DV".
            Exit Sub
        Catch ex As Exception
            ' Errors are written to the log and shown in a message box only when show_error is
            ' set. The event still returns normally.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Carries out the drop that the DragOver handler allowed. e.Effect here is the effect last set
    ''' during DragOver, so copy or move follows the keys held at that moment.
    ''' </summary>
    Public Sub gdExplorer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles gdExplorer.DragDrop

        Try
            ' blnDragOrCopy stays True while the paste runs. The Finally block resets it on every
            ' exit, including the early Exit Sub paths and errors.
            blnDragOrCopy = True

            Dim dragTreeNode As TreeListNode
            Dim cutTreeNode As TreeListNode
            Dim gvInfo As GridHitInfo
            Dim lvInfo As LayoutViewHitInfo
            Dim strFiles() As String
            Dim RowIndex() As Integer

            ' blnFlagDragCopy records whether this drop is a copy. Anything other than Copy counts
            ' as a move and needs confirmation below.
            If e.Effect = DragDropEffects.Copy Then
                blnFlagDragCopy = True
            Else
                blnFlagDragCopy = False
            End If

            If blnthumbnail Then
                lvInfo = lvexplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            Else
                gvInfo = gvExplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            End If

            If (e.Data.GetDataPresent(GetType(TreeListNode))) Then

                dragTreeNode = e.Data.GetData(GetType(TreeListNode))
                cutTreeNode = objMain.trvExplorer.FocusedNode

                ' A tree node dropped onto a row tagged "b" (positive handle) whose Path equals
                ' the node's own Path shows the A58/A59 information message and stops. The same
                ' happens when the drop lands in the folder that is already the node's parent.
                If Not blnthumbnail AndAlso gvInfo.RowHandle > 0 AndAlso CBool(gvExplorer.GetRowCellValue(gvInfo.RowHandle, "Tag") = "b") Then
                    If dragTreeNode("Path") = gvExplorer.GetRowCellValue(gvInfo.RowHandle, "Path") Then
                        XtraMessageBox.Show(objMain, Message("A58") & dragTreeNode.GetDisplayText(0) & Message("A59"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnDragOrCopy = False
                        Exit Sub
                    End If
                ElseIf blnthumbnail AndAlso lvInfo.RowHandle > 0 AndAlso CBool(lvexplorer.GetRowCellValue(lvInfo.RowHandle, "Tag") = "b") Then

                    If dragTreeNode("Path") = lvexplorer.GetRowCellValue(lvInfo.RowHandle, "Path") Then
                        XtraMessageBox.Show(objMain, Message("A58") & dragTreeNode.GetDisplayText(0) & Message("A59"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnDragOrCopy = False
                        Exit Sub
                    End If
                ElseIf (dragTreeNode.ParentNode Is cutTreeNode) Then
                    XtraMessageBox.Show(objMain, Message("A58") & dragTreeNode.GetDisplayText(0) & Message("A59"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnDragOrCopy = False
                    Exit Sub
                End If

                ' Only nodes from "DV" or "LC" roots dropped into a folder under a "DV" or "LC"
                ' root are pasted. Any other pairing falls through and nothing happens.
                Select Case dragTreeNode.RootNode.Tag
                    Case ("DV"), ("LC")  ' StandAlone Tree
                        Select Case cutTreeNode.RootNode.Tag
                            Case ("DV"), ("LC")  ' StandAlone Tree
                                If Not blnFlagDragCopy Then
                                    ' A move first asks for confirmation with message A331.
                                    ' Answering No exits before anything is staged, and Finally
                                    ' still clears blnDragOrCopy.
                                    If XtraMessageBox.Show(Message("A331"), CStr(strDVTitleClient), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
                                End If

                                ' The dragged node is staged with FileCutOrCopy. The hovered row
                                ' is then focused, and blnClickOnGrid records whether it is a real
                                ' item before FilePaste runs.
                                Call FileCutOrCopy(dragTreeNode, False)

                                If blnthumbnail Then
                                    lvexplorer.FocusedRowHandle = lvInfo.RowHandle
                                    ' blnClickOnGrid is False when there is no row (negative
                                    ' handle) or the row is tagged "c", and True for any other
                                    ' row.
                                    If lvInfo.RowHandle < 0 OrElse CBool(lvexplorer.GetRowCellValue(lvInfo.RowHandle, "Tag") = "c") Then
                                        blnClickOnGrid = False
                                    Else
                                        blnClickOnGrid = True
                                    End If
                                Else
                                    gvExplorer.FocusedRowHandle = gvInfo.RowHandle
                                    If gvInfo.RowHandle < 0 OrElse CBool(gvExplorer.GetRowCellValue(gvInfo.RowHandle, "Tag") = "c") Then
                                        blnClickOnGrid = False
                                    Else
                                        blnClickOnGrid = True
                                    End If
                                End If
                                Call FilePaste()
                        End Select
                End Select
                Exit Sub
            ElseIf (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
                ' The dropped file paths are stored in copyStr. No confirmation is asked for
                ' outside files, whichever effect was chosen.
                strFiles = e.Data.GetData(DataFormats.FileDrop)
                ReDim copyStr(strFiles.Length)
                copyStr = strFiles

                ' Focusing the hovered row and setting blnClickOnGrid follows the same rules as in
                ' the tree-node branch, before FilePaste is called.
                If blnthumbnail Then
                    lvexplorer.FocusedRowHandle = lvInfo.RowHandle
                    If lvInfo.RowHandle < 0 OrElse CBool(lvexplorer.GetRowCellValue(lvInfo.RowHandle, "Tag") = "c") Then
                        blnClickOnGrid = False
                    Else
                        blnClickOnGrid = True
                    End If
                Else
                    gvExplorer.FocusedRowHandle = gvInfo.RowHandle
                    If gvInfo.RowHandle < 0 OrElse CBool(gvExplorer.GetRowCellValue(gvInfo.RowHandle, "Tag") = "c") Then
                        blnClickOnGrid = False
                    Else
                        blnClickOnGrid = True
                    End If
                End If

                Call FilePaste()

                Exit Sub
            Else
                ' In-grid drag: the current folder node is stored in cutNode and passed to
                ' FileCutOrCopy as the source.
                cutTreeNode = objMain.trvExplorer.FocusedNode
                cutNode = cutTreeNode
                RowIndex = gvExplorer.GetSelectedRows()

                Select Case cutTreeNode.RootNode.Tag
                    Case ("LC"), ("DV")
                        ' As with tree nodes, a move needs a Yes to message A331 before anything
                        ' is staged.
                        If Not blnFlagDragCopy Then
                            If XtraMessageBox.Show(Message("A331"), CStr(strDVTitleClient), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                        End If

                        Call FileCutOrCopy(cutTreeNode, False)

                        ' The hovered row is focused before FilePaste runs. A folder whose root is
                        ' neither "LC" nor "DV" skips all of this.
                        If blnthumbnail Then
                            lvexplorer.FocusedRowHandle = lvInfo.RowHandle
                        Else
                            gvExplorer.FocusedRowHandle = gvInfo.RowHandle
                        End If
                        Call FilePaste()

                End Select
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Clears the flag set at the start of the drop on every exit path.
            blnDragOrCopy = False
        End Try

    End Sub


#End Region

End Class
End Namespace
