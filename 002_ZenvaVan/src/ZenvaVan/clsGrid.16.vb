' Handles keyboard and load events for the explorer grid and its thumbnail layout view, and offers
' helpers that rewrite descendant tree paths and remove a grid row by ID. The key handlers
' coordinate through shared Boolean flags such as blnDeleteAction, blnNobtn, blnRename and
' blnEnterPress, which KeyUp reads and resets. KeyDown records whether Ctrl alone was pressed.
' KeyUp dispatches Delete, Enter, F2, Ctrl+A and the context-menu key, then refreshes status-bar
' captions and menu states through objMain. Each method catches its exceptions, logs them, and
' shows them only when show_error is set.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio

Namespace ZenvaVan

Partial Public Class clsGrid
    'Update the paths of child nodes for recursive renaming
    Public Function RenameTreeListNodes(ByVal parentNode As TreeListNode, ByVal strOldPath As String, ByVal strNewPath As String)
        ' Walks the subtree depth first and rewrites only the descendants' Path cells, not
        ' parentNode's own; every occurrence of strOldPath is replaced, case-sensitively. For
        ' example, with old "A\B" and new "A\C", a child path "A\B\D" becomes "A\C\D". A Nothing
        ' parent leaves everything unchanged.
        Try
            If Not parentNode Is Nothing Then
                For Each tlnChild As TreeListNode In parentNode.Nodes
                    tlnChild("Path") = Replace(tlnChild("Path"), strOldPath, strNewPath, , , vbBinaryCompare)
                    RenameTreeListNodes(tlnChild, strOldPath, strNewPath)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
    Public Sub gvExplorer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvexplorer.KeyUp, gvExplorer.KeyUp
        Try
            ' In a search tab, key releases are ignored unless blnSearchThread is True.
            If CBool(objMain.tcmain.SelectedTabPage.Tag = "<Search>" And blnSearchThread = False) = True Then Exit Sub
            If e.KeyCode = Keys.Delete Then
                blnDeleteAction = True
                objMain.DeleteEvent()
                ' After the delete, focus is handed back to a tree only when blnNobtn is False, so
                ' the menus follow the tree instead of the grid.
                If blnNobtn = False Then
                    If Len(Trim(objMain.tcmain.SelectedTabPage.Text)) > 0 Then
                        If Trim(objMain.tcmain.SelectedTabPage.Text) = "Search" Then
                            objMain.trvSearch.Focus()
                            objMain.MenuOnKeyUp(Nothing, "S")
                        End If
                    End If
                    ' blnClickOnGrid marks a delete started from the grid; the explorer tree menus
                    ' are refreshed once and the mark is cleared.
                    If blnClickOnGrid = True Then
                        objMain.trvExplorer.Focus()
                        objMain.MenuEnableDisable(objMain.trvExplorer.FocusedNode.Tag, "S", "0", "0", "T", "E", "N")
                        blnClickOnGrid = False
                    End If
                End If
            End If
            ' An Enter that follows a delete, or a Delete with blnNobtn set, replays the grid
            ' click and stops, but only when blnNobtn is True; otherwise processing continues
            ' below.
            If (e.KeyCode = Keys.Enter And blnDeleteAction = True) Or (e.KeyCode = Keys.Delete And blnNobtn) Then
                If blnNobtn = True Then
                    blnDeleteAction = False
                    gvExplorer_Click(sender, e)
                    Exit Sub
                End If
            ElseIf e.KeyCode = Keys.Enter And blnDeleteAction = False Then
                ' Enter with no pending delete stops at once when the focused row carries no ID.
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")) = Nothing Then
                    Exit Sub
                Else
                    Dim _ID As String = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString
                    ' And binds tighter than Or here, so the test is "exactly one of DR or FD
                    ' prefixes" or blnNobtn False. Tracing both branches, blnNobtn True always
                    ' ends in clearing it and exiting, while blnNobtn False lets Enter reach the
                    ' open-file step below.
                    If _ID.StartsWith("DR") And _ID.StartsWith("FD") = False Or _ID.StartsWith("DR") = False And _ID.StartsWith("FD") Or blnNobtn = False Then
                        If blnNobtn Then
                            blnNobtn = False
                            Exit Sub
                        End If
                    Else
                        blnNobtn = False
                        Exit Sub
                    End If
                End If
            End If
            If objMain.gvActiveView IsNot Nothing Then
                Dim intSelectedRows As Integer
                Dim _ID As String = CType(objMain.gvActiveView.GetRowCellValue(0, objMain.gvActiveView.Columns(0)), String)
                intSelectedRows = objMain.gvActiveView.SelectedRowsCount
                ' The selection count caption is refreshed on every key release that gets this
                ' far, while the total count is refreshed only in search tabs.
                objMain.BarStaticLeftPane.Caption = intSelectedRows & " Objects Selected"
                If CBool(objMain.tcmain.SelectedTabPage.Tag = "<Search>") = True Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
                End If
            End If

            Select Case e.KeyCode
                ' Navigation keys and Escape end inline renaming by making the view read-only
                ' again; the GridView cast for InvertSelection is made only outside thumbnail
                ' mode.
                Case Keys.Up, Keys.Down, Keys.Escape
                    blnRename = False
                    objMain.gvActiveView.OptionsBehavior.Editable = False
                    If blnthumbnail = False Then
                        CType(objMain.gvActiveView, GridView).OptionsSelection.InvertSelection = False
                    End If
                Case Keys.F2
                    If objMain.gvActiveView.SelectedRowsCount = 1 Then
                        ' IDs longer than 10 characters are never renamed, and checked-out objects
                        ' are skipped as well.
                        If (objMain.gvActiveView.GetFocusedRowCellValue("ID")).ToString.Length > 10 Then
                            Exit Sub
                        Else
                            If Not IsCheckOut(objMain.gvActiveView.GetFocusedRowCellValue("ID")) Then
                                objMain.RenameObjectFromGrid()
                            End If
                        End If
                    End If
                Case Keys.Enter
                    ' blnEnterPress swallows exactly one Enter: it is cleared and nothing else
                    ' happens.
                    If blnEnterPress = True Then
                        blnEnterPress = False
                        Exit Sub
                    End If
                    ' An Enter that finishes a rename only closes editing and does not open the
                    ' object.
                    If blnRename = True Or blnEnterOnRename = True Then
                        blnRename = False
                        blnEnterOnRename = False
                        objMain.gvActiveView.OptionsBehavior.Editable = False
                        If blnthumbnail = False Then
                            CType(objMain.gvActiveView, GridView).OptionsSelection.InvertSelection = False
                        End If
                    Else
                        WaitCursor()
                        ' If blnOpenFile is already set, the flag is consumed instead of opening
                        ' again; a failed open shows message A64. The wait cursor is restored
                        ' either way.
                        If objMain.blnOpenFile = False Then
                            If clsFile.FileOpen(False, "", Nothing, False) = False Then
                                XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK)
                            End If
                        Else
                            objMain.blnOpenFile = False
                        End If
                        DefaultCursorSB()
                    End If
                Case Keys.A
                    If e.Control = True Then
                        ' Selecting everything also disables the note window's edit button.
                        objMain.gvActiveView.SelectAll()
                        objMain.DocNoteWindow.EnableEditButton = False
                    End If
                Case Keys.Apps
                    Dim gvInfo As GridViewInfo
                    Dim ri As GridRowInfo

                    ' The context-menu key is turned into a synthetic right-click 15 pixels right
                    ' and 10 pixels down from the top-left corner of the focused card or row, so
                    ' gvExplorer_MouseUp shows the same menu as a mouse click.
                    If blnthumbnail = True Then
                        ' In the thumbnail view the focused card stands in for the row.
                        For Each card As DevExpress.XtraGrid.Views.Layout.LayoutViewCard In CType(lvexplorer.GetViewInfo(), DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewInfo).VisibleCards
                            If card.RowHandle = lvexplorer.FocusedRowHandle Then gvExplorer_MouseUp(sender, New MouseEventArgs(MouseButtons.Right, 1, card.Bounds.X + 15, card.Bounds.Y + 10, 0))
                        Next
                        Exit Select
                    End If
                    gvInfo = CType(objMain.gvActiveView, GridView).GetViewInfo

                    ri = gvInfo.GetGridRowInfo(objMain.gvActiveView.FocusedRowHandle)
                    ' A focused row that is scrolled out of view has no row info, so no menu
                    ' appears.
                    If ri IsNot Nothing Then gvExplorer_MouseUp(sender, New MouseEventArgs(MouseButtons.Right, 1, ri.Bounds.X + 15, ri.Bounds.Y + 10, 0))
                Case Else

            End Select

            ' After arrow navigation, the menus follow the new selection: search tabs use mode
            ' "S", a local root tagged "LC" uses ClickOnLocalGrid, and everything else uses mode
            ' "E".
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                If CBool(objMain.tcmain.SelectedTabPage.Tag = "<Search>") = True Then
                    objMain.GridSelectionMenu(False, "S", "N", False)
                Else
                    If objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        objMain.ClickOnLocalGrid()
                    Else
                        objMain.GridSelectionMenu(False, "E", "N", False)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gdExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdExplorer.Load
        Try
            ' The total-objects caption is shown only for ordinary folder tabs; new, task and
            ' search tabs get an empty caption.
            If objMain.tcmain.SelectedTabPage.Tag <> "<New Tab>" And objMain.tcmain.SelectedTabPage.Tag <> "<Task>" And objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                ' An empty grid gets the literal "Total Objects: 0 " caption, with its trailing
                ' space, and returns early.
                If objMain.gvActiveView.RowCount = 0 Then
                    objMain.barStaticTotal.Caption = "Total Objects: 0 "
                    Exit Sub
                End If
                If CBool(objMain.trvExplorer.FocusedNode.Tag = "DV" Or objMain.trvExplorer.FocusedNode.Tag = "LC" Or objMain.trvExplorer.FocusedNode.Tag = "DR") = True Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
                Else
                    objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
                End If
            Else
                objMain.barStaticTotal.Caption = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub gvExplorer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvexplorer.KeyDown, gvExplorer.KeyDown
        Try
            ' blncntrl is True only when the key itself is Ctrl; a combination such as Ctrl+A
            ' reports KeyCode A, so the flag becomes False.
            If e.KeyCode = Keys.ControlKey Then
                blncntrl = True
            Else
                blncntrl = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub deleteRow(ByVal strFolderID As String)
        ' With rows selected, only the selection is searched: the first selected row whose ID
        ' matches strFolderID exactly (binary comparison) is deleted, rows with a DBNull ID are
        ' skipped, and the loop stops after one deletion.
        Dim irow() As Integer = objMain.gvActiveView.GetSelectedRows()
        Dim I As Long
        Try
            If irow.Length > 0 Then
                For I = 0 To irow.Length - 1
                    If objMain.gvActiveView.GetRowCellValue(irow(I), objMain.gvActiveView.Columns("ID")) IsNot DBNull.Value Then
                        If StrComp(objMain.gvActiveView.GetRowCellValue(irow(I), objMain.gvActiveView.Columns("ID")), strFolderID, CompareMethod.Binary) = 0 Then
                            objMain.gvActiveView.DeleteRow(irow(I))
                            Exit For
                        End If
                    End If
                Next
            Else
                ' Without a selection, the first row whose ID equals strFolderID is deleted, and
                ' only when the focused tree node has a tag. The ".." row has no ID and never
                ' matches.
                If objMain.trvExplorer.FocusedNode.Tag Is Nothing = False Then
                    Dim i1 As Long
                    For i1 = 0 To objMain.gvActiveView.RowCount - 1
                        ' Convert.ToString lets rows whose ID is DBNull or Nothing be compared
                        ' without throwing, and at most one matching row is deleted.
                        If Convert.ToString(objMain.gvActiveView.GetRowCellValue(i1, objMain.gvActiveView.Columns("ID"))) = strFolderID Then
                            objMain.gvActiveView.DeleteRow(i1)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
