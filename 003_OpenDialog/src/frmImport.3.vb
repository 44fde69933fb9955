' Runs the folder-browsing part of an import dialog. A drop-down tree (trvDir), opened from an
' image combo, picks a location, and a list view (lvdrfl) shows that location's contents and
' decides whether OK is enabled. A click or Enter on a tree node branches on the node's Tag to a
' loader (DesktopFolder, fillmycomputer, Childfolder, mynetwork, micronet, EntireNetwork), updates
' the combo caption through setimage, and trims placeholder children. Changing the file type
' stores new filter text in StrFilterExt and reruns the node click, so the focused node is loaded
' again with that filter in place. The tree and list handlers share form-level state: prvnode,
' blnfocus, ItemNo, PrevItemNo and arrSelectedItems.
Imports Microsoft.Win32
Imports System.Environment
Imports System.Data
Imports System.Management
Imports System.Runtime.InteropServices
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports Shell32
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections
Imports System.Math
Imports System.Text.RegularExpressions

Partial Public Class frmImport
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Loads the focused node's location and resets the buttons. It runs on tree clicks and is also
    ''' called directly on Enter and after a file-type change, so it acts on whatever node has focus
    ''' at that moment. Hiding the tree first means one click both chooses a node and closes the
    ''' drop-down.
    ''' </summary>
    Private Sub trvdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvDir.Click
        Try
            trvDir.Visible = False
            ' Starts as the node's Tag. For a drive node at level 2 it is replaced further down
            ' with the drive text from column 1.
            strnamepath = trvDir.FocusedNode.Tag.ToString
            Dim currentNode As TreeListNode, prenxtNode As TreeListNode, prenxt As TreeListNode
            currentNode = trvDir.FocusedNode
            ' prvnode is where focus returns when Childfolder leaves blnfloppy set. A node whose
            ' column 1 is "A:\" is never stored, so that return can't land back on the A:\ node.
            If trvDir.FocusedNode IsNot prvnode Then
                If Not trvDir.FocusedNode(1) = "A:\" Then
                    prvnode = trvDir.FocusedNode
                End If
            End If
            WaitCursor()
            ' OK stays off until a list item is picked again in lvdrfl_Click or lvdrfl_MouseUp.
            btnOk.Enabled = False
            Select Case trvDir.FocusedNode.Tag.ToString()
                Case "DT"
                    DesktopFolder()
                    nidx = GetIconIDX("DT", "")
                    setimage("Desktop", nidx)
                    ' Skips MC-tagged children, then removes the first grandchild of the first
                    ' child that has children. It stops after that one child, and focus goes back
                    ' to the saved desktop node.
                    prenxt = trvDir.FocusedNode
                    For i As Integer = 0 To trvDir.FocusedNode.Nodes.Count - 1
                        If trvDir.FocusedNode.Nodes.Item(i).Tag = "MC" Then Continue For
                        If trvDir.FocusedNode.Nodes.Item(i).HasChildren Then
                            If trvDir.FocusedNode.Nodes.Item(i).Nodes.Count > 0 Then
                                trvDir.DeleteNode(trvDir.FocusedNode.Nodes.Item(i).Nodes.Item(0))
                            End If
                            Exit For
                        End If
                    Next
                    trvDir.SetFocusedNode(prenxt)
                    ' The Up button is off at this node, because it is the top of the tree.
                    btnUp.Enabled = False
                    btnNew.Enabled = True
                Case "MC"
                    ' Level 1 is the MC node itself. Level 2 nodes sit under it, and their column
                    ' 1 holds a drive path such as "C:\".
                    If trvDir.FocusedNode.Level = 1 Then
                        fillmycomputer()
                        btnUp.Enabled = True
                        btnNew.Enabled = False
                        nidx = GetIconIDX("MC", "")
                        setimage("My Computer", nidx)
                        ' DelNodes runs with the first tree node focused. Focus then returns to
                        ' currentNode, which was captured before any loading.
                        trvDir.SetFocusedNode(trvDir.MoveFirst())
                        DelNodes()
                        trvDir.SetFocusedNode(currentNode)
                    ElseIf trvDir.FocusedNode.Level = 2 Then
                        Childfolder(trvDir.FocusedNode.Item(1).ToString)
                        ' When Childfolder sets blnfloppy, the rest of the drive setup is skipped.
                        ' Focus goes to prvnode, or to the root if prvnode is unset, and the
                        ' Finally block still runs after the Return.
                        If blnfloppy Then
                            blnfloppy = False
                            If prvnode Is Nothing Then
                                trvDir.SetFocusedNode(trvDir.FocusedNode.RootNode)
                            Else
                                trvDir.SetFocusedNode(prvnode)
                            End If
                            DefaultCursorSB()
                            Return
                        End If
                        btnUp.Enabled = True
                        btnNew.Enabled = True
                        nidx = GetIconIDX("DR", trvDir.FocusedNode.Item(1).ToString)
                        setimage(trvDir.FocusedNode.Item(1).ToString, nidx)
                        trvDir.SetFocusedNode(trvDir.MoveFirst())
                        DelNodes()
                        trvDir.SetFocusedNode(currentNode)
                        ' For drives, strnamepath ends up as the drive text in column 1 rather
                        ' than the Tag.
                        strnamepath = trvDir.FocusedNode(1).ToString
                    End If
                Case "MN"
                    mynetwork("")
                    btnUp.Enabled = True
                    btnNew.Enabled = False
                    nidx = GetIconIDX("MN", "")
                    setimage("My Network Places", nidx)
                    If trvDir.FocusedNode.HasChildren Then
                        If trvDir.FocusedNode.Nodes.Count > 0 Then
                            trvDir.DeleteNode(trvDir.FocusedNode.Nodes.Item(0))
                        End If
                    End If
                    prenxtNode = trvDir.FocusedNode
                    DelNodes()
                    trvDir.SetFocusedNode(prenxtNode)
                Case "MWN"
                    ' Among MWN nodes, the one displayed as "Microsoft Windows Network" calls
                    ' micronet with True. Any other MWN node clears the list selection first and
                    ' calls it with False. Both pass image index 16.
                    If Not trvDir.FocusedNode.GetDisplayText(0) = "Microsoft Windows Network" Then
                        lvdrfl.SelectedItems.Clear()
                        micronet(gridList, False)
                        setimage(trvDir.FocusedNode.GetDisplayText(0), 16)
                        If trvDir.FocusedNode.HasChildren Then
                            If trvDir.FocusedNode.Nodes.Count > 0 Then
                                trvDir.DeleteNode(trvDir.FocusedNode.Nodes.Item(0))
                            End If
                        End If
                        btnNew.Enabled = False
                        btnUp.Enabled = True
                    Else
                        btnNew.Enabled = False
                        btnUp.Enabled = True
                        micronet(gridList, True)
                        setimage("Microsoft Windows Network", 16)
                        If trvDir.FocusedNode.HasChildren Then
                            If trvDir.FocusedNode.Nodes.Count > 0 Then
                                trvDir.DeleteNode(trvDir.FocusedNode.Nodes.Item(0))
                            End If
                        End If
                    End If
                Case "MD"
                    ' MD nodes list the folder path held in column 1 and caption the combo with
                    ' the node's column 0 value.
                    Childfolder(trvDir.FocusedNode.Item(1).ToString)
                    btnUp.Enabled = True
                    btnNew.Enabled = True
                    nidx = GetIconIDX("MD", "")
                    setimage(trvDir.FocusedNode.GetValue(0), nidx)
                    If trvDir.FocusedNode.HasChildren Then
                        If trvDir.FocusedNode.Nodes.Count > 0 Then
                            trvDir.DeleteNode(trvDir.FocusedNode.Nodes.Item(0))
                        End If
                    End If
                    prenxtNode = trvDir.FocusedNode
                    DelNodes()
                    trvDir.SetFocusedNode(prenxtNode)
                Case Else
                    ' Untyped nodes are told apart by display text: "Entire Network" in column 0,
                    ' "Shell" in column 2, and anything else is treated as a plain folder.
                    If trvDir.FocusedNode.GetDisplayText(0) = "Entire Network" Then
                        EntireNetwork()
                        If trvDir.FocusedNode.HasChildren Then
                            If trvDir.FocusedNode.Nodes.Count > 0 Then
                                trvDir.DeleteNode(trvDir.FocusedNode.Nodes.Item(0))
                            End If
                        End If
                        setimage("Entire Network", 8)
                        btnNew.Enabled = False
                        btnUp.Enabled = True
                    ElseIf trvDir.FocusedNode.GetDisplayText(2) = "Shell" Then
                        ' Shell nodes pass their own Tag to mynetwork, and the combo reuses the
                        ' node's StateImageIndex as its image.
                        mynetwork(trvDir.FocusedNode.Tag)
                        setimage(trvDir.FocusedNode.GetDisplayText(0), trvDir.FocusedNode.StateImageIndex)
                        If trvDir.FocusedNode.HasChildren Then
                            If trvDir.FocusedNode.Nodes.Count > 0 Then
                                trvDir.DeleteNode(trvDir.FocusedNode.Nodes.Item(0))
                            End If
                        End If
                        btnNew.Enabled = True
                        btnUp.Enabled = True
                    Else
                        Dim tmpNode As TreeListNode
                        tmpNode = trvDir.FocusedNode
                        ' Existing children are cleared so that Childfolder fills the node again
                        ' from scratch.
                        tmpNode.Nodes.Clear()
                        trvDir.SetFocusedNode(tmpNode)
                        Dim strd As String = trvDir.FocusedNode.Tag.ToString()
                        ' The caption is the last path segment of the Tag. For "C:\Data\Photos" it
                        ' is "Photos". For "C:\" the segment is empty, so the node's column 0
                        ' value is used instead.
                        strd = strd.Substring(strd.LastIndexOf("\") + 1)
                        nidx = GetIconIDX("FD", "")
                        If strd = "" Then
                            setimage(trvDir.FocusedNode.GetValue(0), nidx)
                        Else
                            setimage(strd, nidx)
                        End If
                        Childfolder(trvDir.FocusedNode.Item(1).ToString)
                        btnUp.Enabled = True
                    End If
            End Select

            ' blnfocus is set by the hover handler, so a node reached by hovering and then clicked
            ' is recorded in Node1. The flag is cleared each time.
            If blnfocus Then
                blnfocus = False
                Node1 = trvDir.FocusedNode
            End If

            trvDir.TopVisibleNodeIndex = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            ' The cursor is restored on every path, including the early floppy Return and any
            ' exception.
            DefaultCursorSB()
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Hovering moves tree focus to the node under the pointer, so a later click or Enter acts on
    ''' the hovered node. Every move also clears strNewFolderPath.
    ''' </summary>
    Private Sub trvDir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvDir.MouseMove
        Try
            strNewFolderPath = ""
            If Not trvDir.CalcHitInfo(New Drawing.Point(e.X, e.Y)).Node Is Nothing Then
                trvDir.FocusedNode = trvDir.CalcHitInfo(New Drawing.Point(e.X, e.Y)).Node
                blnfocus = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the drop-down tree. ExpandAll runs whether the tree was just shown or hidden.
    ''' </summary>
    Private Sub imgcmbDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgcmbDir.Click
        Try
            If trvDir.Visible = False Then
                trvDir.Visible = True
            Else
                trvDir.Visible = False
            End If
            trvDir.ExpandAll()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the file name's extension is accepted by StrFilterExt. The extension is
    ''' the text after the last dot, or the whole name when there is no dot (LastIndexOf gives -1,
    ''' plus 1 is 0). An exception leaves the default result, False.
    ''' </summary>
    Private Function FilterExtension(ByVal fname As String) As Boolean
        Try
            Dim stext As String = fname.Substring(fname.LastIndexOf(".") + 1)
            ' "lnk" is rejected whatever the filter says. The test is case-sensitive, so "A.LNK"
            ' is not caught here.
            If stext = "lnk" Then
                FilterExtension = False
                Exit Function
            End If
            ' A filter whose last pattern ends in ".*", such as "*.*", lets every extension
            ' through except "lnk".
            If StrFilterExt.Substring(StrFilterExt.LastIndexOf(".") + 1).ToLower = "*" Then
                stext = "*"
            End If
            ' The extension must appear whole after a "*." in the filter text. With "*.bmp,*.jpg",
            ' the extension "jpg" passes and "png" or "jp" does not.
            If stext = "*" OrElse Regex.IsMatch(StrFilterExt.ToLower, "\*\." & Regex.Escape(stext.ToLower) & "(?![a-z0-9_])") Then
                ' Case is ignored on both sides: "photo.JPG" against "*.bmp,*.jpg" lowercases
                ' "JPG" and matches "*.jpg".
                FilterExtension = True
            Else
                FilterExtension = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    Private Sub FillFileType()
        Dim strFileTypes() As String = {"All files (*.*)", "Graphics files (*.bmp,*.jpg,*.ico,*.png,*.gif,*.tif)"}
    End Sub

    Private Sub lkupFileType_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupFileType.EditValueChanged
        Try
            ' Looks up the bound row for the selected key and takes its column 0 as the filter
            ' text. If no row matches, drv is Nothing and the index throws into the Catch.
            Dim drv As DataRowView = CType(lkupFileType.Properties.GetDataSourceRowByKeyValue(lkupFileType.EditValue), DataRowView)
            StrFilterExt = drv(0).ToString

            ' Refreshes only when a node has focus, because trvdir_Click reads FocusedNode.Tag
            ' straight away.
            If Not trvDir.FocusedNode Is Nothing Then
                trvdir_Click(sender, e)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub imgcmbDir_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles imgcmbDir.KeyUp
        Try
            ' Up, Down or Space opens and expands the tree and moves focus to it, so arrows and
            ' Enter (trvdir_KeyUp) then drive it. Escape closes it.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Space Or e.KeyCode = Keys.Down Then
                trvDir.Visible = True
                trvDir.ExpandAll()
                trvDir.Focus()
            End If
            If e.KeyCode = Keys.Escape Then
                trvDir.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub trvdir_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvDir.KeyUp
        Try
            ' Enter on the tree acts like a click on the focused node.
            If e.KeyCode = Keys.Enter Then
                trvdir_Click(sender, e)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        ' Clicking the form background closes the drop-down tree.
        trvDir.Visible = False
    End Sub

    Private Sub lvdrfl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvdrfl.SelectedIndexChanged
        ' Changing the list selection closes the drop-down tree.
        trvDir.Visible = False
    End Sub

    Private Sub btnList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnList.Click

        Try
            ' BeginUpdate and EndUpdate stop the list from redrawing during the view change. Only
            ' the other view's button is left enabled.
            lvdrfl.BeginUpdate()

            lvdrfl.View = View.List

            lvdrfl.EndUpdate()

            btnList.Enabled = False
            btnDetails.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btnList_Click: it switches to Details and leaves only the List button enabled.
    ''' </summary>
    Private Sub btnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetails.Click
        Try
            lvdrfl.BeginUpdate()

            lvdrfl.View = View.Details

            lvdrfl.EndUpdate()

            btnList.Enabled = True
            btnDetails.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub lvdrfl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvdrfl.Click
        Try
            trvDir.Visible = False
            ' Records the first selected item's Tag and Text for later use and enables OK. With
            ' nothing selected, OK is turned off.
            If lvdrfl.SelectedItems.Count > 0 Then
                btnOk.Enabled = True
                strdfid = lvdrfl.SelectedItems(0).Tag
                strdfname = lvdrfl.SelectedItems(0).Text
                Return
            End If
            btnOk.Enabled = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' After SetFolders opens the double-clicked entry, Ctrl-click tracking is reset so that
    ''' selections from the old listing are forgotten.
    ''' </summary>
    Private Sub lvdrfl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvdrfl.DoubleClick
        Try
            SetFolders()
            arrSelectedItems = Nothing
            PrevItemNo = 0
            ItemNo = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Works out the selection highlighting and the OK state again after each mouse release, using
    ''' Ctrl and Shift flags that are set elsewhere on the form. It returns at once for an empty
    ''' list.
    ''' </summary>
    Private Sub lvdrfl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvdrfl.MouseUp
        Try
            Dim blnchk As Boolean = False
            If lvdrfl.Items.Count = 0 Then
                Exit Sub
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' On a right-click, the selected Tags are copied into a local array. For a single
                ' selection, MC and MN Tags are replaced with fixed strings and an MD Tag with the
                ' user's Documents path.
                Dim Itm As Short = 0, blnRoot As Boolean = False
                Dim arrSelectdItems() As String
                btnOk.Enabled = False
                If lvdrfl.SelectedItems.Count = 1 Then
                    ReDim arrSelectdItems(0)
                    arrSelectdItems(0) = lvdrfl.SelectedItems(0).Tag.ToString
                    Select Case arrSelectdItems(0)
                        Case "MC"
                            arrSelectdItems(0) = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
                            blnchk = True
                        Case "MN"
                            arrSelectdItems(0) = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}"
                        Case "MD"
                            arrSelectdItems(0) = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    End Select
                ElseIf lvdrfl.SelectedItems.Count > 1 Then
                    ReDim arrSelectdItems(lvdrfl.SelectedItems.Count - 1)
                    For i As Short = 0 To lvdrfl.SelectedItems.Count - 1
                        arrSelectdItems(Itm) = lvdrfl.SelectedItems(i).Tag.ToString
                        Itm = Itm + 1
                    Next
                End If
            End If
            ' OK is forced off while the current location is an MN, MWN or EN node, or while the
            ' combo shows My Computer.
            If trvDir.FocusedNode.Tag = "MN" Or imgcmbDir.Text = "My Computer" Or trvDir.FocusedNode.Tag = "MWN" Or trvDir.FocusedNode.Tag = "EN" Then
                btnOk.Enabled = False
            End If
            ' My Computer allows only single selection, and every other location allows multiple
            ' selection.
            If imgcmbDir.Text = "My Computer" Then
                lvdrfl.MultiSelect = False
            Else
                lvdrfl.MultiSelect = True
            End If
            ' ItemNo becomes the index under the pointer. A release over empty space leaves it at
            ' its previous value.
            If Not lvdrfl.GetItemAt(e.X, e.Y) Is Nothing Then
                ItemNo = lvdrfl.GetItemAt(e.X, e.Y).Index
            End If
            ' A release over empty space while Ctrl-tracked items exist only resets the colours
            ' through SetDefaultColor.
            If lvdrfl.GetItemAt(e.X, e.Y) Is Nothing Then
                If Not arrSelectedItems Is Nothing Then
                    If arrSelectedItems.Count >= 1 Then
                        SetDefaultColor()
                        Exit Sub
                    End If
                End If
            ElseIf lvdrfl.GetItemAt(e.X, e.Y).Selected Then
                ' Ctrl-release on a selected item appends its index to arrSelectedItems, which is
                ' created on first use. The list can hold the same index more than once.
                If blnCtrlKeyPresed = True Then
                    If arrSelectedItems Is Nothing Then
                        arrSelectedItems = New ArrayList
                    End If
                    arrSelectedItems.Add(ItemNo)
                    Exit Sub
                End If
            End If
            ' A plain release with neither Ctrl nor Shift on a different item deselects the
            ' previous item and turns it white. Because PrevItemNo 0 skips this step, item 0 is
            ' never cleared here.
            If (Not PrevItemNo = 0) Then
                If ((Not blnCtrlKeyPresed) And (Not blnShiftKeyPressed)) Then
                    If ItemNo <> PrevItemNo Then
                        lvdrfl.Items(PrevItemNo).BackColor = Color.White
                        lvdrfl.Items(PrevItemNo).Selected = False
                    End If
                End If
            End If
            If lvdrfl.Items.Count = 1 Then
                If ItemNo > 0 Then
                    lvdrfl.Items(ItemNo).Selected = False
                    lvdrfl.Items(ItemNo).BackColor = Color.White
                    Exit Sub
                End If
            End If
            If lvdrfl.SelectedItems.Count > 0 Then
                btnOk.Enabled = True
            Else
                btnOk.Enabled = False
            End If
            ' Each selected item is checked until one disables OK. That happens for a location
            ' that is My Computer, MN or EN; for an item with more than four subitems whose column
            ' 2 reads "Folder Shortcut" or is empty; or for an item captioned My Computer or My
            ' Network Places.
            If Not lvdrfl.SelectedItems.Count <= 0 Then
                Dim i As Integer = 0
                For i = 0 To lvdrfl.SelectedItems.Count - 1
                    If trvDir.FocusedNode(0).ToString = "My Computer" Or trvDir.FocusedNode.Tag = "MN" Or trvDir.FocusedNode.Tag = "EN" Then
                        btnOk.Enabled = False
                        Exit For
                    Else
                        btnOk.Enabled = True
                    End If
                    If lvdrfl.SelectedItems(i).SubItems.Count > 4 Then
                        If (lvdrfl.SelectedItems(i).SubItems(2).Text = "Folder Shortcut") Or _
                                (lvdrfl.SelectedItems(i).SubItems(2).Text = "") Then
                            btnOk.Enabled = False
                            Exit For
                        End If
                    End If
                    If lvdrfl.SelectedItems(i).Text = "My Computer" Or _
                            (lvdrfl.SelectedItems(i).Text = "My Network Places") Then
                        btnOk.Enabled = False
                        Exit For
                    End If
                Next
            End If
            ' Only the Shift flag is cleared on release. The Ctrl flag keeps its value.
            blnShiftKeyPressed = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the list again for a given Tag without going through the tree-click logic. MN and MWN
    ''' do nothing, MC reloads the drives and then drvCurr, and any unrecognised Tag is treated as a
    ''' folder path after the same display-text checks that trvdir_Click uses.
    ''' </summary>
    Private Sub lvrefresh(ByVal strntag As String)
        Try
            Select Case strntag
                Case "DT"
                    ' The DT case rebuilds the whole tree: it clears all nodes, then runs
                    ' InitSystem and DesktopFolder again.
                    trvDir.ClearNodes()
                    InitSystem()
                    DesktopFolder()
                    btnNew.Enabled = True
                Case "MC"
                    fillmycomputer()
                    Childfolder(drvCurr)
                Case "MN"
                Case "MWN"
                Case "MD"
                    Childfolder(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
                Case Else
                    If trvDir.FocusedNode.GetDisplayText(0) = "Entire Network" Then
                        EntireNetwork()
                        Exit Sub
                    End If
                    If trvDir.FocusedNode.GetDisplayText(2) = "Shell" Then
                        mynetwork(trvDir.FocusedNode.Tag)
                        Exit Sub
                    End If
                    Childfolder(strntag)
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Sorts by the clicked column and marks that column's caption with "&gt; " for ascending or
    ''' "&lt; " for descending. For example, "Name" becomes "&gt; Name", a second click gives "&lt;
    ''' Name", and a third goes back to ascending. Clicking another column strips the old marker and
    ''' starts the new column ascending.
    ''' </summary>
    Private Sub lvdrfl_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvdrfl.ColumnClick
        Dim clickedCol As ColumnHeader = lvdrfl.Columns(e.Column)
        Dim st As SortOrder

        If m_SortingColumn Is Nothing Then
            st = SortOrder.Ascending
        Else
            If clickedCol.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    st = SortOrder.Descending
                Else
                    st = SortOrder.Ascending
                End If
            Else
                st = Windows.Forms.SortOrder.Ascending
            End If

            ' Removes the two-character marker. This works because every caption stored in
            ' m_SortingColumn was given a prefix by this method.
            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = clickedCol

        If st = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If

        ' A new comparer holding the column index and order replaces the old one, and Sort applies
        ' it straight away.
        lvdrfl.ListViewItemSorter = New ListViewComparer(e.Column, st)
        lvdrfl.Sort()

    End Sub

End Class
