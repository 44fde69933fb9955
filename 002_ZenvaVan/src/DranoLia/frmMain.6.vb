' Drives the explorer tree's menus, context actions and drag-drop effects for the main form. After
' a left click on a node it refreshes the tab page and calls MenuOnKeyUp, which sets menu state
' from the node's root tag, own tag and depth. A right click on a local-tree node opens a shell
' context menu and reacts to whichever action flag it reports; other nodes get the tree popup
' instead. DropTreelistNodeEffect picks None, Copy or Move for a drag by similar tag and depth
' rules. Shared form state includes preNode (the node focus returns to), blnClickOnGrid, and
' strCutorCopy with cutNode, which carry a cut from one context-menu use to a later paste.
Option Explicit On
Imports Microsoft.Win32
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Runtime.InteropServices
Namespace DranoLia
Partial Public Class frmMain

    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' With no node, only the "S" mode does anything (passing 2), so the default "E" mode returns
    ''' without touching menus. For nodes under the "LC" root, the number passed to
    ''' LCMenuEnableDisable comes from the node's tag and Level; for example an "MC" node gives 2 at
    ''' level 1, 4 at level 2 and 5 deeper. Nodes under the "DV" root go to MenuEnableDisable
    ''' instead. Nodes under any other root are ignored.
    ''' </summary>
    Public Sub MenuOnKeyUp(Optional ByVal fnode As TreeListNode = Nothing, Optional ByVal StrMod As String = "E")
        Try
            'Menu On Tree Selection/Row Click
            If fnode Is Nothing Then
                If StrMod = "S" Then
                    LCMenuEnableDisable(2, StrMod, "S")
                End If
                Exit Sub
            End If
            If fnode.RootNode.Tag = "LC" Then
                Select Case fnode.Tag
                    Case "LC", "MWN"
                        LCMenuEnableDisable(2, "E", "S")
                    Case "DT", "MD"
                        If fnode.Level = 1 Then
                            LCMenuEnableDisable(4, "E", "S")
                        Else
                            LCMenuEnableDisable(5, "E", "S")
                        End If
                    Case "MC"
                        If fnode.Level = 1 Then
                            LCMenuEnableDisable(2, "E", "S")
                        ElseIf fnode.Level = 2 Then
                            LCMenuEnableDisable(4, "E", "S")
                        Else
                            LCMenuEnableDisable(5, "E", "S")
                        End If
                    Case "MN"

                        If fnode.Level = 1 Then
                            LCMenuEnableDisable(2, "E", "S")
                        ElseIf fnode.Level = 2 Then
                            ' A "Computers Near Me" branch is treated one level shallower than
                            ' other "MN" branches: the node itself gets 2 like a level 1 node, and
                            ' its level 3 children get 4.
                            If fnode.Item(0) = "Computers Near Me" Then
                                LCMenuEnableDisable(2, "E", "S")
                            Else
                                LCMenuEnableDisable(4, "E", "S")
                            End If
                        ElseIf fnode.Level = 3 Then
                            If fnode.ParentNode.Item(0) = "Computers Near Me" Then
                                LCMenuEnableDisable(4, "E", "S")
                            Else
                                LCMenuEnableDisable(5, "E", "S")
                            End If
                        Else
                            ' At level 4 or deeper, only a level 5 node whose parent is tagged
                            ' "MWN" gets 4; every other deep node gets 5.
                            If fnode.Level = 5 AndAlso fnode.ParentNode.Tag = "MWN" Then
                                LCMenuEnableDisable(4, "E", "S")
                            Else
                                LCMenuEnableDisable(5, "E", "S")
                            End If
                        End If
                End Select
            ElseIf fnode.RootNode.Tag = "DV" Then
                ' StateImageIndex 19 passes 1, 15 passes 2, and 0 or any other index passes "0";
                ' the remaining arguments are identical in every branch.
                If fnode.StateImageIndex = 0 Then
                    MenuEnableDisable(CType(fnode.Tag, String), "S", "0", "0", "T", "E", "N")
                ElseIf fnode.StateImageIndex = 19 Then
                    MenuEnableDisable(CType(fnode.Tag, String), "S", 1, "0", "T", "E", "N")
                ElseIf fnode.StateImageIndex = 15 Then
                    MenuEnableDisable(CType(fnode.Tag, String), "S", 2, "0", "T", "E", "N")
                Else
                    MenuEnableDisable(CType(fnode.Tag, String), "S", "0", "0", "T", "E", "N")
                End If
            End If
        Catch ex As Exception
            ' Failures are logged and shown only when Show_Error is set; the exception goes no
            ' further.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only hits on a cell or state image count; a click anywhere else puts focus back on preNode,
    ''' so clicking blank space never changes the selection. A left click records the new node in
    ''' preNode. A right click focuses the hit node without updating preNode, so focus usually
    ''' returns to the previous node once the menu is done.
    ''' </summary>
    Private Sub trvExplorer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvExplorer.MouseUp
        Try
            ' The tree takes input focus before the hit test and any focus change.
            Me.trvExplorer.Select()
            Dim MyHitInfo As TreeListHitInfo = Me.trvExplorer.CalcHitInfo(New Point(e.X, e.Y))
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' The hit type is compared by its enum name as text; "Cell" or "StateImage" means
                ' the pointer was on a node.
                If MyHitInfo.HitInfoType.ToString = "Cell" Or MyHitInfo.HitInfoType.ToString = "StateImage" Then
                    blnClickOnGrid = False
                    ' preNode is updated only here; every other path uses it to restore the
                    ' previous focus.
                    preNode = trvExplorer.FocusedNode
                    FillTabPage()
                    ' Grid and thumbnail selections are cleared so the menus reflect only the tree
                    ' node.
                    gvActiveView.ClearSelection()
                    If blnthumbnail Then ThumbnailClearSelection()
                    MenuOnKeyUp(trvExplorer.FocusedNode)
                    objDB.MemoryRefresh()
                Else
                    trvExplorer.SetFocusedNode(preNode)
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                If MyHitInfo.HitInfoType.ToString = "Cell" Or MyHitInfo.HitInfoType.ToString = "StateImage" Then
                    blnClickOnGrid = False
                    trvExplorer.SetFocusedNode(MyHitInfo.Node)
                    If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        ' The local root itself gets no menu and also skips SetMainForm and the
                        ' panel reset at the end. Exiting here also guarantees ParentNode exists
                        ' for the checks below.
                        If trvExplorer.FocusedNode.Level = 0 Then
                            Exit Sub
                        End If
                        Dim MyFiles(0) As String
                        Dim blnCheck As Boolean = False
                        ' The node's second column is the single path handed to the shell menu.
                        MyFiles(0) = trvExplorer.FocusedNode(1).ToString
                        Try
                            ' blnCheck is False when the parent's second column equals this fixed
                            ' shell string, when the node is tagged "LC", or at level 1; only
                            ' other, deeper nodes pass True.
                            If trvExplorer.FocusedNode.ParentNode.Item(1) = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}" Then
                                blnCheck = False
                            ElseIf trvExplorer.FocusedNode.Tag = "LC" Then
                                blnCheck = False
                            ElseIf (trvExplorer.FocusedNode.Level = 1) Then
                                blnCheck = False
                            Else
                                blnCheck = True
                            End If
                            ' Mouse coordinates are converted from pixels to twips, and the tree
                            ' handle is narrowed to Integer. The seventh argument is True only for
                            ' "MD"/"DT" nodes below level 1 and "MC" nodes below level 2. The
                            ' click flags are then tested in order, so at most one action is
                            ' handled.
                            Dim psc As New DVProfShellContext.ShellContextClass
                            Select Case trvExplorer.FocusedNode.Tag
                                Case "LC"
                                    psc.ShellContextMenu(MyFiles, CType(PixelsToTwipsX(e.X), Single), CType(PixelsToTwipsY(e.Y), Single), CType(trvExplorer.Handle.ToInt64(), Integer), True, blnCheck, False, "SHELLCONTEXT-LICENSE-KEY")
                                Case "MD", "DT"
                                    If trvExplorer.FocusedNode.Level = 1 Then
                                        psc.ShellContextMenu(MyFiles, CType(PixelsToTwipsX(e.X), Single), CType(PixelsToTwipsY(e.Y), Single), CType(trvExplorer.Handle.ToInt64(), Integer), True, blnCheck, False, "SHELLCONTEXT-LICENSE-KEY")
                                    Else
                                        psc.ShellContextMenu(MyFiles, CType(PixelsToTwipsX(e.X), Single), CType(PixelsToTwipsY(e.Y), Single), CType(trvExplorer.Handle.ToInt64(), Integer), True, blnCheck, True, "SHELLCONTEXT-LICENSE-KEY")
                                    End If
                                Case "MC"
                                    If trvExplorer.FocusedNode.Level = 1 OrElse trvExplorer.FocusedNode.Level = 2 Then
                                        psc.ShellContextMenu(MyFiles, CType(PixelsToTwipsX(e.X), Single), CType(PixelsToTwipsY(e.Y), Single), CType(trvExplorer.Handle.ToInt64(), Integer), True, blnCheck, False, "SHELLCONTEXT-LICENSE-KEY")
                                    Else
                                        psc.ShellContextMenu(MyFiles, CType(PixelsToTwipsX(e.X), Single), CType(PixelsToTwipsY(e.Y), Single), CType(trvExplorer.Handle.ToInt64(), Integer), True, blnCheck, True, "SHELLCONTEXT-LICENSE-KEY")
                                    End If
                                Case "MN", "MWN"
                                    psc.ShellContextMenu(MyFiles, CType(PixelsToTwipsX(e.X), Single), CType(PixelsToTwipsY(e.Y), Single), CType(trvExplorer.Handle.ToInt64(), Integer), True, blnCheck, False, "SHELLCONTEXT-LICENSE-KEY")
                            End Select
                            If psc.NewTabClick = True Then
                                Try
                                    ' If no tab already shows this path, the last tab page is
                                    ' selected, and FillTabPage then fills whichever tab is
                                    ' selected.
                                    If Not selectTabPage(CType(trvExplorer.FocusedNode("Path"), String)) Then
                                        Me.tcMain.SelectedTabPage = Me.tcMain.TabPages.Item(Me.tcMain.TabPages.Count - 1)
                                    End If
                                    FillTabPage()
                                Catch ex As Exception
                                    WriteLog(ex.ToString)
                                    trvExplorer.SetFocusedNode(preNode)
                                    If Show_Error Then MsgBox(ex.ToString)
                                End Try
                            ElseIf psc.CutClick = True Then
                                ' Cut remembers the parent folder so it can be refreshed after a
                                ' later paste; Copy leaves cutNode as it was.
                                strCutorCopy = "Cut"
                                cutNode = trvExplorer.FocusedNode.ParentNode
                            ElseIf psc.CopyClick = True Then
                                strCutorCopy = "Copy"
                            ElseIf psc.PasteClick = True Then
                                ' After pasting a cut, the source parent is refreshed, the
                                ' clipboard emptied and Paste disabled, so the moved item cannot
                                ' be pasted twice. The destination node is refreshed for both cut
                                ' and copy.
                                If strCutorCopy = "Cut" Then
                                    RefreshLocalComputer(cutNode)
                                    Clipboard.SetDataObject(New DataObject())
                                    Me.tbtnPaste.Enabled = False
                                    Me.mnuPaste.Enabled = False
                                End If
                                RefreshLocalComputer(trvExplorer.FocusedNode)
                                FillTabPage()
                            ElseIf psc.DeleteClick = True Then
                                ' A delete counts as done only when the path no longer exists as a
                                ' directory; its tab is then closed and focus and refresh move to
                                ' the parent. If the directory still exists, nothing changes.
                                If Not IO.Directory.Exists(trvExplorer.FocusedNode("Path").ToString) Then
                                    Dim mynode As TreeListNode
                                    mynode = trvExplorer.FocusedNode.ParentNode
                                    CloseTabLocalComputer(CStr(trvExplorer.FocusedNode("Path")))
                                    trvExplorer.SetFocusedNode(mynode)
                                    RefreshLocalComputer(mynode)
                                    FillTabPage()
                                End If
                            ElseIf psc.BurnCDClick = True Then
                                ' A one-row table with Name, Path and Tag columns is built from
                                ' the node's first two display texts and the tag "b". It is passed
                                ' to the burn dialog, which is disposed when it closes.
                                Dim aryobj(2) As Object
                                Dim dtSelectedObjects As New DataTable
                                dtSelectedObjects.Columns.Add("Name")
                                dtSelectedObjects.Columns.Add("Path")
                                dtSelectedObjects.Columns.Add("Tag")
                                aryobj(0) = trvExplorer.FocusedNode.GetDisplayText(0)
                                aryobj(1) = trvExplorer.FocusedNode.GetDisplayText(1)
                                aryobj(2) = "b"
                                dtSelectedObjects.Rows.Add(aryobj)
                                Dim frm As New frmBurnToCD(dtSelectedObjects, True)
                                frm.ShowDialog()
                                frm.Dispose()
                            ElseIf psc.RenameClick = True Then
                                RenameFromTree()
                            End If
                            ' Except after opening a new tab, focus returns to preNode.
                            If psc.NewTabClick = False Then trvExplorer.SetFocusedNode(preNode)
                            psc = Nothing
                        Catch ex As Exception
                            ' Any failure in this block shows a message naming the node's first
                            ' column and returns without logging, which skips the form reset
                            ' below.
                            XtraMessageBox.Show(Message("A76") & "'" & trvExplorer.FocusedNode.Item(0) & "'.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End Try
                    ElseIf trvExplorer.FocusedNode.StateImageIndex = 0 Then

                        ' Nodes not under the local root get the tree popup instead.
                        ' MenuEnableDisableTree receives "0" when StateImageIndex is 0 and "1"
                        ' otherwise, and MenuOnKeyUp then adjusts the menus before the popup opens
                        ' at the mouse position in screen coordinates.
                        MenuEnableDisableTree(CStr(trvExplorer.FocusedNode.Tag), "0")
                        MenuOnKeyUp(trvExplorer.FocusedNode)
                        PopupTreeList.ShowPopup(Me.trvExplorer.PointToScreen(New Point(e.X, e.Y)))
                    Else
                        MenuEnableDisableTree(CStr(trvExplorer.FocusedNode.Tag), "1")
                        MenuOnKeyUp(trvExplorer.FocusedNode)
                        PopupTreeList.ShowPopup(Me.trvExplorer.PointToScreen(New Point(e.X, e.Y)))
                    End If
                Else
                    trvExplorer.SetFocusedNode(preNode)
                End If
            End If
            ' Every click that does not exit early ends by resetting the form layout and hiding
            ' the paging panel and its buttons.
            SetMainForm()
            Me.pnlPrevNext.Visible = False
            Me.cmdOpenFile.Visible = False
            Me.cmdPrevPg.Visible = False
            Me.cmdNextPg.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' frmOpt is non-Nothing only while its modal dialog is open. A click from the menu or the
    ''' popup in that time activates the open window rather than creating a second one, and frmOpt
    ''' is cleared once ShowDialog returns.
    ''' </summary>
    Private Sub mnuOptions_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuOptions.ItemClick, popOption.ItemClick
        Try
            If frmOpt Is Nothing Then
                frmOpt = New frmOptions
                frmOpt.ShowDialog()
                frmOpt = Nothing
            Else
                frmOpt.Activate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the effect for dragging node onto dropNode by writing it to the ByRef e. Targets tagged
    ''' "LC", "MWN" or "DV" never accept a drop.
    ''' </summary>
    Private Sub DropTreelistNodeEffect(ByVal node As TreeListNode, ByVal dropNode As TreeListNode, ByRef e As System.Windows.Forms.DragEventArgs)
        Try
            Select Case dropNode.Tag
                Case "LC", "MWN", "DV"
                    e.Effect = DragDropEffects.None
                Case "DT", "MD"
                    ' KeyState 9 is the left-button bit (1) plus the Ctrl bit (8) with nothing
                    ' else held; that exact combination forces Copy.
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        ' Without Ctrl, Move is chosen when the source path starts with the target
                        ' path's first two characters. For example, target "D:\Data" gives "D:",
                        ' so a source of "D:\Docs\a.txt" moves while "C:\a.txt" copies.
                        If node.Item("Path").ToString.StartsWith(Mid(CStr(dropNode.Item("Path")), 1, 2)) Then
                            e.Effect = DragDropEffects.Move
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                Case "MC"
                    ' Level 1 "MC" targets refuse drops; deeper ones follow the same Ctrl and
                    ' path-prefix rule as "DT"/"MD".
                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                    ElseIf e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        If node.Item("Path").ToString.StartsWith(Mid(CStr(dropNode.Item("Path")), 1, 2)) Then
                            e.Effect = DragDropEffects.Move
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                Case "MN"
                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                    ElseIf dropNode.Level = 2 Then
                        ' Level 2 "MN" targets refuse drops when their Folder column is one of
                        ' these two names; other level 2 targets use the Ctrl and prefix rule.
                        If dropNode.Item("Folder") = "Computers Near Me" OrElse dropNode.Item("Folder") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                        Else
                            If e.KeyState = 9 Then
                                e.Effect = DragDropEffects.Copy
                            Else
                                If node.Item("Path").ToString.StartsWith(Mid(CStr(dropNode.Item("Path")), 1, 2)) Then
                                    e.Effect = DragDropEffects.Move
                                Else
                                    e.Effect = DragDropEffects.Copy
                                End If
                            End If
                        End If

                    ElseIf dropNode.Level = 3 Then
                        ' At level 3, children of "Computers Near Me" refuse drops and all others
                        ' copy, whatever keys are held. At level 4 and deeper, children of an
                        ' "MWN" node refuse and the rest copy.
                        If dropNode.ParentNode.Item("Folder") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    Else
                        If dropNode.ParentNode.Tag = "MWN" Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                ' For any other tag, Ctrl forces Copy, and a drag from the "LC" tree onto the "DV"
                ' tree copies; every other drag moves.
                Case Else
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        If node.RootNode.Tag = "LC" AndAlso dropNode.RootNode.Tag = "DV" Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Errors here are logged and shown only when Show_Error is set; e keeps whatever
            ' effect it already had.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
