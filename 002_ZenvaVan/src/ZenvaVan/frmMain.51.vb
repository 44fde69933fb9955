' Context menus and popup actions for the version, relation and shortcut grids shown beside the
' explorer view. All three grids share one popup menu, popbtmpnl. Each right-click first resets
' its items through visibility_PopBtmPnl, using the grid control's upper-cased name, and then
' hides or shows items based on the focused row. The Apps key reuses the right-click path by
' faking a mouse event over the focused row. The item handlers act on whichever tab is selected:
' remove a relation, jump to an item's folder in the explorer tree, or open a file. blnClickOnGrid
' decides whether the "current" item comes from the active grid or from the tree.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DVPPropertiesType = DVProIPC.DVPPropertiesType

Imports System.Data.SqlClient
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors.Repository
Imports System.IO
Imports Microsoft.Win32
Imports GalbeRio
Imports DevExpress.XtraTreeList

Imports System.Drawing.Printing
Imports DevExpress.XtraRichEdit.Commands
Imports System.ComponentModel
Imports System.Threading.Thread


Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs on every focus change, so VERSIONNOTE stays read-only whichever row becomes focused;
    ''' errors are always logged and only shown when show_error is set.
    ''' </summary>
    Private Sub gvVersion_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvVersion.FocusedRowChanged
        Try
            gvVersion.Columns("VERSIONNOTE").OptionsColumn.AllowEdit = False
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If show_error Then
                MessageBox.Show(Ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvVersion_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvVersion.KeyUp
        ' The Apps (context menu) key builds a right-button event 15 px right of and 10 px below
        ' the focused row's top-left corner, so the hit test in gvVersion_MouseUp lands inside
        ' that row; no row info for the focused handle means no menu.
        If e.KeyCode = Keys.Apps Then
            Dim _GridViewInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = gvVersion.GetViewInfo
            Dim rowInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridRowInfo
            rowInfo = _GridViewInfo.GetGridRowInfo(gvVersion.FocusedRowHandle)
            If Not rowInfo Is Nothing Then
                gvVersion_MouseUp(sender, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Right, 1, rowInfo.Bounds.X + 15, rowInfo.Bounds.Y + 10, 0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the version context menu, hiding Delete and Make Current when the focused row holds
    ''' the highest version number in dsInfo's VERSION table.
    ''' </summary>
    Private Sub gvVersion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvVersion.MouseUp
        Dim _gridHit As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Dim _pageId As Integer
        Dim _maxpage As Object
        Try
            If gvVersion.RowCount > 0 Then
                _gridHit = gvVersion.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
                ' Only a right-click whose hit-test result equals 6 opens the menu; other clicks
                ' and empty grids fall through silently.
                If e.Button = Windows.Forms.MouseButtons.Right And _gridHit.HitTest = 6 Then
                    ' Max over the column values as Object; if the table has no rows the result is
                    ' Nothing and _pageId keeps its default of 0.
                    _maxpage = (From n As DataRow In dsInfo.Tables("VERSION") _
                                Select n.Item("VERSION")).Max()
                    If Not _maxpage Is Nothing Then
                        _pageId = CInt(_maxpage)
                    End If
                    ' Reset the shared menu for this grid before the per-row changes below, which
                    ' would otherwise be overwritten.
                    visibility_PopBtmPnl(gvVersion.GridControl.Name.ToUpper)
                    ' Compares the focused row, not the clicked point; e.g. with versions 1, 2 and
                    ' 3, a focused row of version 3 hides both items and a row of version 1 shows
                    ' them.
                    If gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, "VERSION") = _pageId Then
                        popbtmDel.Visibility = BarItemVisibility.Never
                        popbtmMkCrnt.Visibility = BarItemVisibility.Never
                    Else
                        popbtmDel.Visibility = BarItemVisibility.Always
                        popbtmMkCrnt.Visibility = BarItemVisibility.Always
                    End If
                    ' The popup opens at the current cursor position, not at the event
                    ' coordinates, so the Apps key path still pops up where the mouse is.
                    popbtmpnl.ShowPopup(System.Windows.Forms.Control.MousePosition)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same keyboard-to-mouse bridge as gvVersion_KeyUp, but wrapped in its own error handling.
    ''' </summary>
    Private Sub gvRelation_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvRelation.KeyUp
        Dim rowInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridRowInfo
        Try
            If e.KeyCode = Keys.Apps Then
                Dim _GridViewInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = gvRelation.GetViewInfo
                rowInfo = _GridViewInfo.GetGridRowInfo(gvRelation.FocusedRowHandle)
                If Not rowInfo Is Nothing Then
                    gvRelation_MouseUp(sender, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Right, 1, rowInfo.Bounds.X + 15, rowInfo.Bounds.Y + 10, 0))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the relation menu: View only for non-folder rows, and check-out items based on the
    ''' row's CHECKOUTBY owner.
    ''' </summary>
    Private Sub gvRelation_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvRelation.MouseUp
        Dim _gridHit As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Try
            If gvRelation.RowCount > 0 Then
                _gridHit = gvRelation.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
                If e.Button = Windows.Forms.MouseButtons.Right And _gridHit.HitTest = 6 Then
                    visibility_PopBtmPnl(gvRelation.GridControl.Name.ToUpper)
                    ' Rows whose FFID starts with "FD" lose View; every other row gets it.
                    If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID").StartsWith("FD") Then
                        popbtmview.Visibility = BarItemVisibility.Never
                    Else
                        popbtmview.Visibility = BarItemVisibility.Always
                    End If
                    ' Folder rows (FFID starting with "FD") end up with all three check-out items
                    ' hidden in the Else branch.
                    If Not (gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID")).ToString.StartsWith("FD") Then
                        ' A non-null CHECKOUTBY means the file is already checked out, so Check
                        ' Out is hidden and Undo Checkout is offered to anyone.
                        If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "CHECKOUTBY") IsNot DBNull.Value Then
                            ' Check In appears only when the current user, strUserId, is the one
                            ' holding the checkout.
                            If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "CHECKOUTBY") = strUserId Then
                                popbtmCheckIn.Visibility = BarItemVisibility.Always
                            Else
                                popbtmCheckIn.Visibility = BarItemVisibility.Never
                            End If
                            popbtmUndoCheckout.Visibility = BarItemVisibility.Always
                            popbtmCheckout.Visibility = BarItemVisibility.Never
                        Else
                            popbtmCheckIn.Visibility = BarItemVisibility.Never
                            popbtmUndoCheckout.Visibility = BarItemVisibility.Never
                            popbtmCheckout.Visibility = BarItemVisibility.Always
                        End If
                    Else
                        popbtmCheckIn.Visibility = BarItemVisibility.Never
                        popbtmUndoCheckout.Visibility = BarItemVisibility.Never
                        popbtmCheckout.Visibility = BarItemVisibility.Never
                    End If
                    popbtmpnl.ShowPopup(System.Windows.Forms.Control.MousePosition)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same Apps-key bridge as the other grids, feeding gvShortcuts_MouseUp.
    ''' </summary>
    Private Sub gvShortcuts_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvShortcuts.KeyUp
        Dim rowInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridRowInfo
        Try
            If e.KeyCode = Keys.Apps Then
                Dim _GridViewInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = gvShortcuts.GetViewInfo
                rowInfo = _GridViewInfo.GetGridRowInfo(gvShortcuts.FocusedRowHandle)
                If Not rowInfo Is Nothing Then
                    gvShortcuts_MouseUp(sender, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Right, 1, rowInfo.Bounds.X + 15, rowInfo.Bounds.Y + 10, 0))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts add no row-specific items; the menu is whatever visibility_PopBtmPnl sets for this
    ''' grid.
    ''' </summary>
    Private Sub gvShortcuts_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvShortcuts.MouseUp
        Dim _gridHit As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Try
            If gvShortcuts.RowCount > 0 Then
                _gridHit = gvShortcuts.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
                If e.Button = Windows.Forms.MouseButtons.Right And _gridHit.HitTest = 6 Then
                    visibility_PopBtmPnl(gvShortcuts.GridControl.Name.ToUpper)
                    popbtmpnl.ShowPopup(System.Windows.Forms.Control.MousePosition)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the link between the current explorer item and the focused relation row, first in
    ''' the database and then in the grid. Rows with a null FFID do nothing.
    ''' </summary>
    Private Sub popbtmRmvRel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmRmvRel.ItemClick
        Dim _strFID As String = ""
        Dim _strOWNERID As String = ""
        Dim _strSEID As String = ""
        Try
            'SELECTED ROW//ROW IN RELATION TAB
            If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID")) IsNot DBNull.Value Then
                'IF CLICK ON GRID
                If blnClickOnGrid Then
                    'Take ID or PATH value refer DR
                    'whenever child is in DR 
                    Dim _checkind As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("ID"))
                    ' IDs starting with "DR" are replaced by the row's Path, so for those items
                    ' the relation is keyed by path instead of ID.
                    If _checkind.StartsWith("DR") Then
                        _checkind = gvActiveView.GetFocusedRowCellValue(gvActiveView.Columns("Path"))
                    End If
                    _strFID = _checkind
                    _strOWNERID = gvActiveView.GetFocusedRowCellValue(gvActiveView.Columns("OWNERID"))
                    _strSEID = gvActiveView.GetFocusedRowCellValue(gvActiveView.Columns("SEID"))
                Else
                    'TREEVIEW CLICK
                    Dim _checkind As String = IO.Path.GetFileName(trvExplorer.FocusedNode("Path").ToString)
                    ' In the tree, the ID is taken as the last segment of the node's Path.
                    _strFID = _checkind
                    _strOWNERID = trvExplorer.FocusedNode("OWNERID")
                    _strSEID = trvExplorer.FocusedNode("SEID")
                End If
                ' Removal requires the CREATEVERSION right on the current item, judged from its
                ' SEID and OWNERID; without it the user gets warning A49 and nothing changes.
                If FileFolderRight(_strSEID, _strOWNERID, RIGHT.CREATEVERSION, Nothing, Nothing) Then
                    Dim _fid As String = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                    arrParam = New ArrayList()
                    arrValue = New ArrayList()
                    arrParam.Add("FID")
                    arrParam.Add("FIDBELONGSTO")

                    arrValue.Add(_strFID)
                    arrValue.Add(_fid)
                    ' The stored procedure runs first; if it throws, the Catch logs it and the
                    ' grid row is kept, so the grid never drops a row the database still holds.
                    objDB.storeProcedureNonQuery("REMOVERELATION", arrParam, arrValue)
                    ' The row is taken from the focused row's DataRowView, so the grid must be
                    ' bound to a DataTable for this cast to work.
                    Dim row As DataRow = TryCast(gvRelation.GetRow(gvRelation.FocusedRowHandle), DataRowView).Row 'To remove row from grid
                    CType(gdRelation.DataSource, DataTable).Rows.Remove(row)
                    ' AcceptChanges marks the remaining rows as unchanged, leaving no pending
                    ' edits in the relation table.
                    CType(gdRelation.DataSource, DataTable).AcceptChanges()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If
        Catch e1 As Exception
            WriteLog(e1.ToString)
            If show_error Then
                MessageBox.Show(e1.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finds the focused relation or shortcut item in the explorer tree, loading tree levels as
    ''' needed, then shows that folder's contents and selects the item itself in the grid.
    ''' </summary>
    Private Sub popbtmOpenLoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmOpenLoc.ItemClick
        Dim _Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim _strPath As String
        Dim _path As String
        Dim _parentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            'ACTION ON RELATION
            If TabInfo.SelectedTabPage.Name.ToUpper = "tpRelation".ToUpper Then
                _path = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FPATH"))
                If _path <> "" Then
                    ' The ten characters after the last backslash decide the kind: "FD" means the
                    ' path is a folder and is used as is, "FL" means a file, whose parent folder
                    ' is used. A name shorter than ten characters makes Substring throw, which the
                    ' outer Catch logs.
                    If _path.Substring(_path.LastIndexOf("\") + 1, 10).StartsWith("FD") Then
                        _strPath = _path
                    ElseIf _path.Substring(_path.LastIndexOf("\") + 1, 10).StartsWith("FL") Then
                        _strPath = IO.Path.GetDirectoryName(_path)
                    Else
                        _strPath = ""
                    End If
                    If _strPath <> "" Then
                        _Node = trvExplorer.FindNodeByFieldValue("Path", _strPath)
                    End If
                End If
                'ACTION ON Shortcuts
            ElseIf TabInfo.SelectedTabPage.Name.ToUpper = "tpShortCuts".ToUpper Then
                _path = gvShortcuts.GetRowCellValue(gvShortcuts.FocusedRowHandle, gvShortcuts.Columns("Column1"))
                ' Shortcut cells hold a path followed by ">" and more text; only the part before
                ' the first ">" is used.
                Dim _parts As String() = _path.Split(">")
                _path = _parts(0)
                If _path <> "" Then
                    If _path.Substring(_path.LastIndexOf("\") + 1, 10).StartsWith("FD") Then
                        _strPath = _path
                    ElseIf _path.Substring(_path.LastIndexOf("\") + 1, 10).StartsWith("FL") Then
                        _strPath = IO.Path.GetDirectoryName(_path)
                    Else
                        _strPath = ""
                    End If
                    If _strPath <> "" Then
                        _Node = trvExplorer.FindNodeByFieldValue("Path", _strPath)
                    End If
                End If
            Else
                _path = ""
            End If
            ' The node may not be in the tree yet because child folders are filled only on demand,
            ' so the path is walked from its root.
            If _Node Is Nothing Then
                Dim arrPath() As String
                Dim i As Integer
                Try
                    arrPath = _strPath.Split("\")
                    ' Visits every segment except the last, i.e. all ancestors; e.g. "C:\A\B"
                    ' splits to {"C:","A","B"}, finding "C:" and then "C:\A" before searching for
                    ' "C:\A\B".
                    For i = 0 To arrPath.Length - 2
                        If i = 0 Then
                            _parentNode = trvExplorer.FindNodeByFieldValue("Path", arrPath(i))
                        Else
                            ' Later levels are matched by the full path built from the parent
                            ' node's Path plus "\" and the segment.
                            _parentNode = trvExplorer.FindNodeByFieldValue("Path", _parentNode.Item("Path") & "\" & arrPath(i))
                        End If
                        ' A node with no first child has not been filled, so FillFolder loads its
                        ' children; this makes the next level findable.
                        If _parentNode.FirstNode Is Nothing Then
                            clstree.FillFolder(_parentNode)
                        End If
                    Next
                    ' Any missing ancestor makes _parentNode Nothing, and the Catch logs it and
                    ' leaves _Node Nothing.
                    _Node = trvExplorer.FindNodeByFieldValue("Path", _strPath)
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If show_error Then
                        MessageBox.Show(ex.ToString)
                    End If
                End Try

            End If
            ' When the node is still not found, navigation is skipped, but MenuOnKeyUp below still
            ' runs for whatever node is focused.
            If Not _Node Is Nothing Then
                trvExplorer.SetFocusedNode(_Node)
                ' If no tab page matches the folder path, the last tab page is selected instead.
                If Not selectTabPage(_strPath) Then
                    tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
                End If
                setModuleContext("Explorer")
                FillTabPage()
                gvActiveView.Focus()
                ' After FillTabPage loads the folder, the grid is scanned for a row whose Path
                ' equals the original item path. The first match gets focus and selection, and
                ' blnClickOnGrid is set so later actions read from the grid, not the tree.
                If _path <> "" Then 'for highlight on the destinated file
                    For i As Integer = 0 To gvActiveView.RowCount - 1
                        If gvActiveView.GetRowCellValue(i, "Path") IsNot DBNull.Value Then
                            If gvActiveView.GetRowCellValue(i, "Path") = _path Then
                                blnClickOnGrid = True
                                gvActiveView.FocusedRowHandle = i
                                gvActiveView.SelectRow(i)
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            ' Menu state is refreshed for the focused tree node in "E" mode after every attempt,
            ' successful or not.
            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the focused relation or version file through clsFile.FileOpen, passing a one-element
    ''' array of "id&gt;extension".
    ''' </summary>
    Private Sub popbtmview_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmview.ItemClick
        Dim files(0) As String
        Dim _fid As String
        Dim _name As String
        Try
            'ACTION ON RELATION
            If TabInfo.SelectedTabPage.Name.ToUpper = "tpRelation".ToUpper Then
                _fid = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                _name = IO.Path.GetExtension(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("NAME")))
                ' For a shortcut named, for example, "report.pdf.lnk", the extension of
                ' "report.pdf" gives ".pdf". The id becomes the container's linkto value, so the
                ' target file is opened, not the link.
                If _name.ToLower = ".lnk" Then
                    _name = IO.Path.GetExtension(IO.Path.GetFileNameWithoutExtension(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("NAME"))))
                    ' Single quotes in the id are doubled before being placed in the SQL text.
                    _fid = CStr(objDB.cmdExecuteScalar("select linkto from container where fileid='" & _fid.Replace("'", "''") & "'", False))
                End If
                ' Combines the id and extension with ">" as the separator, e.g. an id plus ".pdf".
                files(0) = _fid & ">" & _name
                clsFile.FileOpen(False, "", files, False)
                'ACTION ON VERSION
            ElseIf TabInfo.SelectedTabPage.Name.ToUpper = "tpVersion".ToUpper Then
                ' The version tab takes the id from the version row, but its extension and link
                ' check use the Name of the focused row in the active explorer grid.
                _fid = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID"))
                _name = IO.Path.GetExtension(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Name")))
                If _name.ToLower = ".lnk" Then
                    _name = IO.Path.GetExtension(IO.Path.GetFileNameWithoutExtension(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Name"))))
                    _fid = CStr(objDB.cmdExecuteScalar("select linkto from container where fileid='" & _fid.Replace("'", "''") & "'", False))
                End If
                files(0) = _fid & ">" & _name
                ' The last FileOpen argument is True here and False for the relation tab; any
                ' other tab does nothing.
                clsFile.FileOpen(False, "", files, True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
