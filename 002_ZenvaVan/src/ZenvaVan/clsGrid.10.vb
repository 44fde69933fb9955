' Handles mouse input on the explorer grid, which shows items either as rows or, when blnthumbnail
' is True, as cards in a layout view. MouseDown records the pressed point in HitPoint and sets
' blnDragOrSelect to say whether the next moves should start a drag or a row-by-row selection;
' MouseMove then acts on that choice. DoubleClick reuses HitPoint to tell a double-click on a row
' or card from one elsewhere in the grid. It then opens, checks out or navigates to the item,
' choosing the action from the active tab, the root tag of the focused explorer tree node, and the
' row's Tag, Path, Name and ID cells. Folder navigation ends in FolderOpenByPath or
' FolderOpenByName, which focus a tree node and refill the grid.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors.Repository
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports GalbeRio


Namespace ZenvaVan
Partial Public Class clsGrid

    ''' <summary>
    ''' Serves both gvExplorer and lvexplorer, but every cell read goes through objMain.gvActiveView
    ''' rather than the sender. Search-tab rows are handled first; any case that does not exit there
    ''' falls through to the general handling keyed on the focused tree node.
    ''' </summary>
    Public Sub gvExplorer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvExplorer.DoubleClick, lvexplorer.DoubleClick
        Dim blnCheck As Boolean = False
        Dim blnFileCheckout As Boolean = False
        Dim selectednode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim id As String
        Dim arr_Renamed As String()
        Dim intCount As Integer
        Dim strFullPath As String
        Dim iResult As Integer
        Try

            ' The handler does nothing at all while blnSearchThread is False.
            If blnSearchThread = False Then Exit Sub
            ' e is cast to MouseEventArgs so that right-button double-clicks can be ignored; if
            ' the cast fails, the outer Catch logs the exception.
            If DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(CType(e, System.Windows.Forms.MouseEventArgs)).Button = Windows.Forms.MouseButtons.Right Then Exit Sub
            ' Selecting the focused row means SelectedRowsCount is nonzero whenever a row has
            ' focus, which the search-tab test below relies on.
            objMain.gvActiveView.SelectRow(objMain.gvActiveView.FocusedRowHandle)
            If objMain.gvActiveView.SelectedRowsCount > 0 AndAlso objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                ' A Tag of "b" marks a folder result: the tree is moved to that folder instead of
                ' opening anything in the grid.
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Tag")) = "b" Then
                    blnSearchThread = True
                    Dim strDestPath As String
                    strDestPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                    Dim nodes As DevExpress.XtraTreeList.Nodes.TreeListNode
                    ' FindNodeByFieldValue only finds nodes that are already loaded, so a deep
                    ' result may not be found on the first try.
                    nodes = objMain.trvExplorer.FindNodeByFieldValue("Path", strDestPath)
                    If nodes Is Nothing Then
                        ' If any ancestor cannot be found, selectednode becomes Nothing and the
                        ' next access throws; the empty Catch leaves nodes as Nothing, so the
                        ' double-click then has no effect.
                        Try
                            ' Example: "C:\A\B\C" splits into four parts; the loop visits "C:",
                            ' "C:\A" and "C:\A\B", filling each one that has no children, and the
                            ' search after the loop then finds "C:\A\B\C".
                            arr_Renamed = strDestPath.Split("\")
                            ' The bound of Length - 2 stops before the last part, which is the
                            ' target folder itself.
                            For intCount = 0 To arr_Renamed.Length - 2
                                If intCount = 0 Then
                                    selectednode = objMain.trvExplorer.FindNodeByFieldValue("Path", arr_Renamed(intCount))
                                Else
                                    ' Each step builds the child's path from the previous node's
                                    ' Path cell, so every ancestor must be found for the next step
                                    ' to work.
                                    selectednode = objMain.trvExplorer.FindNodeByFieldValue("Path", selectednode("Path") & "\" & arr_Renamed(intCount))
                                End If
                                ' A node with no first child is loaded through clsTree.FillFolder
                                ' so that the next level can be searched.
                                If selectednode.FirstNode Is Nothing Then
                                    clsTree.FillFolder(selectednode)
                                End If
                            Next
                            nodes = objMain.trvExplorer.FindNodeByFieldValue("Path", strDestPath)
                        Catch ex As Exception
                        End Try
                    End If
                    If Not nodes Is Nothing Then
                        objMain.trvExplorer.SetFocusedNode(nodes)
                        ' When selectTabPage returns False, the last tab page is selected instead,
                        ' and the page is then refilled for the focused node.
                        If objMain.selectTabPage(strDestPath) = False Then
                            objMain.tcmain.SelectedTabPage = objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 1)
                        End If
                        objMain.setModuleContext("Explorer")
                        objMain.FillTabPage()
                    End If

                    ' Folder results always end the handler here, whether or not the node was
                    ' found.
                    Exit Sub
                ElseIf objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Tag")) = "C" Then
                    ' The hit test uses the point stored by MouseDown or MouseMove, and casts the
                    ' active view according to the thumbnail mode.
                    If blnthumbnail = False Then
                        If CType(objMain.gvActiveView, DevExpress.XtraGrid.Views.Grid.GridView).CalcHitInfo(HitPoint).InRow Then
                            blnCheck = True
                        Else
                            blnCheck = False
                        End If
                    Else
                        If CType(objMain.gvActiveView, DevExpress.XtraGrid.Views.Layout.LayoutView).CalcHitInfo(HitPoint).InCard Then
                            blnCheck = True
                        Else
                            blnCheck = False
                        End If
                    End If
                    ' A double-click outside any row or card skips this block and continues into
                    ' the general handling below.
                    If blnCheck = True Then
                        Call WaitCursor()
                        strFullPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                        ' Read permission is checked from the row's SEID and OWNERID cells; if it
                        ' is refused, message A49 is shown instead.
                        If (FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), RIGHT.READ, Nothing, Nothing)) = True Then
                            Try
                                ' iResult encodes the action: 1 checks out, 0 opens, and -1 does
                                ' nothing. A row whose Check Out cell holds a value is always just
                                ' opened.
                                If IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Check Out"))) = False Then
                                    iResult = 0
                                Else
                                    ' An empty OnDblClickCheckoutFile setting means no choice has
                                    ' been remembered, so the user is asked.
                                    If getXml("OnDblClickCheckoutFile") = "" Then
                                        blnFileCheckout = True
                                    Else
                                        blnFileCheckout = False
                                    End If
                                    If blnFileCheckout = True Then
                                        Dim frmcheckinview As frmCheckinViewOpt
                                        frmcheckinview = New frmCheckinViewOpt
                                        If frmcheckinview.ShowDialog() = DialogResult.OK Then
                                            ' The selected option index feeds the mapping below: 0
                                            ' opens, 1 checks out, and any other index leads to
                                            ' neither action.
                                            iResult = frmcheckinview.rdoOption.SelectedIndex
                                            ' A remembered choice is saved as text, "False" for
                                            ' index 0 and "True" for any other index, and is read
                                            ' back with CBool below.
                                            If frmcheckinview.chkDonotRem.Checked = True Then
                                                If iResult = 0 Then
                                                    editXml("OnDblClickCheckoutFile", "False", False)
                                                Else
                                                    editXml("OnDblClickCheckoutFile", "True", False)
                                                End If
                                            End If
                                        Else
                                            ' Cancelling the dialog sets -1, so neither check-out
                                            ' nor open runs.
                                            iResult = -1
                                        End If
                                        frmcheckinview.Dispose()
                                    Else
                                        ' A stored "True" checks out and "False" opens; other text
                                        ' makes CBool throw, and the Catch below then opens the
                                        ' file.
                                        If CBool(getXml("OnDblClickCheckoutFile")) = True Then
                                            iResult = 1
                                        Else
                                            iResult = 0
                                        End If
                                    End If
                                End If
                                If iResult = 1 Then
                                    Call clsFile.CheckOut(False)
                                Else
                                    If iResult = 0 Then
                                        ' This FileOpen call passes no path; when it does not
                                        ' return True, message A64 is shown.
                                        If clsFile.FileOpen(False, "", Nothing, False) <> True Then
                                            XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK)
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                ' CBool throws InvalidCastException when the stored
                                ' OnDblClickCheckoutFile value is not boolean text; in that case
                                ' the file is simply opened. Any other exception is logged and
                                ' shown when error display is on.
                                If ex.ToString.StartsWith("System.InvalidCastException") = True Then
                                    If clsFile.FileOpen(False, "", Nothing, False) <> True Then
                                        XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK)
                                    End If
                                Else
                                    WriteLog(ex.ToString)
                                    If show_error = True Then MsgBox(ex.ToString)
                                End If
                            End Try

                        Else
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        ' The cursor set by WaitCursor is restored on every route through this
                        ' block, and the handler ends here.
                        Call DefaultCursorSB()
                        Exit Sub
                    End If
                End If
            End If
            ' General handling: the same row or card hit test as above decides whether anything
            ' happens.
            If blnthumbnail = False Then
                If CType(objMain.gvActiveView, DevExpress.XtraGrid.Views.Grid.GridView).CalcHitInfo(HitPoint).InRow Then
                    blnCheck = True
                Else
                    blnCheck = False
                End If
            Else
                If CType(objMain.gvActiveView, DevExpress.XtraGrid.Views.Layout.LayoutView).CalcHitInfo(HitPoint).InCard Then
                    blnCheck = True
                Else
                    blnCheck = False
                End If
            End If

            If blnCheck = True Then
                ' The root tag of the focused tree node selects the behaviour; root tags other
                ' than "LC", "WF" and "DV" do nothing.
                selectednode = objMain.trvExplorer.FocusedNode
                Select Case selectednode.RootNode.Tag
                    Case "LC"
                        ' The ".." row stands for the parent. Because IO.File.Exists("..") is
                        ' False, it always goes to the folder handling below.
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name")) = ".." Then
                            strFullPath = ".."
                        Else
                            strFullPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                        End If
                        If IO.File.Exists(strFullPath) Then
                            clsFile.FileOpen(strFullPath, False, True, "", False)
                        Else
                            ' Within an "LC" tree, the focused node's own tag decides how a
                            ' non-file row is opened.
                            Select Case selectednode.Tag
                                Case "LC"
                                    FolderOpenByPath(selectednode, strFullPath)
                                Case "DT", "MD"
                                    ' For these node tags, row handle 0 always navigates to the
                                    ' parent node, whatever its name; other rows open by path.
                                    If objMain.gvActiveView.FocusedRowHandle = 0 Then
                                        objMain.trvExplorer.SetFocusedNode(selectednode.ParentNode)
                                        objMain.FillTabPage()
                                    Else
                                        FolderOpenByPath(selectednode, strFullPath)
                                    End If
                                Case "MC"
                                    If objMain.gvActiveView.FocusedRowHandle = 0 Then
                                        objMain.trvExplorer.SetFocusedNode(selectednode.ParentNode)
                                        objMain.FillTabPage()
                                    Else
                                        FolderOpenByPath(selectednode, strFullPath)
                                    End If
                                ' For these node tags, ".." goes up; any other row is matched by
                                ' its Name cell against the children's Folder values through
                                ' FolderOpenByName, not by path.
                                Case "MN", "MWN"
                                    If strFullPath = ".." Then
                                        objMain.trvExplorer.SetFocusedNode(selectednode.ParentNode)
                                        objMain.FillTabPage()
                                    Else
                                        strFullPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name"))
                                        FolderOpenByName(selectednode, strFullPath)
                                    End If
                            End Select
                        End If
                    ' The "WF" tree has two fixed entries, recognised by the text in the first
                    ' column, and each one refills the grid with its own list.
                    Case "WF"
                        If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns(0)) = "Server Watch Folders" Then
                            objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FindNodeByFieldValue("Folder", "Server Watch Folders"))
                            fillserverWF(Nothing)
                        ElseIf objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns(0)) = "Collect Folders" Then
                            objMain.trvExplorer.SetFocusedNode(objMain.trvExplorer.FindNodeByFieldValue("Folder", "Collect Folders"))
                            FillLocalWF(Nothing)
                        Else
                            ' Under a "DW" node the Name cell is used as the path. A Tag of "c"
                            ' opens it as a file; anything else opens it as a folder.
                            If selectednode.Tag = "DW" Then
                                strFullPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name"))
                                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Tag")) = "c" Then
                                    clsFile.FileOpen(strFullPath, False, True, "", False)
                                Else
                                    FolderOpenByPath(selectednode, strFullPath)
                                End If
                            ElseIf selectednode.Tag = "SW" Then
                                ' Under an "SW" node the Path cell is used, and the file system
                                ' decides whether it is a file or a folder.
                                strFullPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                                If IO.File.Exists(strFullPath) Then
                                    clsFile.FileOpen(strFullPath, False, True, "", False)
                                Else
                                    FolderOpenByPath(selectednode, strFullPath)
                                End If

                            ElseIf objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Name") = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID") Then
                                strFullPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path")
                                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Tag")) = "c" Then
                                    clsFile.FileOpen(strFullPath, False, True, "", False)
                                Else
                                    FolderOpenByPath(selectednode, strFullPath)
                                End If
                            Else
                                strFullPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path")
                                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Tag")) = "c" Then
                                    ' This branch calls the FileOpen overload that takes no path,
                                    ' although strFullPath was read just above.
                                    clsFile.FileOpen(False, "", Nothing, False)
                                Else
                                    FolderOpenByPath(selectednode, strFullPath)
                                End If
                            End If
                        End If
                    Case "DV"
                        strFullPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path"))
                        ' Under a root-level "DV" node, every row is opened as a folder by path,
                        ' without checking for ".." or the ID.
                        If selectednode.Level = 0 Then
                            FolderOpenByPath(selectednode, strFullPath)
                        ElseIf objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Name")) = ".." Then
                            objMain.trvExplorer.SetFocusedNode(selectednode.ParentNode)
                            objMain.FillTabPage()
                        Else
                            ' The first two characters of the ID choose the action: "FD" is a
                            ' folder, "FL" is a file, and anything else does nothing. A DBNull ID
                            ' gives an empty string, so nothing happens.
                            id = Mid(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString, 1, 2)
                            If id = "FD" Then
                                FolderOpenByPath(selectednode, strFullPath)
                            ElseIf id = "FL" Then
                                ' A file here uses the same check-out or open decision as search
                                ' file results, but without the FileFolderRight read check.
                                Call WaitCursor()

                                Try
                                    If IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Check Out"))) = False Then
                                        iResult = 0
                                    Else
                                        If getXml("OnDblClickCheckoutFile") = "" Then
                                            blnFileCheckout = True
                                        Else
                                            blnFileCheckout = False
                                        End If
                                        If blnFileCheckout = True Then
                                            Dim frmcheckinview As frmCheckinViewOpt
                                            frmcheckinview = New frmCheckinViewOpt
                                            If frmcheckinview.ShowDialog() = DialogResult.OK Then
                                                iResult = frmcheckinview.rdoOption.SelectedIndex
                                                If frmcheckinview.chkDonotRem.Checked = True Then
                                                    If iResult = 0 Then
                                                        editXml("OnDblClickCheckoutFile", "False", False)
                                                    Else
                                                        editXml("OnDblClickCheckoutFile", "True", False)
                                                    End If
                                                End If
                                            Else
                                                iResult = -1
                                            End If
                                            frmcheckinview.Dispose()
                                        Else
                                            If CBool(getXml("OnDblClickCheckoutFile")) = True Then
                                                iResult = 1
                                            Else
                                                iResult = 0
                                            End If
                                        End If
                                    End If

                                    If iResult = 1 Then
                                        Call clsFile.CheckOut(False)
                                    Else
                                        If iResult = 0 Then
                                            If clsFile.FileOpen(False, "", Nothing, False) <> True Then
                                                XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK)
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' As in the search branch, a CBool failure on the stored
                                    ' setting falls back to opening the file.
                                    If ex.ToString.StartsWith("System.InvalidCastException") = True Then
                                        If clsFile.FileOpen(False, "", Nothing, False) <> True Then
                                            XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK)
                                        End If
                                    Else
                                        WriteLog(ex.ToString)
                                        If show_error = True Then MsgBox(ex.ToString)
                                    End If
                                End Try
                                Call DefaultCursorSB()
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            ' Any other exception in the handler is logged, and shown when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the child of node whose Folder value matches strPath: it focuses that child, fills the
    ''' grid from it, and records the access time in the database. When no child matches, nothing
    ''' happens.
    ''' </summary>
    Public Sub FolderOpenByName(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal strPath As String)
        Try

            Dim nodes As DevExpress.XtraTreeList.Nodes.TreeListNodes
            ' The node is expanded before its Nodes collection is read.
            node.Expanded = True
            nodes = node.Nodes
            Dim nod As DevExpress.XtraTreeList.Nodes.TreeListNode
            For Each nod In nodes
                ' Only the first child whose Folder text compares equal to strPath is used,
                ' because the loop exits after the first match.
                If StrComp(nod("Folder").ToString, strPath) = 0 Then
                    objMain.trvExplorer.SetFocusedNode(nod)
                    FillGrid(nod)
                    ' The FOLDERID key is the last path segment of the Folder value, with single
                    ' quotes doubled for the SQL literal. The time comes from GetServerDateTime
                    ' formatted as MM-dd-yyyy H:mm:ss, so 9 o'clock is written as 9:00:00 with no
                    ' leading zero.
                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERACCESSEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "' where FOLDERID ='" & IO.Path.GetFileName(nod("Folder").ToString).Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    Exit For
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the state that MouseMove and DoubleClick read: the hit info for the pressed row or
    ''' card, the drag-or-select mode, blnMouseDown and HitPoint.
    ''' </summary>
    Private Sub gdExplorer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdExplorer.MouseDown
        Try

            If e.Button = Windows.Forms.MouseButtons.Left Then

                If blnthumbnail = True Then
                    lvhitinfo = lvexplorer.CalcHitInfo(New Point(e.X, e.Y))
                    ' A negative row handle means the press was not on a data row, so the hit info
                    ' is cleared and the next moves select rows instead of dragging.
                    If lvhitinfo.RowHandle < 0 Then
                        lvhitinfo = Nothing
                        blnDragOrSelect = False
                    Else
                        blnDragOrSelect = True
                    End If
                Else
                    hitInfo = gvExplorer.CalcHitInfo(New Point(e.X, e.Y))
                    If hitInfo.RowHandle < 0 Then
                        hitInfo = Nothing
                        blnDragOrSelect = False
                    Else
                        blnDragOrSelect = True
                    End If
                End If
            End If
            ' blnMouseDown and HitPoint are set for any button, not only the left one.
            blnMouseDown = True 'Added- To select multiple rows using multi selection option
            HitPoint.X = e.X
            HitPoint.Y = e.Y
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With the left button held, either starts a drag once the pointer leaves the drag box around
    ''' the pressed point, or sweeps selection across rows, toggling each new row the pointer
    ''' enters.
    ''' </summary>
    Private Sub gdExplorer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdExplorer.MouseMove
        Dim dragRect As Rectangle
        Dim dragRectl As Rectangle

        ' row keeps the last toggled row handle between calls. It starts at 0, so entering row 0
        ' first causes no toggle.
        Static row As Integer
        Try

            ' Moves without the left button held do nothing.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If blnDragOrSelect Then
                    If blnthumbnail = True Then
                        If lvhitinfo Is Nothing Then
                            Return
                        End If
                        ' The drag box is DragSize centred on the pressed point. Example: with a 4
                        ' by 4 DragSize and a press at (100,50), the box spans x 98 to 101 and y
                        ' 48 to 51, so a move to (102,50) starts the drag.
                        Dim dragRect0Size As New Point(lvhitinfo.HitPoint.X - SystemInformation.DragSize.Width / 2, lvhitinfo.HitPoint.Y - SystemInformation.DragSize.Height / 2)
                        dragRect = New Rectangle(dragRect0Size, System.Windows.Forms.SystemInformation.DragSize)
                        If Not dragRect.Contains(New Point(e.X, e.Y)) Then
                            Dim dragobjects(1) As Object

                            ' A drag starts only when the press was on a card and the focused tree
                            ' is not a "WF" tree. The payload is a two-element array holding the
                            ' row handle and the grid control.
                            If lvhitinfo.InCard Then
                                If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "WF" Then
                                    dragobjects(0) = lvhitinfo.RowHandle
                                    dragobjects(1) = gdExplorer
                                    ' DoDragDrop does not return until the drag operation ends.
                                    gdExplorer.DoDragDrop(dragobjects, DragDropEffects.All)
                                End If
                            End If
                            Return
                        End If
                    Else
                        If hitInfo Is Nothing Then
                            Return
                        End If


                        Dim dragRectlSize As New Point(hitInfo.HitPoint.X - SystemInformation.DragSize.Width / 2, hitInfo.HitPoint.Y - SystemInformation.DragSize.Height / 2)
                        dragRectl = New Rectangle(dragRectlSize, System.Windows.Forms.SystemInformation.DragSize)
                        If Not dragRectl.Contains(New Point(e.X, e.Y)) Then
                            Dim dragobjects(1) As Object
                            If hitInfo.InRow Then
                                If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "WF" Then
                                    dragobjects(0) = hitInfo.RowHandle
                                    dragobjects(1) = gdExplorer
                                    gdExplorer.DoDragDrop(dragobjects, DragDropEffects.All)
                                End If
                            End If
                        End If
                    End If

                    ' In drag mode, the selection sweep below is never reached.
                    Return
                End If
                'Added-- To select multiple rows at a time- using MultiSelect option in grid
                If blnMouseDown Then
                    Dim hitinfo1 As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
                    ' The selection sweep always hit-tests gvExplorer, even in thumbnail mode.
                    hitinfo1 = gvExplorer.CalcHitInfo(New Point(e.X, e.Y))

                    ' "RowCell" is the name of the hit-test value for a data cell; pointers over
                    ' headers or empty space change nothing except HitPoint.
                    If hitinfo1.HitTest.ToString = "RowCell" Then
                        ' Staying on the same row returns early, so a row is toggled only once per
                        ' entry. Example: sweeping from row 3 to row 4 selects row 4, or unselects
                        ' it if it was already selected.
                        If row <> hitinfo1.RowHandle Then
                            'Removed selected rows from list if multiple rows are selected, else it will select the current row only
                            If gvExplorer.IsRowSelected(hitinfo1.RowHandle) = False Then
                                gvExplorer.SelectRow(hitinfo1.RowHandle)
                                row = hitinfo1.RowHandle
                            Else
                                gvExplorer.UnselectRow(hitinfo1.RowHandle)
                                row = hitinfo1.RowHandle
                            End If
                        Else
                            Return
                        End If
                    End If
                    ' HitPoint follows the pointer, so a later double-click tests the last
                    ' recorded position rather than the original press.
                    HitPoint.X = e.X
                    HitPoint.Y = e.Y
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
