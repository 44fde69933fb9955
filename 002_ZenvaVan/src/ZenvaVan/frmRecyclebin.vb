' Lists deleted files and folders from the database in a grid and lets the user restore them or
' delete them permanently. FillGrid runs two queries into one RECYCLE table keyed on the item id,
' adds icon and original-path columns, then binds and formats the grid; it runs on load and again
' after every delete or restore, and it clears the selection. Delete and Restore are reached from
' the buttons, the popup menu and the Delete key, and they call shared routines that read the
' grid's selected rows. The mouse handlers share blnMouseDown and HitPoint to support drag
' selection and clearing the selection by clicking empty space. A custom sort keeps folders apart
' from files in every sortable column.
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Public Class frmRecyclebin
    ''' <summary>
    ''' Holds the RECYCLE table; FillGrid clears and reloads it on every call, so rows never survive
    ''' a refresh.
    ''' </summary>
    Dim ds As New DataSet
    Dim IDX As Integer = -1, nidx As Integer = -1
    ''' <summary>
    ''' Set while a mouse button is held over the grid; MouseMove only toggles rows while it is
    ''' True, and MouseUp resets it.
    ''' </summary>
    Dim blnMouseDown As Boolean = False
    ''' <summary>
    ''' Last mouse position on the grid, in grid coordinates, written by MouseDown, MouseMove and
    ''' MouseUp and read by the Click handler to find out whether the click landed on a row.
    ''' </summary>
    Dim HitPoint As New Point
    ''' <summary>
    ''' str is the SQL buffer that FillGrid rebuilds for each query.
    ''' </summary>
    Dim strNamePath, strIDPath, str As String
    Dim dgRowCount As Long = 0

#Region "Fill Grid"

    Public Sub FillGrid()
        Dim strFileName, strExt As String
        Dim dcColumn As DataColumn
        Dim dcPrimaryKey() As DataColumn
        Dim strPath() As String
        Dim intSelectedRows() As Integer
        Dim i, j As Integer
        Try
            ' Dropping the tables also drops the extra columns and primary key added below, so
            ' they can be added again without a duplicate-column error.
            ds.Tables.Clear()
            If blnIsAdmin Then
                ' Folder rows reuse foldername as a FILESIZE placeholder so that both queries
                ' return the same column names and land in one table; the value is blanked later.
                ' Folders flagged 'Y' or 'Z' are both listed.
                str = "select folderid as FILE_FOLDERID,foldername as FILEFOLDERNAME,folderdesc as FDESC, "
                str += "DELETEDDATE,foldername as FILESIZE,folderheader as PARENTID,IconId,U.USERNAME   from folderstructure F, USERMASTER U WHERE F.DELETEBY=U.USERID AND (folderdeleteflag='Y' or folderdeleteflag='Z') and selfdeleteflag='Y' "
                objDB.cmdDataset(str, ds, "RECYCLE")
                str = "select fileid as FILE_FOLDERID,filename as FILEFOLDERNAME,filedesc as FDESC,"
                ' Size text comes from integer division by 1024: 0 shows as 1 KB, 500 bytes gives
                ' '0' which shows as 1 KB, 5000 bytes gives 4 KB. The custom sort later strips the
                ' trailing " KB" to compare these numerically.
                str += "DELETEDDATE, CASE FILESIZE WHEN '0' THEN '1 KB' ELSE case cast((FILESIZE/1024) as VARCHAR) when '0' then '1' else " & vbTab & "cast((FILESIZE/1024) as VARCHAR) end + ' KB' end FILESIZE,folderID as PARENTID,0 as IconId,U.USERNAME   from container F, USERMASTER U WHERE F.DELETEBY=U.USERID AND  filedeleteflag='Y' and selfdeleteflag='Y'"
                objDB.cmdDataset(str, ds, "RECYCLE")
            Else
                ' Non-admins see only items that they deleted or that they own; the user id is
                ' quoted by doubling single quotes.
                str = "select folderid as FILE_FOLDERID,foldername as FILEFOLDERNAME,folderdesc as FDESC, "
                str &= "DELETEDDATE,foldername as FILESIZE,folderheader as PARENTID,IconId,U.USERNAME   from folderstructure F, USERMASTER U WHERE F.DELETEBY=U.USERID AND (folderdeleteflag='Y' or folderdeleteflag='Z') and selfdeleteflag='Y' and (deleteby='" & Replace(strUserId, "'", "''") & "' or ownerid='" & Replace(strUserId, "'", "''") & "')"
                objDB.cmdDataset(str, ds, "RECYCLE")
                str = "select fileid as FILE_FOLDERID,filename as FILEFOLDERNAME,filedesc as FDESC,"
                str &= "DELETEDDATE,CASE FILESIZE WHEN 0 THEN '1 KB' ELSE case cast((FILESIZE/1024) as varchar) when '0' then '1' else cast((FILESIZE/1024) as varchar) end + ' KB' end FILESIZE,folderID as PARENTID ,0 as IconId,U.USERNAME   from container F, USERMASTER U WHERE F.DELETEBY=U.USERID AND filedeleteflag='Y' and selfdeleteflag='Y' and (deleteby='" & Replace(strUserId, "'", "''") & "' or ownerid='" & Replace(strUserId, "'", "''") & "')"
                objDB.cmdDataset(str, ds, "RECYCLE")
            End If

            dcColumn = New DataColumn
            dcColumn.DataType = System.Type.GetType("System.Object")
            dcColumn.ColumnName = "ColImage"
            dcColumn.Caption = ""
            ds.Tables("RECYCLE").Columns.Add(dcColumn)
            dcColumn = New DataColumn
            dcColumn.DataType = System.Type.GetType("System.String")
            dcColumn.ColumnName = "IDPATH"
            dcColumn.Caption = ""
            ds.Tables("RECYCLE").Columns.Add(dcColumn)
            dcColumn = New DataColumn
            dcColumn.DataType = System.Type.GetType("System.String")
            dcColumn.ColumnName = "NAMEPATH"
            dcColumn.Caption = "Original Location"
            ds.Tables("RECYCLE").Columns.Add(dcColumn)
            ' FILE_FOLDERID is the key across both files and folders, so a file id and a folder id
            ' must never be equal; DataTable throws when a key is set over duplicate values, and
            ' the Catch then skips binding the grid.
            ReDim dcPrimaryKey(0)
            dcPrimaryKey(0) = ds.Tables("RECYCLE").Columns("FILE_FOLDERID")
            ds.Tables("RECYCLE").PrimaryKey = dcPrimaryKey

            For i = 0 To ds.Tables("RECYCLE").Rows.Count - 1
                ' Ids starting with "FL" are files and every other id is treated as a folder; ids
                ' shorter than two characters would throw here and end the fill.
                If ds.Tables("RECYCLE").Rows(i)("FILE_FOLDERID").ToString.Substring(0, 2) = "FL" Then
                    strFileName = ds.Tables("RECYCLE").Rows(i)("FILEFOLDERNAME")
                    ' The extension is taken from the last dot, so "report.final.pdf" gives
                    ' ".pdf"; a name without a dot gets an empty extension for the icon lookup.
                    If InStr(strFileName, ".", CompareMethod.Text) > 0 Then
                        strExt = strFileName.Substring(strFileName.LastIndexOf("."))
                    Else
                        strExt = ""
                    End If
                    ds.Tables("RECYCLE").Rows(i)("ColImage") = GetIconIDX(strExt, 0, False)
                Else
                    ' A folder's icon is looked up by the key "AUM" plus its stored IconId, and
                    ' folders show no size.
                    ds.Tables("RECYCLE").Rows(i)("ColImage") = IconArrayMain.IndexOf("AUM" & ds.Tables("RECYCLE").Rows(i)("IconId"))
                    ds.Tables("RECYCLE").Rows(i)("FILESIZE") = ""
                End If
                ' GetActualPath returns "idpath>namepath"; a first part of "False" means the
                ' original location is gone, and IDPATH is then left empty.
                strPath = objDB.cmdExecuteScalar("select dbo.GetActualPath('" & Replace(ds.Tables("RECYCLE").Rows(i)("FILE_FOLDERID").ToString, "'", "''") & "')", False).Split(">")
                If strPath(0) = "False" Then
                    ds.Tables("RECYCLE").Rows(i)("NAMEPATH") = "Path not found"
                Else
                    ds.Tables("RECYCLE").Rows(i)("IDPATH") = strPath(0)
                    ds.Tables("RECYCLE").Rows(i)("NAMEPATH") = strPath(1)
                End If
            Next

            ' The icon editor must be registered with the grid before the ColImage column can use
            ' it as its ColumnEdit.
            gdRecyclebin.RepositoryItems.Add(iconCombo)
            gdRecyclebin.DataSource = ds.Tables("RECYCLE")
            gvRecyclebin.Columns("ColImage").ColumnEdit = iconCombo
            gvRecyclebin.Columns("ColImage").VisibleIndex = 0
            gvRecyclebin.Columns("ColImage").Width = 30
            gvRecyclebin.Columns("ColImage").OptionsColumn.AllowEdit = False
            gvRecyclebin.Columns("ColImage").OptionsColumn.AllowSize = False
            gvRecyclebin.Columns("ColImage").Caption = ""
            gvRecyclebin.Columns("ColImage").OptionsFilter.AllowFilter = False
            gvRecyclebin.Columns("FILEFOLDERNAME").Caption = "Name"
            gvRecyclebin.Columns("FILEFOLDERNAME").Width = 190
            gvRecyclebin.Columns("FILEFOLDERNAME").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("FILEFOLDERNAME").VisibleIndex = 1
            gvRecyclebin.Columns("FILEFOLDERNAME").OptionsFilter.AllowFilter = False
            gvRecyclebin.Columns("FDESC").Caption = "Description"
            gvRecyclebin.Columns("FDESC").Width = 165
            gvRecyclebin.Columns("FDESC").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("FDESC").VisibleIndex = 2
            gvRecyclebin.Columns("FDESC").OptionsFilter.AllowFilter = False
            gvRecyclebin.Columns("NAMEPATH").Caption = "Original Location"
            gvRecyclebin.Columns("NAMEPATH").Width = 220
            gvRecyclebin.Columns("NAMEPATH").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("NAMEPATH").VisibleIndex = 3
            gvRecyclebin.Columns("NAMEPATH").OptionsFilter.AllowFilter = False
            gvRecyclebin.Columns("DELETEDDATE").Caption = "Deleted"
            gvRecyclebin.Columns("DELETEDDATE").Width = 90
            gvRecyclebin.Columns("DELETEDDATE").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("DELETEDDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gvRecyclebin.Columns("DELETEDDATE").DisplayFormat.FormatString = "g"
            gvRecyclebin.Columns("DELETEDDATE").VisibleIndex = 4
            gvRecyclebin.Columns("DELETEDDATE").OptionsFilter.AllowFilter = False
            gvRecyclebin.Columns("FILESIZE").Caption = "Size"
            gvRecyclebin.Columns("FILESIZE").Width = 70
            gvRecyclebin.Columns("FILESIZE").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("FILESIZE").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
            gvRecyclebin.Columns("FILESIZE").VisibleIndex = 5
            gvRecyclebin.Columns("FILESIZE").OptionsFilter.AllowFilter = False
            ' These columns are hidden but stay in the data source, because the sort, restore and
            ' delete code read FILE_FOLDERID from the rows.
            gvRecyclebin.Columns("FILE_FOLDERID").VisibleIndex = -1
            gvRecyclebin.Columns("IDPATH").VisibleIndex = -1
            gvRecyclebin.Columns("PARENTID").VisibleIndex = -1
            gvRecyclebin.Columns("IconId").VisibleIndex = -1
            gvRecyclebin.Columns("USERNAME").Visible = True
            gvRecyclebin.Columns("USERNAME").Caption = "Deleted By"
            gvRecyclebin.Columns("USERNAME").OptionsFilter.AllowFilter = True
            ' Non-admins only ever see their own deletions, so the Deleted By column and the auto
            ' filter row are hidden for them.
            If Not blnIsAdmin Then
                gvRecyclebin.Columns("USERNAME").VisibleIndex = -1
                gvRecyclebin.OptionsView.ShowAutoFilterRow = False
            End If
            gvRecyclebin.BestFitColumns()
            ' Nothing is selected after a reload, so Restore and Delete start disabled; Empty
            ' follows the new row count.
            EnableDisable(False)
            cmdCancel.Enabled = True
            sbItemTotObj.Caption = gvRecyclebin.RowCount & " object(s)"
            sbItemSelectedObj.Caption = gvRecyclebin.SelectedRowsCount.ToString & " object(s) selected"
            ' Any selection the grid kept across rebinding is cleared so that the status bar count
            ' and the buttons agree with what is shown.
            intSelectedRows = gvRecyclebin.GetSelectedRows()
            If Not intSelectedRows Is Nothing Then
                For j = 0 To intSelectedRows.Length - 1
                    gvRecyclebin.UnselectRow(intSelectedRows(j))
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs whether or not the load failed.
            OptimizeMemory()
        End Try
    End Sub

#End Region

#Region "Keyboard"
    Private Sub frmRecyclebin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The Delete key removes only the selected rows, like the Delete button, and asks for
            ' confirmation first.
            If e.KeyCode = Keys.Delete Then
                Delete(0)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Form Handlers"

    Private Sub frmRecyclebin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = " " & strDVTitleClient & " - " & "Recycle Bin"
            ' The grid is filled before the memory refresh so that the loaded data is already in
            ' place.
            FillGrid()
            objDB.MemoryRefresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "CONTROL HANDLER"


    ''' <summary>
    ''' Orders rows so that folders and files are never mixed: each row's kind comes from the id in
    ''' the first column ("FL" means file, mapped to "0", anything else "1"). Only when both rows
    ''' are of the same kind are the column values compared.
    ''' </summary>
    Private Sub gvRecyclebin_CustomColumnSort(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs) Handles gvRecyclebin.CustomColumnSort
        Dim intResult As Short
        Dim str1, str2 As String
        Dim c1, c2 As String
        Try
            e.Handled = True
            c1 = IIf(((CType(e.RowObject1, System.Data.DataRowView)).Row.ItemArray(0)).Substring(0, 2) = "FL", "0", "1")
            c2 = IIf(((CType(e.RowObject2, System.Data.DataRowView)).Row.ItemArray(0)).Substring(0, 2) = "FL", "0", "1")
            ' FolderComparer returns -1 when the first row is a folder and the second a file, so
            ' folders come first in an ascending sort.
            intResult = FolderComparer(c1, c2)
            If intResult = 0 Then
                ' Drops the trailing " KB" (three characters), so "12 KB" becomes "12"; without
                ' it, text comparison would put "12 KB" before "9 KB".
                If InStr(Convert.ToString(e.Value1), "KB") > 0 Then
                    str1 = e.Value1.ToString.Substring(0, e.Value1.ToString.Length - 3)
                Else
                    str1 = Convert.ToString(e.Value1)
                End If
                If InStr(Convert.ToString(e.Value2), "KB") > 0 Then
                    str2 = e.Value2.ToString.Substring(0, e.Value2.ToString.Length - 3)
                Else
                    str2 = Convert.ToString(e.Value2)
                End If
                If e.Column.FieldName = "FILESIZE" Then
                    ' Val turns "12" into 12 and an empty folder size into 0, so sizes compare as
                    ' numbers.
                    intResult = System.Collections.Comparer.Default.Compare(Val(str1), Val(str2))
                ElseIf e.Column.FieldName = "DELETEDDATE" Then
                    ' Dates are compared as their raw values, not as display text, so the order is
                    ' chronological.
                    intResult = System.Collections.Comparer.Default.Compare(e.Value1, e.Value2)
                Else
                    intResult = System.Collections.Comparer.Default.Compare(str1, str2)
                End If
            ElseIf intResult <> 0 AndAlso e.SortOrder = DevExpress.Data.ColumnSortOrder.Descending Then
                intResult = IIf(intResult > 0, -1, 1)
            ElseIf intResult <> 0 AndAlso e.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending Then
                intResult = IIf(intResult > 0, 1, -1)
            End If
            e.Result = intResult
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the "0"/"1" kind markers: returns -1 when only the first is a folder ("1"), 1 when
    ''' only the second is, and 0 when both are the same kind.
    ''' </summary>
    Private Function FolderComparer(ByVal item1 As String, ByVal item2 As String) As Integer
        Try
            If item1 <> item2 Then
                If item1 = "1" Then Return -1
                If item2 = "1" Then Return 1
            End If
            Return 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    Private Sub gdRecyclebin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdRecyclebin.Click
        Dim idxCount As Short
        Try
            ' HitPoint holds the position recorded by MouseUp, which WinForms raises before Click,
            ' so a click on empty space below the rows clears the whole selection.
            If gvRecyclebin.CalcHitInfo(HitPoint).InRow = False Then
                For idxCount = 0 To gvRecyclebin.RowCount - 1 'unselect all selected row
                    gvRecyclebin.UnselectRow(idxCount)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub gvRecyclebin_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvRecyclebin.MouseUp
        Dim hi As GridHitInfo
        Try
            ' Right clicks are ignored while a delete or restore is running, which is when the
            ' wait cursor is shown.
            If Me.Cursor Is Windows.Forms.Cursors.WaitCursor Then Exit Sub
            If e.Button = Windows.Forms.MouseButtons.Right Then
                hi = New GridHitInfo
                hi = gvRecyclebin.CalcHitInfo(New Point(e.X, e.Y))
                If hi.HitTest.ToString = "RowCell" Or hi.HitTest.ToString = "RowIndicator" Then
                    ' SelectRow adds the clicked row to any existing selection, so the popup
                    ' commands act on every selected row.
                    gvRecyclebin.SelectRow(hi.RowHandle)
                    ' MousePosition is in screen coordinates, which is what the popup expects.
                    popRecyclebin.ShowPopup(MousePosition)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Ends a drag selection and records where the button was released for the Click handler that
    ''' follows.
    ''' </summary>
    Private Sub gdRecyclebin_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRecyclebin.MouseUp
        Try
            blnMouseDown = False
            HitPoint.X = e.X
            HitPoint.Y = e.Y
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' blnFlag drives only Restore and Delete; Empty Recycle Bin depends on whether the grid has
    ''' any rows at all, not on the selection.
    ''' </summary>
    Private Sub EnableDisable(ByVal blnFlag As Boolean)
        Try
            cmdRestore.Enabled = blnFlag
            cmdDelete.Enabled = blnFlag
            If gvRecyclebin.RowCount = 0 Then
                cmdEmptyReBin.Enabled = False
            Else
                cmdEmptyReBin.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub gvRecyclebin_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles gvRecyclebin.SelectionChanged
        Try
            ' Both branches refresh the selected-count caption; only the button state differs.
            If gvRecyclebin.SelectedRowsCount = 0 Then
                sbItemSelectedObj.Caption = gvRecyclebin.SelectedRowsCount.ToString & " object(s) selected"
                EnableDisable(False)
            Else
                sbItemSelectedObj.Caption = gvRecyclebin.SelectedRowsCount.ToString & " object(s) selected"
                EnableDisable(True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub gdRecyclebin_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRecyclebin.MouseMove
        Dim hi As GridHitInfo
        ' intRow remembers the last row toggled during a drag, so moving within one row does not
        ' flip it repeatedly. Because it is Static, it keeps its value between drags, and the row
        ' toggled last is skipped until the pointer reaches another row.
        Static intRow As Short
        Try
            If blnMouseDown Then
                hi = New GridHitInfo
                hi = gvRecyclebin.CalcHitInfo(New Point(e.X, e.Y))
                If hi.HitTest.ToString = "RowCell" Then
                    If intRow = hi.RowHandle Then Exit Sub
                    ' Dragging over a row flips its selection state, so a drag can both add rows
                    ' and remove them.
                    If gvRecyclebin.IsRowSelected(hi.RowHandle) = False Then
                        gvRecyclebin.SelectRow(hi.RowHandle)
                        intRow = hi.RowHandle
                    Else
                        gvRecyclebin.UnselectRow(hi.RowHandle)
                        intRow = hi.RowHandle
                    End If
                End If
                HitPoint.X = e.X
                HitPoint.Y = e.Y
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Starts drag selection; HitPoint is also updated here so the Click handler sees a current
    ''' point.
    ''' </summary>
    Private Sub gdRecyclebin_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRecyclebin.MouseDown
        Try
            blnMouseDown = True
            HitPoint.X = e.X
            HitPoint.Y = e.Y
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Control Buttons"

    Private Sub cmdEmptyReBin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmptyReBin.Click
        Delete(1)
    End Sub
    ''' <summary>
    ''' intAll is 0 to delete only the selected rows and 1 to empty the whole bin; both modes need
    ''' the EMPTYRECYCLEBIN right. Any other value gets an empty confirmation text.
    ''' </summary>
    Private Sub Delete(ByVal intAll As Short)
        Dim strMsg As String
        Try
            ' An empty grid leaves nothing to delete in either mode; only the selected-rows mode
            ' also needs a selection.
            If gvRecyclebin.RowCount = 0 Then Exit Sub
            If intAll <> 1 Then ' true to delete empty recyclebin
                If gvRecyclebin.SelectedRowsCount = 0 Then Exit Sub
            End If

            If Not Applicationright(APPRIGHT.EMPTYRECYCLEBIN) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If


            strMsg = ""
            If intAll = 0 Then
                strMsg = Message("A45")
            ElseIf intAll = 1 Then
                strMsg = Message("A130")
            End If
            If XtraMessageBox.Show(strMsg, strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Every button and the grid are disabled while InitPermanentDelete works on the
                ' grid, so the selection it reads cannot change and no second command can start.
                cmdEmptyReBin.Enabled = False
                cmdRestore.Enabled = False
                cmdDelete.Enabled = False
                cmdCancel.Enabled = False
                gdRecyclebin.Enabled = False
                WaitCursor()
                InitPermanentDelete(gvRecyclebin, intAll, Me)
                ' Reloading also re-enables Cancel and resets Restore, Delete and Empty to match
                ' the new rows, which is why only the grid and cursor are restored by hand here.
                FillGrid()
                DefaultCursorSB()
                gdRecyclebin.Enabled = True
                gdRecyclebin.Refresh()
                ' The main window's recycle bin icon is refreshed because the bin may now be
                ' empty.
                objMain.SetRecyclebinIcon()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            ' On failure the controls disabled above are re-enabled by hand, since FillGrid may
            ' not have run.
            gdRecyclebin.Enabled = True
            DefaultCursorSB()
            cmdCancel.Enabled = True
            EnableDisable(gvRecyclebin.SelectedRowsCount > 0)
        End Try
    End Sub
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Delete(0)
    End Sub
    ''' <summary>
    ''' Confirms, filters the selection through CheckForFilesFolderToRestore (which reloads the grid
    ''' and reselects only restorable items), then restores what is still selected and refreshes the
    ''' grid and the main window.
    ''' </summary>
    Private Sub Restore()
        Try
            Dim objDF As clsDeleteFileFolders
            ' An empty grid also disables the Restore button, since nothing can be restored until
            ' the next reload.
            If gvRecyclebin.RowCount = 0 Then
                cmdRestore.Enabled = False
                Exit Sub
            End If
            If gvRecyclebin.SelectedRowsCount = 0 Then Exit Sub

            If XtraMessageBox.Show(Message("A69"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                objDF = New clsDeleteFileFolders
                cmdEmptyReBin.Enabled = False
                cmdRestore.Enabled = False
                cmdDelete.Enabled = False
                cmdCancel.Enabled = False
                WaitCursor()
                ' False means at least one selected item can still be restored and is selected
                ' again, so the restore acts on exactly those rows.
                If Not CheckForFilesFolderToRestore(gvRecyclebin) Then
                    objDF.Restore(gvRecyclebin)
                    objDF = Nothing
                    ' The main tree and tab page are refreshed only when the focused node belongs
                    ' to the "DV" root, so restored items appear there at once.
                    If objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        EditHashTable(System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")), True)
                        objMain.FillTabPage()
                    End If
                    FillGrid()
                    gdRecyclebin.Refresh()
                    DefaultCursorSB()
                    objMain.SetRecyclebinIcon()
                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode.RootNode)
                Else
                    ' When nothing selected could be restored, the check has already reloaded the
                    ' grid and shown its message, so only the cursor needs resetting.
                    DefaultCursorSB()
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub cmdRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestore.Click
        Restore()
    End Sub
    Private Sub popDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popDelete.ItemClick
        Delete(0)
    End Sub
    Private Sub popEmptyReBin_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEmptyReBin.ItemClick
        Delete(1)
    End Sub
    Private Sub popRestore_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRestore.ItemClick
        Restore()
    End Sub

#End Region

#Region "Function"
    ''' <summary>
    ''' Sorts the selected ids into problems and candidates. An item whose record no longer exists,
    ''' or whose file or folder already has delete flag 'N', is a problem; any other "FL" or "FD"
    ''' item is a candidate. For example, with three rows selected and one already restored
    ''' elsewhere, the message is shown, the grid reloads, the other two are reselected and the
    ''' result is False.
    ''' </summary>
    Private Function CheckForFilesFolderToRestore(ByRef gViewRecyclebin As GridView) As Boolean
        Try
            Dim cntFiles As Short
            Dim intFileFolder As ArrayList = New ArrayList
            Dim blnIsCheckedFileFolder, blnIsCheckFiles, blnIsCheckedFiles As Boolean
            Dim idxFileFolder, intSelectedRows() As Integer
            Dim strFileFolder, _strFileFolderID As String
            Dim i As Short
            blnIsCheckedFileFolder = False
            blnIsCheckedFiles = False
            blnIsCheckFiles = False
            Dim strCheckedFileFolder As New ArrayList

            ' The ids are copied before the loop because FillGrid below rebuilds the table and
            ' clears the selection.
            intSelectedRows = gViewRecyclebin.GetSelectedRows()

            For i = 0 To intSelectedRows.Length - 1
                intFileFolder.Add(gViewRecyclebin.GetRowCellValue(intSelectedRows(i), gViewRecyclebin.Columns("FILE_FOLDERID")))
            Next
            For idxFileFolder = 0 To intFileFolder.Count - 1
                strFileFolder = intFileFolder(idxFileFolder).ToString
                If strFileFolder IsNot Nothing Then
                    ' A record that no longer exists counts as a problem, the same as one that is
                    ' live again.
                    If CheckForFileFolderDeletionStatus(strFileFolder) = False Then
                        blnIsCheckedFileFolder = True
                        blnIsCheckedFiles = True
                    ElseIf strFileFolder.Substring(0, 2) = "FL" Then
                        cntFiles = objDB.cmdExecuteScalar("Select count(fileid) from container where filedeleteflag='N' and fileid = '" + Replace(strFileFolder, "'", "''") + "'", False)
                        If cntFiles > 0 Then
                            blnIsCheckedFileFolder = True
                            blnIsCheckedFiles = True
                        ElseIf cntFiles = 0 Then
                            blnIsCheckFiles = True
                            strCheckedFileFolder.Add(strFileFolder)
                        End If
                    ElseIf strFileFolder.Substring(0, 2) = "FD" Then
                        cntFiles = objDB.cmdExecuteScalar("Select count(folderid) from folderstructure where folderdeleteflag='N' and folderid = '" + Replace(strFileFolder, "'", "''") + "'", False)
                        If cntFiles > 0 Then
                            blnIsCheckedFileFolder = True
                            blnIsCheckedFiles = True
                        ElseIf cntFiles = 0 Then
                            blnIsCheckFiles = True
                            strCheckedFileFolder.Add(strFileFolder)
                        End If
                    End If
                End If
            Next
            ' One message covers every problem item, however many there are.
            If blnIsCheckedFileFolder Then XtraMessageBox.Show(Message("A124"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Reloading drops restored or vanished rows from the grid, so only the candidate ids
            ' below can match a row.
            FillGrid()
            Dim idxFileFolder1, idxFileFolder2 As Long
            ' Each visible row handle from 0 to RowCount - 1 is matched against every candidate id
            ' and selected on a match.
            For idxFileFolder1 = 0 To gViewRecyclebin.RowCount - 1
                _strFileFolderID = gViewRecyclebin.GetRowCellValue(idxFileFolder1, gViewRecyclebin.Columns("FILE_FOLDERID"))
                For idxFileFolder2 = 0 To strCheckedFileFolder.Count - 1

                    If _strFileFolderID = strCheckedFileFolder(idxFileFolder2).ToString Then
                        gViewRecyclebin.SelectRow(idxFileFolder1)
                    End If
                Next
            Next
            ' True only when there were problems and no candidates, which makes Restore stop. Any
            ' candidate gives False, and a selection with neither reaches the end of the function,
            ' which also yields False.
            If blnIsCheckedFiles AndAlso Not blnIsCheckFiles Then
                Return True
            ElseIf blnIsCheckFiles Then
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Function
    ''' <summary>
    ''' Returns True when a record with this id still exists, whatever its delete flag; ids with
    ''' another prefix and errors give False.
    ''' </summary>
    Private Function CheckForFileFolderDeletionStatus(ByVal strFileFolder As String) As Boolean
        Dim cntFol As Short
        Try
            If strFileFolder.Substring(0, 2) = "FL" Then
                cntFol = objDB.cmdExecuteScalar("select count(fileid) from container where fileid='" + Replace(strFileFolder, "'", "''") + "'", False)
                If cntFol > 0 Then Return True
                Return False
            ElseIf strFileFolder.Substring(0, 2) = "FD" Then
                cntFol = objDB.cmdExecuteScalar("Select count(folderid) from folderstructure where folderid = '" + Replace(strFileFolder, "'", "''") + "'", False)
                If cntFol > 0 Then Return True
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function
    Private Sub gvRecyclebin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvRecyclebin.KeyUp
        Dim intNextTab As Short
        Try
            ' intNextTab is a fresh local on each call, so it holds the focused row only for Down
            ' or Tab and is 0 for other keys.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Tab Then
                intNextTab = gvRecyclebin.FocusedRowHandle
            End If
            ' Tab on the last row moves focus out of the grid to the Restore button.
            If e.KeyCode = Keys.Tab AndAlso intNextTab = Me.gvRecyclebin.RowCount - 1 Then
                cmdRestore.Select()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region


Private Sub frmRecyclebin_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Memory is released when the form closes, as after each FillGrid.
        OptimizeMemory()
        objDB.MemoryRefresh()
    End Sub
End Class
End Namespace
