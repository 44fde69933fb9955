' Decides the drag-and-drop effect shown over the explorer grid, choosing None, Copy or Move. The
' choice depends on what is being dragged, the row under the pointer and the node focused in the
' explorer tree. The grid's DragEnter and DragOver handler, which also serves the window panel,
' finds the hit row and sorts the dragged data. Tree nodes go to TreetoGridEffect, dropped files
' go to OutsidetoGridEffect, and anything else is treated inline as a drag of the grid's own rows.
' Every branch keys off string tags on tree nodes and off Path, Name, Folder and Tag cell values.
' Each method writes exceptions to the log and shows them only when Show_Error is set.
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports OpenDialog.DVFolder
Imports System.Data
Imports FirebirdSql.Data.FirebirdClient
Imports System.Net.Mail
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports DevelopDotNet.Compression


Namespace DranoLia
Partial Public Class clsGrid


    ''' <summary>
    ''' Sets the effect for files dropped from outside the application, using only the focused tree
    ''' node's tag and level plus the hit row. A rowHandle below zero means no data row is under the
    ''' pointer. KeyState 9 is the left mouse button (1) plus Ctrl (8), which turns a move into a
    ''' copy here and in the methods below.
    ''' </summary>
    Public Sub OutsidetoGridEffect(ByVal gvGridView As GridView, ByVal rowHandle As Integer, ByVal focNode As TreeListNode, ByRef e As DragEventArgs)
        Try
            Select Case focNode.Tag
                Case "LC"
                    If rowHandle < 0 Then
                        e.Effect = DragDropEffects.None
                        Return
                    End If

                    ' Under an LC node a drop is accepted only onto the row whose Path is exactly
                    ' the user's Documents or Desktop folder. Every other row gets None.
                    If gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path")) = (System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) OrElse gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path")) = (System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)) Then
                        If e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                ' DT and MD accept drops anywhere, including empty grid space, so no row check is
                ' made.
                Case "DT", "MD"

                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy

                    Else
                        e.Effect = DragDropEffects.Move
                    End If


                Case "MC"
                    ' Only at level 1 of an MC branch is a target row required. Deeper MC nodes
                    ' also accept drops on empty space.
                    If focNode.Level = 1 Then
                        If rowHandle < 0 Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    End If

                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move

                    End If

                Case "MWN"
                    e.Effect = DragDropEffects.None
                Case "MN"
                    Dim s As String

                    ' The target row's Name is used at level 1 to refuse drops onto the Computers
                    ' Near Me and Entire Network entries.
                    s = gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Name"))

                    If focNode.Level = 1 Then
                        If s = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Return

                        ElseIf s = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    End If
                    If focNode.Level = 1 AndAlso rowHandle < 0 Then
                        e.Effect = DragDropEffects.None
                        Return

                    End If

                    ' At level 2 the focused folder itself is tested, so while either special
                    ' entry's contents are shown, every drop is refused.
                    If focNode.Level = 2 Then
                        If focNode("Folder") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Return
                        ElseIf focNode("Folder") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    End If
                    If focNode.Level = 2 AndAlso rowHandle < 0 Then
                        e.Effect = DragDropEffects.None
                        Return
                    End If

                    ' Folders under "Computers Near Me", "Entire Network" or an MWN node need a target
                    ' row.
                    If focNode.ParentNode("Folder") = "Computers Near Me" Then
                        If rowHandle < 0 Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    ElseIf focNode.ParentNode("Folder") = "Entire Network" Then
                        If rowHandle < 0 Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If

                    ElseIf focNode.ParentNode.Tag = "MWN" Then
                        If rowHandle < 0 Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    End If

                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                ' DV needs a target row and always copies, whatever keys are held.
                Case "DV"
                    If rowHandle < 0 Then
                        e.Effect = DragDropEffects.None
                    Else
                        e.Effect = DragDropEffects.Copy
                    End If
                Case Else
                    ' Any other tag copies, with or without a row.
                    e.Effect = DragDropEffects.Copy
            End Select
        Catch ex As Exception
            ' On an exception e.Effect keeps the value it had before the failure.
            WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)


        End Try
    End Sub
    ''' <summary>
    ''' Sets the effect for a tree node dragged onto the grid while focNode is the folder being
    ''' shown. It mirrors OutsidetoGridEffect, but without Ctrl it compares drive prefixes.
    ''' Mid(path, 1, 2) keeps the first two characters, so dragging D:\Data\a onto a row at C:\Users
    ''' compares D: with C: and gives Copy. The same drive gives Move.
    ''' </summary>
    Public Sub TreetoGridEffect(ByVal node As TreeListNode, ByVal gvGridView As GridView, ByVal rowHandle As Integer, ByVal focNode As TreeListNode, ByRef e As DragEventArgs)
        Try
            Select Case focNode.Tag
                Case "MWN"
                    e.Effect = DragDropEffects.None
                Case "LC"
                    If rowHandle < 0 Then
                        e.Effect = DragDropEffects.None
                        Return
                    End If

                    If gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path")) = (System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) OrElse gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path")) = (System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)) Then
                        If e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            ' The LC target is always the hit row here, because a missing row was
                            ' already rejected above.
                            If Not node("Path").StartsWith(Mid(gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path")), 1, 2)) Then
                                e.Effect = DragDropEffects.Copy
                            Else
                                e.Effect = DragDropEffects.Move
                            End If
                        End If
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                ' For DT and MD, a drop on empty grid space targets the focused folder itself. Its
                ' Path then replaces the row's Path in the drive comparison.
                Case "DT", "MD"

                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy

                    Else
                        'bu it its different drive then copy -> not to a specific path
                        If Not node("Path").StartsWith(Mid(If(rowHandle < 0, focNode("Path"), gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path"))), 1, 2)) Then
                            e.Effect = DragDropEffects.Copy

                        Else
                            e.Effect = DragDropEffects.Move
                        End If

                    End If


                Case "MC"
                    If focNode.Level = 1 Then
                        If rowHandle < 0 Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    End If

                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        ' Same drive test as DT and MD. At level 1 a row is guaranteed by the
                        ' check above, while deeper levels may fall back to the focused node's
                        ' Path.
                        If Not node("Path").StartsWith(Mid(If(rowHandle < 0, focNode("Path"), gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path"))), 1, 2)) Then
                            e.Effect = DragDropEffects.Copy

                        Else
                            e.Effect = DragDropEffects.Move
                        End If

                    End If

                Case "MN"
                    Dim s As String

                    s = gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Name"))

                    If focNode.Level = 1 Then
                        If s = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Return

                        ElseIf s = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    End If
                    If focNode.Level = 1 AndAlso rowHandle < 0 Then
                        e.Effect = DragDropEffects.None
                        Return

                    End If

                    If focNode.Level = 2 Then
                        If focNode("Folder") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Return
                        ElseIf focNode("Folder") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    End If
                    If focNode.Level = 2 AndAlso rowHandle < 0 Then
                        e.Effect = DragDropEffects.None
                        Return
                    End If

                    If focNode.ParentNode("Folder") = "Computers Near Me" Then
                        If rowHandle < 0 Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    ElseIf focNode.ParentNode("Folder") = "Entire Network" Then
                        If rowHandle < 0 Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If

                    ElseIf focNode.ParentNode.Tag = "MWN" Then
                        If rowHandle < 0 Then
                            e.Effect = DragDropEffects.None
                            Return
                        End If
                    End If

                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        If Not node("Path").StartsWith(Mid(If(rowHandle < 0, focNode("Path"), gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path"))), 1, 2)) Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            ' Reached only when the prefixes match. When both nodes are MN, the
                            ' test repeats against the hit row's Path and gives Copy on a match.
                            ' For example, two paths that both begin with \\ copy rather than
                            ' move.
                            If node.Tag = "MN" And focNode.Tag = "MN" Then
                                If node("Path").ToString.StartsWith(Mid(gvGridView.GetRowCellValue(rowHandle, gvGridView.Columns("Path")), 1, 2)) Then
                                    e.Effect = DragDropEffects.Copy
                                Else
                                    e.Effect = DragDropEffects.Move
                                End If
                            Else
                                e.Effect = DragDropEffects.Move
                            End If
                        End If
                    End If
                Case "DV"
                    If rowHandle < 0 Then
                        e.Effect = DragDropEffects.None
                    Else
                        ' A source from the LC branch is always copied onto a DV row; other
                        ' sources follow Ctrl.
                        If node.RootNode.Tag = "LC" Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            If e.KeyState = 9 Then
                                e.Effect = DragDropEffects.Copy
                            Else
                                e.Effect = DragDropEffects.Move
                            End If
                        End If
                    End If
                Case Else
                    ' As for DV, but no target row is required: LC sources copy, others follow
                    ' Ctrl.
                    If node.RootNode.Tag = "LC" Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        If e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)


        End Try
    End Sub
    ''' <summary>
    ''' Runs on every DragEnter and DragOver of the grid and of pnlWindow, so e.Effect is
    ''' recalculated as the pointer moves. Leaving without setting it keeps the previous effect.
    ''' </summary>
    Public Sub gdExplorer_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles gdExplorer.DragOver, gdExplorer.DragEnter, pnlWindow.DragOver, pnlWindow.DragEnter
        Try
            ' While a search tab is selected, no effect is chosen at all.
            If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                Exit Sub
            End If

            Dim strFileName As String
            Dim ti As GridHitInfo
            Dim focNode As TreeListNode

            ' e.X and e.Y are screen coordinates, so they are converted to grid client coordinates
            ' before the hit test. ti.RowHandle is negative when no data row is under the pointer.
            ti = gvExplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            ' A hit row whose Path is null can never be a drop target, whatever is being dragged.
            If gvExplorer.GetRowCellValue(ti.RowHandle, gvExplorer.Columns("Path")) Is System.DBNull.Value Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            If e.Data.GetDataPresent(GetType(TreeListNode)) Then
                Dim sourceNode As TreeListNode
                sourceNode = CType(e.Data.GetData(GetType(TreeListNode)), TreeListNode)
                focNode = objMain.trvExplorer.FocusedNode
                ' Dropping a node onto the folder it already shows is refused.
                If sourceNode.Item("Path") = focNode.Item("Path") Then
                    e.Effect = DragDropEffects.None
                Else
                    ' Only the first two characters of the tag are compared, upper-cased, except
                    ' for the MWN tag, which is compared whole.
                    Select Case If(UCase(sourceNode.Tag) = "MWN", "MWN", UCase(Mid(sourceNode.Tag, 1, 2)))
                        ' Nodes of these kinds are never accepted into the grid.
                        Case "LC", "DV", "MWN", "DR"
                            e.Effect = DragDropEffects.None
                        Case "MN"
                            ' For MN sources, level 1 is refused and level 2 only for the two
                            ' special entries. Level 3 is refused when its parent is Computers
                            ' Near Me, and deeper nodes when their parent is tagged MWN.
                            If sourceNode.Level = 1 Then
                                e.Effect = DragDropEffects.None
                            ElseIf sourceNode.Level = 2 Then
                                If sourceNode("Folder") = "Computers Near Me" OrElse sourceNode("Folder") = "Entire Network" Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    TreetoGridEffect(sourceNode, gvExplorer, ti.RowHandle, focNode, e)
                                End If

                            ElseIf sourceNode.Level = 3 Then
                                If sourceNode.ParentNode("Folder") = "Computers Near Me" Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    TreetoGridEffect(sourceNode, gvExplorer, ti.RowHandle, focNode, e)
                                End If
                            Else
                                If (sourceNode.ParentNode.Tag = "MWN") Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    TreetoGridEffect(sourceNode, gvExplorer, ti.RowHandle, focNode, e)
                                End If
                            End If
                        Case "DT", "MD"
                            ' The top DT or MD node itself is refused; only its children are
                            ' passed on.
                            If sourceNode.Level = 1 Then
                                e.Effect = DragDropEffects.None
                            Else
                                TreetoGridEffect(sourceNode, gvExplorer, ti.RowHandle, focNode, e)
                            End If

                        Case "MC"
                            ' MC nodes at levels 1 and 2 are refused; only deeper nodes reach
                            ' TreetoGridEffect.
                            If sourceNode.Level = 1 OrElse sourceNode.Level = 2 Then
                                e.Effect = DragDropEffects.None
                            Else
                                TreetoGridEffect(sourceNode, gvExplorer, ti.RowHandle, focNode, e)
                            End If

                        Case Else
                            TreetoGridEffect(sourceNode, gvExplorer, ti.RowHandle, focNode, e)
                    End Select
                End If
                Return
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                focNode = objMain.trvExplorer.FocusedNode
                ' Outside files have no source node, so only the focused folder and the hit row
                ' decide.
                OutsidetoGridEffect(gvExplorer, ti.RowHandle, focNode, e)
                Return
            End If

            Dim s As String
            ' What remains is a drag of the grid's own rows. The focused row is taken as the
            ' dragged item and added to the selection.
            gvExplorer.SelectRow(gvExplorer.FocusedRowHandle)


            focNode = objMain.trvExplorer.FocusedNode


            ' Rows cannot be dragged within these views: LC, DV and MWN folders, a level 1 MC
            ' node, and the Computers Near Me folder at level 2 of MN.
            If focNode.Tag = "LC" OrElse focNode.Tag = "DV" OrElse focNode.Tag = "MWN" Then
                e.Effect = DragDropEffects.None
            ElseIf focNode.Tag = "MC" AndAlso focNode.Level = 1 Then
                e.Effect = DragDropEffects.None
            ElseIf focNode.Tag = "MN" AndAlso focNode.Level = 2 AndAlso focNode("Folder") = "Computers Near Me" Then
                e.Effect = DragDropEffects.None
            ElseIf gvExplorer.FocusedRowHandle = ti.RowHandle Then
                e.Effect = DragDropEffects.None
                ' both should be current path. only then we can move files
            ElseIf gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns("Path")) IsNot DBNull.Value Then

                s = gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns("Path"))

                ' GetFileName keeps the last path segment, e.g. \\host\Entire Network gives Entire
                ' Network, so the special entries are recognised by name.
                strFileName = Path.GetFileName(s)

                If focNode.Level = 1 Then
                    If strFileName = "Computers Near Me" OrElse strFileName = "Entire Network" Then
                        e.Effect = DragDropEffects.None
                        Return
                    End If

                End If

                ' The Microsoft Windows Network entry at level 2 cannot be dragged.
                If focNode.Level = 2 AndAlso strFileName = "Microsoft Windows Network" Then
                    e.Effect = DragDropEffects.None
                ElseIf Not (ti.RowHandle < 0 OrElse gvExplorer.GetRowCellValue(ti.RowHandle, gvExplorer.Columns("Tag")) = "c" OrElse (ti.RowHandle = 0 AndAlso gvExplorer.GetRowCellValue(ti.RowHandle, gvExplorer.Columns("Path")) Is DBNull.Value)) Then
                    ' The effect is chosen by the root of the focused branch. Roots other than LC
                    ' and DV leave e.Effect unchanged.
                    Select Case focNode.RootNode.Tag

                        Case "LC"
                            'Is source dragged item a computer and not an inner folder then cut
                            If focNode.Tag = "MN" And focNode.Level = 1 Then
                                s = gvExplorer.GetRowCellValue(ti.RowHandle, gvExplorer.Columns("Path"))

                                strFileName = Path.GetFileName(s)

                                If strFileName = "Entire Network" OrElse strFileName = "Computers Near Me" Then
                                    e.Effect = DragDropEffects.None

                                ElseIf e.KeyState = 9 Then
                                    e.Effect = DragDropEffects.Copy

                                Else
                                    e.Effect = DragDropEffects.Move
                                End If
                            Else
                                If e.KeyState = 9 Then
                                    e.Effect = DragDropEffects.Copy

                                Else
                                    e.Effect = DragDropEffects.Move
                                End If
                            End If


                        Case "DV"

                            ' Ctrl copies; otherwise the rows are moved.
                            If e.KeyState = 9 Then
                                e.Effect = DragDropEffects.Copy
                            Else
                                e.Effect = DragDropEffects.Move
                            End If

                    End Select
                Else
                    e.Effect = DragDropEffects.None
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            ' Any exception is logged, and shown in a message box only when Show_Error is set.
            WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)


        End Try
    End Sub
End Class
End Namespace
