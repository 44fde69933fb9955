' Handles keyboard, load and selection events for the explorer grid, keeping the status-bar
' captions (objects selected, total objects, flag, path) in step with the grid. Keys are sent on
' to delete, rename, open, select-all and context-menu actions. The handlers share module-level
' flags such as blnNobtn, blnDeleteAction, blnRename, blnEnterPress, blnClickOnGrid and
' blnSearchThread, so one event's outcome depends on what earlier events left in them. Row 0 may
' be a ".." parent entry, which is left out of counts and select-all. deleteRow removes the first
' grid row whose ID matches a given value.
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.Office.Interop
Imports System.Math
Imports DevExpress.XtraGrid
Imports System.Security.AccessControl
Imports DevExpress.XtraTreeList

Namespace DranoLia
Partial Public Class clsGrid
    ''' <summary>
    ''' Steps run in a fixed order: the search guard, delete handling, Enter after a delete, the
    ''' status-bar refresh, per-key actions, the right panel, and finally the menu refresh for arrow
    ''' keys.
    ''' </summary>
    Public Sub gvExplorer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvExplorer.KeyUp
        Try

            ' On a search tab, every key is ignored while blnSearchThread is False.
            If objMain.tcMain.SelectedTabPage.Tag = "<Search>" And Not blnSearchThread Then
                Exit Sub
            End If
            If e.KeyCode = Keys.Delete Then
                blnDeleteAction = True
                ' blnNobtn is read right after this call, so its value here is whatever
                ' DeleteEvent leaves in it.
                objMain.DeleteEvent()    ' Check Delete Permissions
                If blnNobtn = False Then   'If has permission to delete
                    ' On the Search tab, focus goes to the search tree and the menu is rebuilt in
                    ' "S" mode.
                    If Len(Trim(objMain.tcMain.SelectedTabPage.Text)) > 0 AndAlso Trim(objMain.tcMain.SelectedTabPage.Text) = "Search" Then
                        objMain.trvSearch.Focus()
                        objMain.MenuOnKeyUp(Nothing, "S")
                    End If
                    ' After a delete started from a grid click, focus returns to the explorer tree
                    ' and the menu is rebuilt for its node. The flag is cleared so this happens
                    ' only once.
                    If blnClickOnGrid Then
                        objMain.trvExplorer.Focus()
                        objMain.MenuEnableDisable(objMain.trvExplorer.FocusedNode.Tag, "S", "0", "0", "T", "E", "N")
                        blnClickOnGrid = False
                    End If
                End If
            End If

            ' If Enter follows a delete and blnNobtn is False, neither branch acts and handling
            ' falls through to the code below.
            If (e.KeyCode = Keys.Enter And blnDeleteAction = True) Or (e.KeyCode = Keys.Delete And blnNobtn = True) Then
                If blnNobtn = True Then
                    blnDeleteAction = False
                    gvExplorer_Click(sender, e)
                    Exit Sub
                End If
            ElseIf e.KeyCode = Keys.Enter And blnDeleteAction = False Then
                ' A focused row with no ID value ends handling for Enter.
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")) = Nothing Then
                    Exit Sub
                Else
                    Dim strID As String = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString
                    ' Taken together, both branches mean that when blnNobtn is True it is cleared
                    ' and handling stops, whatever the ID is. For example, "DR01" and "XY01" both
                    ' exit. When blnNobtn is False, handling continues.
                    If (strID.StartsWith("DR") And Not strID.StartsWith("FD")) Or (Not strID.StartsWith("DR") And strID.StartsWith("FD")) Or blnNobtn = False Then
                        If blnNobtn = True Then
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
                ' If row 0 holds ".." and is selected, it is not counted. For example, 3 selected
                ' rows including ".." show "2 Objects Selected".
                Dim strFocusRowValue As String = objMain.gvActiveView.GetRowCellValue(0, objMain.gvActiveView.Columns(0))
                Dim intSelectedRows As Integer = objMain.gvActiveView.SelectedRowsCount()
                If strFocusRowValue = ".." And objMain.gvActiveView.IsRowSelected(0) Then
                    intSelectedRows = intSelectedRows - 1
                End If
                objMain.BarStaticLeftPane.Caption = intSelectedRows & " Objects Selected"
                If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
                End If
            End If

            ' Up, Down and Escape leave rename mode by making the grid read-only again.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Escape Then
                blnRename = False
                objMain.gvActiveView.OptionsBehavior.Editable = False
                objMain.gvActiveView.OptionsSelection.InvertSelection = False
            ElseIf e.KeyCode = Keys.F2 Then
                ' Rename runs only for a single selected row whose ID passes the length check and
                ' for which IsCheckOut returns False.
                If objMain.gvActiveView.SelectedRowsCount = 1 Then
                    'to block rename for Document version
                    If objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString().Length > 10 Then
                        Exit Sub
                    End If
                    If Not IsCheckOut(objMain.gvActiveView.GetFocusedRowCellValue("ID")) Then
                        objMain.RenameObjectFromGrid()
                    End If
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                ' blnEnterPress swallows exactly one Enter. An Enter that ends a rename only
                ' restores the read-only grid.
                If blnEnterPress = True Then
                    blnEnterPress = False
                    Exit Sub
                Else
                    If blnRename = True Or blnEnterOnRename = True Then
                        blnRename = False
                        blnEnterOnRename = False
                        objMain.gvActiveView.OptionsBehavior.Editable = False
                        objMain.gvActiveView.OptionsSelection.InvertSelection = False
                        Exit Sub
                    End If
                    WaitCursor()
                    ' If objMain.blnOpenFile is already True, it is cleared and the open is
                    ' skipped this time. Otherwise FileOpen runs and a message is shown if it
                    ' returns False.
                    If objMain.blnOpenFile = False Then
                        If clsFile.FileOpen(False, False) = False Then
                            XtraMessageBox.Show(Message("A64"), strDVTitle.ToString, MessageBoxButtons.OK)
                        End If
                    Else
                        objMain.blnOpenFile = False
                    End If
                    DefaultCursorProf()
                End If
            ElseIf e.KeyData = (Keys.A Or Keys.Control) Then
                If objMain.gvActiveView.GetRowCellValue(0, objMain.gvActiveView.Columns("Name")) = ".." Then
                    ' Selecting from row 1 to RowCount-1 keeps the ".." parent row out of the
                    ' selection.
                    objMain.gvActiveView.SelectRange(1, objMain.gvActiveView.RowCount - 1)
                Else
                    objMain.gvActiveView.SelectAll()
                End If
            ElseIf e.KeyCode = Keys.Apps Then
                ' The context-menu key fakes a right-click 15 by 10 pixels inside the focused row
                ' and passes it to the MouseUp handler. Nothing happens when the view has no row
                ' info for that row.
                Dim vi As GridViewInfo = objMain.gvActiveView.GetViewInfo()
                Dim ri As GridRowInfo = vi.GetGridRowInfo(objMain.gvActiveView.FocusedRowHandle)
                If ri IsNot Nothing Then
                    gvExplorer_MouseUp(sender, New MouseEventArgs(MouseButtons.Right, 1, ri.Bounds.X + 15, ri.Bounds.Y + 10, 0))
                End If
            End If

            ' Under the "DV" root, every key except F2 refreshes the right panel when exactly one
            ' row is selected.
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" And Not e.KeyCode = Keys.F2 Then
                If objMain.gvActiveView.SelectedRowsCount = 1 Then
                    objMain.ShowRightPanelProfile()
                End If
            End If

            ' Arrow keys rebuild the menus: "S" mode on a search tab, ClickOnLocalGrid under the
            ' "LC" root, and "E" mode otherwise.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.GridSelectionMenu(False, "S", "N", False)
                ElseIf objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                    objMain.ClickOnLocalGrid()
                Else
                    objMain.GridSelectionMenu(False, "E", "N", False)
                End If
            End If

        Catch ex As Exception
            ' Exceptions are logged and shown to the user only when Show_Error is True.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the total-objects caption when the grid loads. New Tab, Task and Search tabs get an
    ''' empty caption.
    ''' </summary>
    Private Sub gdExplorer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles gdExplorer.Load
        Try
            If objMain.tcMain.SelectedTabPage.Tag <> "<New Tab>" AndAlso objMain.tcMain.SelectedTabPage.Tag <> "<Task>" AndAlso objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                If objMain.gvActiveView.RowCount = 0 Then
                    objMain.barStaticTotal.Caption = "Total Objects: 0 "
                    Exit Sub
                End If
                If objMain.trvExplorer.FocusedNode.Tag = "DV" Or objMain.trvExplorer.FocusedNode.Tag = "LC" Then
                    objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
                Else
                    ' Outside "DV" and "LC" nodes, one row is taken off for the ".." entry, with a
                    ' floor of zero. For example, 5 rows show "Total Objects: 4".
                    objMain.barStaticTotal.Caption = "Total Objects: " & IIf(objMain.gvActiveView.RowCount - 1 < 0, 0, objMain.gvActiveView.RowCount - 1)
                End If
            Else
                objMain.barStaticTotal.Caption = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' blncntrl is True only when the most recent key pressed down was Ctrl itself. Any other key
    ''' clears it.
    ''' </summary>
    Private Sub gvExplorer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvExplorer.KeyDown
        Try
            If e.KeyCode = Keys.ControlKey Then
                blncntrl = True
            Else
                blncntrl = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' When rows are selected, only those rows are searched for the ID. Otherwise every row is
    ''' scanned, provided the focused tree node has a tag.
    ''' </summary>
    Public Sub deleteRow(ByVal strFolderID As String)
        Dim strFullString As Integer()
        strFullString = objMain.gvActiveView.GetSelectedRows()
        Try
            If strFullString.Length > 0 Then
                For lngCount As Long = 0 To (strFullString.Length - 1)
                    ' Rows whose ID is DBNull are skipped before StrComp compares the ID with
                    ' strFolderID.
                    If Not objMain.gvActiveView.GetRowCellValue(strFullString(lngCount), objMain.gvActiveView.Columns("ID")) Is System.DBNull.Value Then
                        If StrComp(objMain.gvActiveView.GetRowCellValue(strFullString(lngCount), objMain.gvActiveView.Columns("ID")), strFolderID) = 0 Then
                            objMain.gvActiveView.DeleteRow(strFullString(lngCount))
                            Exit For
                        End If
                    End If
                Next
            Else
                If objMain.trvExplorer.FocusedNode.Tag IsNot Nothing Then
                    ' Only the first row with a matching ID is deleted. The ".." row has no ID and
                    ' never matches.
                    For lngRowIndex As Long = 0 To objMain.gvActiveView.RowCount - 1
                        If Convert.ToString(objMain.gvActiveView.GetRowCellValue(lngRowIndex, objMain.gvActiveView.Columns("ID"))) = strFolderID Then
                            objMain.gvActiveView.DeleteRow(lngRowIndex)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when blnSearchThread and blnClickOnGrid are both True and the focused row has a
    ''' Name value.
    ''' </summary>
    Private Sub gvExplorer_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles gvExplorer.SelectionChanged
        Try
            If blnSearchThread = False Then
                Exit Sub
            End If
            If blnClickOnGrid Then
                If objMain.gvActiveView.GetFocusedRowCellValue("Name") Is Nothing Then
                    Exit Sub
                End If
                If gvExplorer.SelectedRowsCount = 1 Then
                    objMain.ShowRightPanelProfile()
                    ' With one row selected, the flag caption shows that row's FLAGNAME, or is
                    ' blank when FLAGNAME is DBNull.
                    objMain.BarStaticblnk.Caption = IIf(Not IsDBNull(gvExplorer.GetRowCellValue(gvExplorer.GetSelectedRows()(0), "FLAGNAME")), "Flag: " & gvExplorer.GetRowCellValue(gvExplorer.GetSelectedRows()(0), "FLAGNAME"), "")
                ElseIf gvExplorer.SelectedRowsCount = 0 OrElse gvExplorer.SelectedRowsCount >= 2 Then
                    ' With no rows or several rows selected, SetMainForm runs and the flag caption
                    ' is cleared.
                    SetMainForm()
                    objMain.BarStaticblnk.Caption = ""
                End If

                If gvExplorer IsNot Nothing Then
                    ' Selection counts come from gvExplorer, while the ID used for the path below
                    ' comes from objMain.gvActiveView.
                    Dim strFocusRowValue As String = gvExplorer.GetRowCellValue(0, gvExplorer.Columns(0))
                    Dim intSelectedRows As Integer = gvExplorer.SelectedRowsCount()
                    If strFocusRowValue = ".." And Me.gvExplorer.IsRowSelected(0) Then
                        intSelectedRows = intSelectedRows - 1
                    End If
                    objMain.BarStaticLeftPane.Caption = intSelectedRows & " Objects Selected"
                    If intSelectedRows = 1 And Not strFocusRowValue = ".." And objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                        ' The first 10 characters of the ID are passed to GetPath with "N". The
                        ' result is split on '>' and its second segment is shown as caption and
                        ' hint. An ID shorter than 10 characters, or a path without '>', throws
                        ' and ends up in the catch block.
                        Dim strPath() As String = GetPath(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 10), "N").Split(">"c)
                        objMain.BarStaticblnk.Caption = "Melranex\" & strPath(1)
                        objMain.BarStaticblnk.Hint = "Melranex\" & strPath(1)
                    Else
                        objMain.BarStaticblnk.Hint = ""
                    End If
                    If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                        objMain.barStaticTotal.Caption = "Total Objects: " & objMain.gvActiveView.RowCount
                    End If
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub

End Class
End Namespace
