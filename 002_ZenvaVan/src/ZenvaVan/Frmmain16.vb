' Drives the main form's left-hand folder trees: the explorer tree (trvExplorer), the
' folder-search results tree (TrvTop), and the tab control that shows a folder's contents. A left
' click on a node records it in preNode, refreshes the tab page, and resets menu enablement from
' the node's root tag, its own tag and its level. Picking a search result walks the explorer tree
' using the result's segmented Tag key, expanding each matched level and focusing the last, before
' FillTabPage runs. Right clicks pick a context popup, and DropTreelistNodeEffect picks the drag
' effect. State shared across calls includes preNode, blnClickOnGrid, blnFolderSearch and
' SetTreeSearchNode's static offset.
Imports System.Security.Cryptography
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Drawing
Imports System.Windows.forms
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraRichEdit
Imports GalbeRio
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraRichEdit.Dialogs
Imports DevExpress.Office.Utils
Imports DevExpress.XtraPrinting
Imports System.Globalization.CultureInfo
Imports System.Globalization.CompareInfo
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraCharts
Imports System.Threading.Thread
Imports System.Linq
Imports System.Collections.Generic
Imports System.Configuration.ConfigurationElement

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Code Start here for Folder Search using TrvTop (Treelist)"

    ''' <summary>
    ''' Builds a placeholder tab whose Tag "&lt;New Tab&gt;" lets selectTabPage find it later; the
    ''' label fills the page and doubles as its tooltip.
    ''' </summary>
    Public Sub AddTabPage()

        Dim lbl As Label = New Label()
        Dim xPage As DevExpress.XtraTab.XtraTabPage
        Try

            xPage = New DevExpress.XtraTab.XtraTabPage
            xPage.Text = "New Tab"
            xPage.Tag = "<New Tab>"
            lbl.TextAlign = ContentAlignment.MiddleCenter
            lbl.Font = New System.Drawing.Font(Font.Name, 10, FontStyle.Regular, GraphicsUnit.Point)
            lbl.Dock = DockStyle.Fill
            lbl.Text = "Select a cabinet/folder in the folder-tree list on the left to view its contents in this tab. You can also start a new search or view tasks by clicking on the appropriate icons above"
            xPage.Tooltip = lbl.Text
            xPage.Controls.Add(lbl)
            ' DoEvents runs before the page is added, so pending UI messages are handled while the
            ' tab count is still the old one.
            System.Windows.Forms.Application.DoEvents()

            tcmain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {xPage})

            If tcmain.TabPages.Count = 2 Then

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Focuses the first tab whose Tag text equals the argument and returns True, or False when
    ''' none matches. A tab with no Tag makes ToString throw; the error is logged and the function
    ''' falls through with the default False.
    ''' </summary>
    Public Function selectTabPage(ByVal Tag As String) As Boolean

        Try

            Dim page As DevExpress.XtraTab.XtraTabPage

            For Each page In tcmain.TabPages
                If page.Tag.ToString = Tag Then
                    tcmain.SelectedTabPage = page
                    Return True
                End If
            Next

            Return False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Picks which menu items are enabled for the given tree node by calling one of three helpers,
    ''' chosen by the node's root Tag (LC, WF or DV). With no node, only StrMod "F" triggers a call;
    ''' the default "E" does nothing.
    ''' </summary>
    Public Sub MenuOnKeyUp(Optional ByVal fnode As TreeListNode = Nothing, Optional ByVal StrMod As String = "E")
        Try

            If fnode Is Nothing Then
                If StrMod = "F" Then
                    Call LCMenuEnableDisable(2, StrMod, "S")
                End If
                Exit Sub
            ElseIf fnode.RootNode.Tag = "LC" Then
                Select Case fnode.Tag
                    Case "LC", "MWN"
                        Call LCMenuEnableDisable(2, "E", "S")
                    Case "DT", "MD"
                        If fnode.Level = 1 Then
                            Call LCMenuEnableDisable(4, "E", "S")
                        Else
                            Call LCMenuEnableDisable(5, "E", "S")
                        End If
                    Case "MC"
                        If fnode.Level = 1 Then
                            Call LCMenuEnableDisable(2, "E", "S")
                        ElseIf fnode.Level = 2 Then
                            Call LCMenuEnableDisable(4, "E", "S")
                        Else
                            Call LCMenuEnableDisable(5, "E", "S")
                        End If
                    Case "MN"
                        If fnode.Level = 1 Then
                            Call LCMenuEnableDisable(2, "E", "S")
                        ElseIf fnode.Level = 2 Then
                            If fnode(0) = "Computers Near Me" Then
                                Call LCMenuEnableDisable(2, "E", "S")
                            Else
                                Call LCMenuEnableDisable(4, "E", "S")
                            End If
                        ElseIf fnode.Level = 3 Then
                            If fnode.ParentNode(0) = "Computers Near Me" Then
                                Call LCMenuEnableDisable(4, "E", "S")
                            Else
                                Call LCMenuEnableDisable(5, "E", "S")
                            End If
                        ElseIf fnode.Level = 5 Then
                            ' Level 5 is judged by the parent's Tag rather than by a column value.
                            If fnode.ParentNode.Tag = "MWN" Then
                                Call LCMenuEnableDisable(4, "E", "S")
                            Else
                                Call LCMenuEnableDisable(5, "E", "S")
                            End If
                        Else
                            Call LCMenuEnableDisable(5, "E", "S")
                        End If
                End Select
            ElseIf fnode.RootNode.Tag = "WF" Then
                ' The root Tag is already known to be WF here, so only the inner test matters. The
                ' WF root itself passes an empty parent tag, and every deeper node passes its
                ' parent's Tag.
                Select Case fnode.RootNode.Tag
                    Case "WF"
                        If fnode.Tag = "WF" Then
                            'code for root node of watch folder when right click 
                            MenuEnableDisableWatchFolder(2, fnode.Tag, fnode("Notes"), "")

                        Else

                            MenuEnableDisableWatchFolder(2, fnode.Tag, fnode("Notes"), fnode.ParentNode.Tag)
                        End If
                End Select

            ElseIf fnode.RootNode.Tag = "DV" Then

                ' The second argument comes from the suffix of the icon entry at the node's state
                ' image index: "Me" gives 1, "Others" gives 2, and any other suffix gives "0".
                If IconArrayMain(fnode.StateImageIndex).ToString.EndsWith("Me") Then

                    MenuEnableDisable(fnode.Tag, "S", 1, "0", "T", "E", "N")
                ElseIf IconArrayMain(fnode.StateImageIndex).ToString.EndsWith("Others") Then

                    MenuEnableDisable(fnode.Tag, "S", 2, "0", "T", "E", "N")

                Else
                    MenuEnableDisable(fnode.Tag, "S", "0", "0", "T", "E", "N")
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Leaves folder-search mode. It hides TrvTop, shows the explorer tree again, shrinks the top
    ''' panel back to 25 and restores the search box. After this, button 0 (tagged "Search") is
    ''' visible and button 1 is hidden.
    ''' </summary>
    Public Sub CloseFolderSearchTree()
        Try

            blnFolderSearch = False
            objMain.TrvTop.Visible = False
            objMain.trvExplorer.Visible = True
            objMain.pnlTreeTop.Height = 25
            objMain.mruSrchFldr.Text = "Folder Search"
            objMain.mruSrchFldr.ClosePopup()

            objMain.mruSrchFldr.Properties.Buttons.Item(0).Tag = "Search"
            objMain.mruSrchFldr.Properties.Buttons.Item(0).Visible = True
            objMain.mruSrchFldr.Properties.Buttons.Item(1).Visible = False
            mruSrchFldr.Focus()


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' A double click on a search result only closes the search tree; picking the result is done in
    ''' MouseUp.
    ''' </summary>
    Private Sub TrvTop_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrvTop.DoubleClick
        Try
            Call CloseFolderSearchTree()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only a left click on a cell or state image counts as picking a result. preNode keeps the
    ''' explorer focus from before the jump.
    ''' </summary>
    Private Sub TrvTop_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrvTop.MouseUp
        Dim ht As DevExpress.XtraTreeList.TreeListHitInfo

        Try
            TrvTop.Select()
            ht = TrvTop.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))

            If e.Button = Windows.Forms.MouseButtons.Left Then
                If ht.HitInfoType.ToString = "Cell" OrElse ht.HitInfoType.ToString = "StateImage" Then

                    blnClickOnGrid = False
                    preNode = trvExplorer.FocusedNode
                    ' The walk starts from the explorer's second top-level node (index 1); with
                    ' fewer than two roots Item(1) throws, and the error is logged before
                    ' FillTabPage is reached.
                    tempnode = trvExplorer.Nodes.Item(1)
                    SetTreeSearchNode(trvExplorer.Nodes.Item(1))


                    ' FillTabPage runs after SetTreeSearchNode has moved the explorer focus.
                    FillTabPage()

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Matches the focused search result's Tag against explorer nodes level by level. The Tag is
    ''' read as 10-character keys, each followed by one separator character, so the offset steps by
    ''' 11. It returns True once a key at the current level matches, whatever the deeper call finds.
    ''' When nothing matches, the function ends without setting a value.
    ''' </summary>
    Private Function SetTreeSearchNode(ByVal TempNode As TreeListNode)

        ' Static, so the offset into the search Tag carries across the recursive calls. It goes
        ' back to 0 when the last key matches, when no key matches, or when reading fails.
        Static i = 0

        Try
            For Each childnode As TreeListNode In TempNode.Nodes
                Dim tagName As String
                ' Nodes tagged "DR…" are keyed by the first 10 characters of their Path; any
                ' shorter Path throws, and the Catch resets the offset.
                If childnode.Tag.ToString.StartsWith("DR") Then
                    tagName = childnode("Path").ToString.Substring(0, 10)
                Else
                    tagName = childnode.Tag()
                End If

                ' Example: a 21-character Tag holds two keys. The first match moves i to 11, and
                ' 10 is not 21, so the walk recurses. The second match moves i to 22, and 21
                ' equals the length, so that node is focused.
                If tagName = TrvTop.FocusedNode.Tag.ToString.Substring(i, 10) Then
                    childnode.Expanded = True
                    i = i + 11

                    ' i - 1 equals the Tag length only after the last key, because the final key
                    ' has no separator after it.
                    If (i - 1) = TrvTop.FocusedNode.Tag.ToString.Length Then
                        trvExplorer.SetFocusedNode(childnode)
                        i = 0
                        Return True
                    Else
                        SetTreeSearchNode(childnode)
                        Return True
                    End If

                End If

            Next
            i = 0

        Catch ex As Exception
            i = 0
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' A left click on a cell or state image opens that node. It sets preNode, fills the tab,
    ''' clears the grid selection, updates menus and refreshes objDB. A left click anywhere else
    ''' puts the focus back on preNode.
    ''' </summary>
    Private Sub trvExplorer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvExplorer.MouseUp
        Dim ht As DevExpress.XtraTreeList.TreeListHitInfo
        Try

            trvExplorer.Select()
            ht = trvExplorer.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))

            If e.Button = Windows.Forms.MouseButtons.Left Then

                If ht.HitInfoType.ToString = "Cell" Or ht.HitInfoType.ToString = "StateImage" Then

                    blnClickOnGrid = False

                    preNode = trvExplorer.FocusedNode

                    Call FillTabPage()

                    gvActiveView.ClearSelection()

                    MenuOnKeyUp(trvExplorer.FocusedNode)
                    objDB.MemoryRefresh()
                Else
                    ' Clicking an expand button or empty space must not leave a different node
                    ' focused, so focus reverts to the last opened node.
                    trvExplorer.SetFocusedNode(preNode)
                End If

            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then

                If ht.HitInfoType.ToString = "Cell" Or ht.HitInfoType.ToString = "StateImage" Then
                    blnClickOnGrid = False
                    ' A right click first moves focus to the node under the cursor, so the menu
                    ' helpers below act on that node.
                    trvExplorer.SetFocusedNode(ht.Node)
                    If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        ' Exit Sub here also skips the SetMainForm and button-hiding steps at the
                        ' end of the method.
                        If trvExplorer.FocusedNode.Level = 0 Then Exit Sub
                        Dim StringName(0) As String
                        StringName(0) = trvExplorer.FocusedNode(1).ToString
                        Dim IsNetworkFolder As Boolean

                        Try
                            ' A child of the node whose second column holds this fixed identifier,
                            ' the LC root itself, and any level-1 node are marked not network.
                            ' Every deeper node is marked network.
                            If trvExplorer.FocusedNode.ParentNode(1) = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}" Then
                                IsNetworkFolder = False
                            ElseIf trvExplorer.FocusedNode.Tag = "LC" Then
                                IsNetworkFolder = False
                            Else
                                If trvExplorer.FocusedNode.Level = 1 Then
                                    IsNetworkFolder = False
                                Else
                                    IsNetworkFolder = True
                                End If
                            End If

                        Catch ex As Exception
                            ' If reading the parent fails, a warning naming the node's first
                            ' column is shown and the click is dropped without further changes.
                            DevExpress.XtraEditors.XtraMessageBox.Show(Message("A76") & "'" & trvExplorer.FocusedNode(0) & "'.", strDVTitleClient, MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                            Exit Sub
                        End Try
                    ElseIf trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                        If trvExplorer.FocusedNode.Level = 0 Then Exit Sub
                        Dim StringName(0) As String
                        StringName(0) = trvExplorer.FocusedNode(1).ToString
                        ' Within the WF tree only nodes tagged "SW" open a popup, shown at the
                        ' cursor's screen position.
                        Select Case trvExplorer.FocusedNode.Tag
                            Case "SW"
                                popupWF.ShowPopup(trvExplorer.PointToScreen(New System.Drawing.Point(e.X, e.Y)))
                        End Select

                    Else
                        ' In the context-menu path both the "Me" and "Others" suffixes pass 1,
                        ' unlike MenuOnKeyUp, which passes 2 for "Others".
                        If IconArrayMain(trvExplorer.FocusedNode.StateImageIndex).ToString.EndsWith("Me") Then

                            MenuEnableDisableTree(trvExplorer.FocusedNode.Tag, 1)
                        ElseIf IconArrayMain(trvExplorer.FocusedNode.StateImageIndex).ToString.EndsWith("Others") Then

                            MenuEnableDisableTree(trvExplorer.FocusedNode.Tag, 1)

                        Else
                            MenuEnableDisableTree(trvExplorer.FocusedNode.Tag, "0")
                        End If

                        ' MenuOnKeyUp runs after MenuEnableDisableTree, so its settings are
                        ' applied last before the popup opens.
                        MenuOnKeyUp(trvExplorer.FocusedNode)
                        PopupTreeList.ShowPopup(trvExplorer.PointToScreen(New System.Drawing.Point(e.X, e.Y)))
                    End If
                Else
                    trvExplorer.SetFocusedNode(preNode)
                End If
            End If

            ' Any click that did not exit early resets the main form and hides the page-navigation
            ' and open-file controls.
            SetMainForm()
            pnlPrevNext.Visible = False
            cmdOpenFile.Visible = False
            cmdPrevPg.Visible = False
            cmdNextPg.Visible = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

#Region "Menu Events"

    ''' <summary>
    ''' Shared by the menu bar item and the popup item. A fresh dialog is shown modally, then
    ''' disposed and the field cleared, so the Activate branch runs only when frmOpt is already
    ''' non-Nothing at click time.
    ''' </summary>
    Private Sub mnuOptions_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuOptions.ItemClick, popOption.ItemClick
        Try
            If frmOpt Is Nothing Then
                'new instance
                frmOpt = New frmOptions("General")
                frmOpt.ShowDialog()
                frmOpt.Dispose()
                frmOpt = Nothing
            Else
                'activate
                frmOpt.Activate()
                frmOpt.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Sets e.Effect for dragging node onto dropNode. Targets tagged LC, MWN or DV never accept a
    ''' drop, and level-1 MC and MN targets are also rejected.
    ''' </summary>
    Private Sub DropTreelistNodeEffect(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal dropNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef e As System.Windows.Forms.DragEventArgs)
        Try

            Select Case dropNode.Tag
                Case "LC", "MWN", "DV"
                    e.Effect = DragDropEffects.None
                Case "DT", "MD"
                    ' KeyState 9 is the left mouse button (1) plus Ctrl (8), which forces a copy.
                    If e.KeyState = 9 Then '9 for keystate of ctrl + c
                        e.Effect = DragDropEffects.Copy
                    Else
                        ' Mid(…, 1, 2) takes the drop path's first two characters, such as "C:".
                        ' Dragging "D:\a" onto "C:\b" copies, while a source on the same drive
                        ' moves.
                        If Not node("Path").ToString.StartsWith(Mid(dropNode("Path"), 1, 2)) Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    End If
                Case "MC"
                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                    Else
                        If e.KeyState = 9 Then '9 for keystate of ctrl + c
                            e.Effect = DragDropEffects.Copy
                        Else
                            If Not node("Path").ToString.StartsWith(Mid(dropNode("Path"), 1, 2)) Then
                                e.Effect = DragDropEffects.Copy
                            Else
                                e.Effect = DragDropEffects.Move
                            End If
                        End If
                    End If
                Case "MN"
                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                    ElseIf dropNode.Level = 2 Then
                        ' Among level-2 MN targets, only the two fixed "Folder" names are
                        ' rejected; the rest follow the usual Ctrl and drive rules.
                        If dropNode("Folder") = "Computers Near Me" OrElse dropNode("Folder") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                        Else
                            If e.KeyState = 9 Then '9 for keystate of ctrl + c
                                e.Effect = DragDropEffects.Copy
                            Else
                                If Not node("Path").ToString.StartsWith(Mid(dropNode("Path"), 1, 2)) Then
                                    e.Effect = DragDropEffects.Copy
                                Else
                                    e.Effect = DragDropEffects.Move
                                End If
                            End If
                        End If
                    ElseIf dropNode.Level = 3 Then
                        ' Level-3 MN targets under "Computers Near Me" reject drops, and every
                        ' other level-3 MN target always copies, whatever keys are held.
                        If dropNode.ParentNode("Folder") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    Else
                        ' Deeper MN targets reject drops when their parent is tagged MWN, and copy
                        ' otherwise.
                        If dropNode.ParentNode.Tag = "MWN" Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                Case Else
                    ' Any other target tag copies with Ctrl held or when dragging from the LC tree
                    ' into the DV tree, and moves otherwise.
                    If e.KeyState = 9 Then '9 for keystate of ctrl + c
                        e.Effect = DragDropEffects.Copy
                    ElseIf node.RootNode.Tag = "LC" AndAlso dropNode.RootNode.Tag = "DV" Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
