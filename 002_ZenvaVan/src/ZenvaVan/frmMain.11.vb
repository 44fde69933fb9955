' Decides the drag-and-drop cursor effect for the explorer tree, switches tab pages while
' dragging, and opens the new-cabinet or new-folder dialogs. trvExplorer_DragOver sorts each drag
' by its payload: a dragged tree node, files from the shell, or otherwise rows from gvActiveView.
' It then picks the effect itself or hands off to DropTreelistNodeEffect, FileDropEffect,
' NetworkNodeEffect or DropNodeEffectGrid. The handlers share form state: preNode is refocused on
' every drag event and after the menu action, and blnRightClick marks the menu action. Every
' handler logs exceptions through WriteLog and shows them only when show_error is set.
Imports GalbeRio.ModMain
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports Microsoft.Office.Interop
Imports System.IO
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "TreeView Expolorer Drag Drop"

#Region "DragEnter"

#End Region
#Region "DragOver"
    ''' <summary>
    ''' Handles both DragEnter and DragOver, so the effect is recalculated on every mouse move. Each
    ''' branch either sets e.Effect and exits, or delegates to a helper that sets it.
    ''' </summary>
    Private Sub trvExplorer_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvExplorer.DragEnter, trvExplorer.DragOver
        Try
            ' Keeps focus on preNode while dragging, so hovering does not change it. The grid
            ' branch below reads FocusedNode as the source of the dragged rows.
            trvExplorer.SetFocusedNode(preNode)
            ' Figure out which node we're over
            Dim dropNode As TreeListNode
            ' e.X and e.Y are screen coordinates, so they are converted to tree client coordinates
            ' before hit-testing. A point over empty space gives Nothing, and the final Else then
            ' refuses the drop.
            dropNode = CType(trvExplorer.CalcHitInfo(trvExplorer.PointToClient(New Point(e.X, e.Y))).Node, TreeListNode)
            If dropNode IsNot Nothing Then
                If dropNode.RootNode.Tag = "WF" Then
                    ' dont allow cabinets to be copies or moved
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                ' The payload is tested in a fixed order: a TreeListNode from within the tree,
                ' then a shell FileDrop, and anything else is treated as rows dragged from the
                ' grid.
                If e.Data.GetDataPresent(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)) Then
                    Dim lvsi As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode))

                    ' Node Ids are compared rather than references, so dropping a node onto itself
                    ' is refused.
                    If lvsi.Id = dropNode.Id Then
                        e.Effect = DragDropEffects.None
                        'Highlighted node is dropped on the same node.
                        Exit Sub
                    End If
                    If lvsi.RootNode.Tag = "WF" Then
                        ' dont allow cabinets to be copies or moved
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If

                    ' Only the first two characters of the dragged node's tag, upper-cased, choose
                    ' the case; a tag "dtReports" gives "DT".
                    Select Case UCase(Mid(lvsi.Tag, 1, 2))
                        Case "LC", "DV", "DR", "MWN", "WF"
                            e.Effect = DragDropEffects.None
                        Case "MN"
                            ' Level 1 (the root) never moves. Level 2 refuses the two fixed
                            ' folders by name, level 3 refuses children of "Computers Near Me",
                            ' and deeper levels refuse children of an "MWN" node. Anything else
                            ' goes to DropTreelistNodeEffect.
                            If lvsi.Level = 1 Then
                                'if the node  to be moved is a map node then it can be dropped on On any other position except pn map root(NetWork root).
                                e.Effect = DragDropEffects.None
                            ElseIf lvsi.Level = 2 Then
                                If lvsi("Folder") = "Computers Near Me" OrElse lvsi("Folder") = "Entire Network" Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(lvsi, dropNode, e)
                                End If
                            ElseIf lvsi.Level = 3 Then
                                If lvsi.ParentNode.Item("Folder") = "Computers Near Me" Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(lvsi, dropNode, e)
                                End If
                            Else
                                If lvsi.ParentNode.Tag = "MWN" Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(lvsi, dropNode, e)
                                End If
                            End If
                        ' For "DT" and "MD" nodes only the root at level 1 is locked; all deeper
                        ' nodes go to DropTreelistNodeEffect.
                        Case "DT", "MD"
                            If lvsi.Level = 1 Then
                                'if the node  to be moved is a map node then it can be dropped on On any other position except pn map root(NetWork root).
                                e.Effect = DragDropEffects.None
                            Else
                                DropTreelistNodeEffect(lvsi, dropNode, e)
                            End If
                        Case "MC"
                            ' For "MC" both level 1 and level 2 nodes are locked in place.
                            If lvsi.Level = 1 OrElse lvsi.Level = 2 Then
                                'if the node  to be moved is a map node then it can be dropped on On any other position except pn map root(NetWork root).
                                e.Effect = DragDropEffects.None

                            Else
                                DropTreelistNodeEffect(lvsi, dropNode, e)
                            End If
                        Case Else
                            DropTreelistNodeEffect(lvsi, dropNode, e)
                    End Select
                ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    ' For shell files the decision rests on the target node's tag prefix, not on
                    ' the dragged data. Tag is read with ToString, so a node without a tag throws
                    ' and ends in the Catch.
                    Select Case UCase(Mid(dropNode.Tag.ToString(), 1, 2))
                        Case "DV", "LC", "MW", "WF"
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Case "MC"
                            ' Only the "MC" root at level 1 refuses files; deeper "MC" nodes share
                            ' the same rule as "DT", "MD" and unknown prefixes.
                            If dropNode.Level = 1 Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If
                            FileDropEffect(dropNode, e)
                        Case "DT", "MD"
                            FileDropEffect(dropNode, e)
                        ' Network targets use NetworkNodeEffect, which applies level rules rather
                        ' than root rules.
                        Case "MN"
                            NetworkNodeEffect(dropNode, e)
                        Case Else
                            FileDropEffect(dropNode, e)
                    End Select
                    Exit Sub
                Else

                    ' else drop of folders from grid
                    Dim srcNode As TreeListNode
                    ' Because focus was reset to preNode at the top, the source node here is that
                    ' node, not the one under the cursor.
                    srcNode = trvExplorer.FocusedNode
                    ' These source checks compare the whole tag, unlike the two-character prefix
                    ' used for tree-node drags.
                    If srcNode.Tag = "DV" OrElse srcNode.Tag = "LC" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf srcNode.Tag = "MC" AndAlso srcNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf srcNode.Tag = "MWN" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf srcNode.Tag = "MN" AndAlso srcNode.Level = 2 AndAlso srcNode("Folder") = "Computers Near Me" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    ' And evaluates both operands. A single selected row with a null Path refuses
                    ' the drop, while with several rows selected only the focused row's Path is
                    ' used below.
                    If gvActiveView.SelectedRowsCount = 1 And gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path")) Is DBNull.Value Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    Dim srcPath As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))
                    ' GetFileName keeps only the last path segment, for example
                    ' "C:\Data\Report.doc" gives "Report.doc". At levels 1 and 2 this segment is
                    ' compared against the fixed network folder names.
                    Dim fName As String = System.IO.Path.GetFileName(srcPath)
                    If srcNode.Level = 1 Then
                        If fName = "Computers Near Me" OrElse fName = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    End If
                    If srcNode.Level = 2 AndAlso fName = "Microsoft Windows Network" Then
                        e.Effect = DragDropEffects.None
                    ElseIf dropNode.Tag = "DV" OrElse dropNode.Tag = "LC" OrElse dropNode.Tag = "MWN" Then
                        e.Effect = DragDropEffects.None
                    ElseIf dropNode.Tag = "DT" OrElse dropNode.Tag = "MD" Then
                        DropNodeEffectGrid(srcPath, dropNode, e)
                    ElseIf dropNode.Tag = "MC" Then
                        If dropNode.Level = 1 Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                        DropNodeEffectGrid(srcPath, dropNode, e)
                    ElseIf dropNode.Tag = "MN" Then
                        DropNodeEffectGrid(srcPath, dropNode, e)
                    Else
                        DropNodeEffectGrid(srcPath, dropNode, e)
                    End If
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            ' Any exception is logged and swallowed, so e.Effect keeps whatever value it had when
            ' the exception occurred.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Computes the effect for grid rows dropped on a tree node by matching the target's full tag.
    ''' A KeyState of 9 (left button 1 plus Ctrl 8 exactly) forces Copy; Ctrl together with any
    ''' other key does not.
    ''' </summary>
    Private Sub DropNodeEffectGrid(ByVal strPath As String, ByVal dropNode As TreeListNode, ByRef e As DragEventArgs)
        Try
            Select Case dropNode.Tag
                Case "LC", "MWN", "DV"
                    e.Effect = DragDropEffects.None
                    Exit Sub
                Case "DT", "MD"
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        ' Move applies only when the source path starts with the target Path's
                        ' first two characters, usually the drive. "C:\a\b.txt" onto "C:\Docs"
                        ' moves, while "D:\x" onto "C:\Docs" copies.
                        If strPath.StartsWith(Mid(dropNode.Item("Path"), 1, 2)) Then
                            e.Effect = DragDropEffects.Move
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                Case "MC"
                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        If strPath.StartsWith(Mid(dropNode.Item("Path"), 1, 2)) Then
                            e.Effect = DragDropEffects.Move
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                ' Network targets follow the same level rules as the tree-node drag. From level 3
                ' down the result is only ever Copy or None, never Move.
                Case "MN"
                    If (dropNode.Level = 1) Then
                        e.Effect = DragDropEffects.None
                    ElseIf dropNode.Level = 2 Then
                        If dropNode("Folder") = "Computers Near Me" OrElse dropNode("Folder") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                        ElseIf e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            If strPath.StartsWith(Mid(dropNode.Item("Path"), 1, 2)) Then
                                e.Effect = DragDropEffects.Move
                            Else
                                e.Effect = DragDropEffects.Copy
                            End If
                        End If
                    ElseIf dropNode.Level = 3 Then
                        If dropNode.ParentNode.Item("Folder") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If


                    Else

                        ' Below level 3, a target whose parent is tagged "MWN" refuses the drop.
                        If dropNode.ParentNode.Tag = "MWN" Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                Case Else
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        ' For any other target, the default is Move, except that dragging from a
                        ' tree whose focused root is "LC" onto a "DV" root gives Copy.
                        If trvExplorer.FocusedNode.RootNode.Tag = "LC" AndAlso dropNode.RootNode.Tag = "DV" Then e.Effect = DragDropEffects.Copy Else e.Effect = DragDropEffects.Move
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' e is passed ByVal, but DragEventArgs is a reference type, so setting Effect still reaches
    ''' the caller's object. Unlike DropNodeEffectGrid, the default here at every allowed level is
    ''' Move, with Copy only for exactly Ctrl plus left button.
    ''' </summary>
    Sub NetworkNodeEffect(ByVal dropNode As TreeListNode, ByVal e As DragEventArgs)
        Try
            ' Level 1 is the network root and never accepts files.
            If dropNode.Level = 1 Then
                e.Effect = DragDropEffects.None
            ElseIf dropNode.Level = 2 Then
                If dropNode("Folder") = "Computers Near Me" OrElse dropNode("Folder") = "Entire Network" Then
                    e.Effect = DragDropEffects.None
                Else
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                End If
            ElseIf dropNode.Level = 3 Then
                If dropNode.ParentNode.Item("Folder") = "Computers Near Me" Then
                    e.Effect = DragDropEffects.None
                Else
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If

                End If
            Else
                ' Levels deeper than 3 refuse only when their parent is tagged "MWN".
                If dropNode.ParentNode.Tag = "MWN" Then
                    e.Effect = DragDropEffects.None
                Else
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the shell file-drop effect from the target's root tag alone. Under an "LC" root the
    ''' default is Move, with Copy for Ctrl plus left button, and under a "DV" root it is always
    ''' Copy.
    ''' </summary>
    Sub FileDropEffect(ByVal dropnode As TreeListNode, ByRef e As DragEventArgs)
        Try
            ' Roots with any other tag match no case, so e.Effect is left as it was on entry.
            Select Case dropnode.RootNode.Tag
                Case "LC"
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                Case "DV"
                    e.Effect = DragDropEffects.Copy
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#End Region

#Region "tab control"
    ''' <summary>
    ''' While dragging, hovering over a tab header selects that page, so the drop can be made on its
    ''' contents.
    ''' </summary>
    Private Sub tcmain_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tcmain.DragOver
        Try
            Dim tab As DevExpress.XtraTab.XtraTabControl = CType(sender, DevExpress.XtraTab.XtraTabControl)
            If tab Is Nothing Then Exit Sub
            ' Converts the screen point to tab-control client coordinates before hit-testing. Only
            ' the PageHeader hit kind switches pages; hovering the page body does not.
            Dim hitInfo As DevExpress.XtraTab.ViewInfo.XtraTabHitInfo = tab.CalcHitInfo(tab.PointToClient(New Point(e.X, e.Y)))
            If hitInfo.Page IsNot Nothing Then
                If hitInfo.HitTest = DevExpress.XtraTab.ViewInfo.XtraTabHitTest.PageHeader Then
                    tab.SelectedTabPageIndex = tab.TabPages.IndexOf(hitInfo.Page)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "New cabinet /Folder >>created from ribben and popup menu in grid view"


    ''' <summary>
    ''' Shared by the ribbon button, main menu and the grid and tree popup items. The focused tree
    ''' node's two-character tag prefix picks the action: "DV" opens the cabinet wizard, while "DR"
    ''' and "FD" open the new-folder dialog. Any other prefix does nothing.
    ''' </summary>
    Private Sub mnuNewCabFol_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupNewFolder1.ItemClick, tbtnNew.ItemClick, mnuNewCabFol.ItemClick, popNewcabFolGridBlank.ItemClick, popNewCabFolTree.ItemClick
        Try
            ' The flag stays set for the whole action and is cleared in Finally, even after the
            ' Exit Sub branches.
            blnRightClick = True
            ' Substring(0, 2) throws on a tag shorter than two characters; the Catch below logs
            ' it.
            If trvExplorer.FocusedNode.Tag.Substring(0, 2) = "DV" Then
                ' Creating a cabinet needs the application-wide right, not a right on the node
                ' itself.
                If Applicationright(APPRIGHT.CREATECABINETS) Then
                    Dim objcabinet As New frmCabinetWizard()
                    If objcabinet.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    End If
                    objcabinet.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                    Exit Sub
                End If
            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "DR" Then
                ' The folder right is checked against the node's SEID and OWNERID columns. The
                ' new-folder dialog is then given the node's Path.
                If FileFolderRight(CStr(trvExplorer.FocusedNode!SEID), trvExplorer.FocusedNode!OWNERID, RIGHT.NEWFOLDER, Nothing, Nothing) Then
                    Dim obj As New frmNewfolder(trvExplorer.FocusedNode!Path)
                    obj.ShowDialog()
                    obj.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                    Exit Sub
                End If
            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" Then
                ' An "FD" node is first checked for existence by its full tag; a missing folder
                ' shows message A44 before any rights check.
                If Not IsFileFolderExist(CStr(trvExplorer.FocusedNode.Tag)) Then
                    XtraMessageBox.Show(Message("A44"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Exit Sub
                End If
                If FileFolderRight(CStr(trvExplorer.FocusedNode!SEID), trvExplorer.FocusedNode!OWNERID, RIGHT.NEWFOLDER, Nothing, Nothing) Then
                    Dim obj As New frmNewfolder(trvExplorer.FocusedNode!Path)
                    obj.ShowDialog()
                    obj.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            ' Runs on every path, including the early Exit Sub branches and exceptions.
            blnRightClick = False
            ' Tree focus is restored to preNode unless the action started from a grid click, where
            ' the current focus is left alone.
            If Not blnClickOnGrid Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try

    End Sub

#End Region

End Class
End Namespace
