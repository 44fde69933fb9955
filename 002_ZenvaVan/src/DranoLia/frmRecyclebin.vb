' Shows the recycle bin as a grid of deleted files and folders and lets the user restore them,
' delete them permanently, or empty the bin. FillGrid loads both kinds of item into one table,
' adds icon and original-location columns from the recyclebin table, and binds the result to the
' grid; the successful restore and delete paths reload it through FillGrid so the grid matches the
' database. Item IDs starting with "FL" are treated as files and all others as folders, a rule
' shared by loading, sorting and the restore checks. The mouse handlers share blnMouseDown,
' HitPoint and ap to support drag-selection and clearing the selection on empty space, while
' SelectionChanged and EnableDisable keep the buttons in step with the selection.
Option Explicit On 
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils

Namespace DranoLia
Partial Public Class frmRecyclebin
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Local Variables "
    ''' <summary>
    ''' Holds the RECYCLE table bound to the grid; FillGrid clears and refills it on every reload,
    ''' so row data must not be cached across reloads.
    ''' </summary>
    Private ds As New DataSet
    Private IDX As Integer = -1
    Private nidx As Integer = -1
    ''' <summary>
    ''' True between a mouse-down and mouse-up on the grid; MouseMove only toggles row selection
    ''' while it is set, which gives drag-selection.
    ''' </summary>
    Private blnMouseDown As Boolean = False
    ''' <summary>
    ''' Last mouse position reported by the grid's mouse handlers, in grid coordinates; the Click
    ''' handler hit-tests it to decide whether empty space was clicked.
    ''' </summary>
    Private HitPoint As Point = New Point
    ''' <summary>
    ''' str is reused as the SQL text buffer in FillGrid.
    ''' </summary>
    Private strNamePath, strIDPath, str As String
    Private dgRowCount As Long = 0
#End Region

#Region " Form Load "
    ''' <summary>
    ''' Sets the caption from the shared application title, loads the grid, then asks the database
    ''' object to refresh its memory; any failure is logged and shown only when Show_Error is set.
    ''' </summary>
    Private Sub frmRecyclebin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = " " & strDVTitle.Trim & " - Recycle Bin"
            FillGrid()
            objDB.MemoryRefresh()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " FillGrid "
    ''' <summary>
    ''' Rebuilds the RECYCLE table from the database, enriches each row with an icon index and
    ''' original path, binds it to the grid, and resets selection and buttons. Both Delete and the
    ''' restore check call it after changing the data, so it must leave the grid in a clean,
    ''' unselected state.
    ''' </summary>
    Public Sub FillGrid()
        Dim strExtn As String
        Dim j As Integer
        Dim strFilename As String
        Dim dcExtn As DataColumn
        Dim dsRecBinPath As DataSet
        Dim Keys() As DataColumn

        Try

            '-----------
            ds.Tables.Clear()
            ' Admins see every item marked as deleted, while other users see only items whose
            ' deleteby matches their user ID (single quotes doubled before they are inserted into
            ' the SQL).
            If blnIsAdmin Then
                ' Folder and file queries alias their columns to the same names and write to the
                ' same "RECYCLE" table, so both kinds of item share one grid source; folders
                ' select foldername as a FILESIZE placeholder that is blanked later in the loop.
                str = "select folderid as FILE_FOLDERID,foldername as FILEFOLDERNAME,folderdesc as FDESC, "
                str = str & "DELETEDDATE,foldername as FILESIZE,folderheader as PARENTID  from folderstructure where (folderdeleteflag='Y' or folderdeleteflag='Z') and selfdeleteflag='Y' "
                objDB.cmdDataset(str, ds, "RECYCLE")

                str = "select fileid as FILE_FOLDERID,filename as FILEFOLDERNAME,filedesc as FDESC,"
                ' Size text is whole kilobytes with a minimum of 1 KB, for example 0 bytes gives
                ' "1 KB", 500 bytes gives 500/1024 = 0 and so "1 KB", and 2048 bytes gives "2 KB";
                ' the custom sort relies on this "<number> KB" shape.
                str = str & "DELETEDDATE,CASE FILESIZE WHEN 0 THEN '1 KB' ELSE case cast((FILESIZE/1024) as integer) when 0 then 1 else cast((FILESIZE/1024) as integer) end || ' KB' end FILESIZE,folderID as PARENTID from container where filedeleteflag='Y' and selfdeleteflag='Y'"
                objDB.cmdDataset(str, ds, "RECYCLE")

            Else
                str = "select folderid as FILE_FOLDERID,foldername as FILEFOLDERNAME,folderdesc as FDESC, "
                str = str & "DELETEDDATE,foldername as FILESIZE,folderheader as PARENTID  from folderstructure where (folderdeleteflag='Y' or folderdeleteflag='Z') and selfdeleteflag='Y' and deleteby='" & Replace(strUserId, "'", "''") & "'"
                objDB.cmdDataset(str, ds, "RECYCLE")

                str = "select fileid as FILE_FOLDERID,filename as FILEFOLDERNAME,filedesc as FDESC,"
                str = str & "DELETEDDATE,CASE FILESIZE WHEN 0 THEN '1 KB' ELSE case cast((FILESIZE/1024) as integer) when 0 then 1 else cast((FILESIZE/1024) as integer) end || ' KB' end FILESIZE,folderID as PARENTID from container where filedeleteflag='Y' and selfdeleteflag='Y' and deleteby='" & Replace(strUserId, "'", "''") & "'"
                objDB.cmdDataset(str, ds, "RECYCLE")

            End If

            ' ColImage is typed Object so it can hold the icon index read by the iconCombo editor.
            dcExtn = New DataColumn()
            dcExtn.DataType = Type.GetType("System.Object")
            dcExtn.ColumnName = "ColImage"
            dcExtn.Caption = ""
            ds.Tables("RECYCLE").Columns.Add(dcExtn)

            ' IDPATH and NAMEPATH are filled from the recyclebin table below; NAMEPATH is shown as
            ' the item's original location.
            dcExtn = New DataColumn()
            dcExtn.DataType = Type.GetType("System.String")
            dcExtn.ColumnName = "IDPATH"
            dcExtn.Caption = ""
            ds.Tables("RECYCLE").Columns.Add(dcExtn)

            dcExtn = New DataColumn()
            dcExtn.DataType = Type.GetType("System.String")
            dcExtn.ColumnName = "NAMEPATH"
            dcExtn.Caption = "Original Location"
            ds.Tables("RECYCLE").Columns.Add(dcExtn)


            ' Loads the whole recyclebin table and keys it on FILE_FOLDERID so Rows.Find can look
            ' up each grid row's original paths directly.
            dsRecBinPath = New DataSet
            ReDim Keys(0)
            objDB.cmdDataset("select * from recyclebin", dsRecBinPath, "RecTable")
            Keys(0) = dsRecBinPath.Tables("RecTable").Columns.Item("FILE_FOLDERID")
            dsRecBinPath.Tables("RecTable").PrimaryKey = Keys
            For j = 0 To ds.Tables("RECYCLE").Rows.Count - 1
                ' Files get an icon chosen by extension, taken from the last dot, so
                ' "report.final.pdf" yields ".pdf" and a name with no dot yields an empty
                ' extension; folders get icon 0 and a blank size, replacing the placeholder
                ' selected in SQL.
                If ds.Tables("RECYCLE").Rows(j)("FILE_FOLDERID").ToString.Substring(0, 2) = "FL" Then
                    strFilename = CType(ds.Tables("RECYCLE").Rows(j).Item("FILEFOLDERNAME"), String)
                    If InStr(strFilename, ".", CompareMethod.Text) > 0 Then
                        strExtn = strFilename.Substring(strFilename.LastIndexOf("."))
                    Else
                        strExtn = ""
                    End If
                    ds.Tables("RECYCLE").Rows(j)("ColImage") = GetIconIDX(strExtn)
                Else
                    ds.Tables("RECYCLE").Rows(j)("ColImage") = 0
                    ds.Tables("RECYCLE").Rows(j)("FILESIZE") = ""
                End If

                Dim drTooltip As DataRow
                ' Rows.Find returns Nothing when the item has no recyclebin entry, in which case
                ' IDPATH stays empty and the location reads "Path not found".
                drTooltip = dsRecBinPath.Tables("RecTable").Rows.Find(ds.Tables("RECYCLE").Rows(j)("FILE_FOLDERID"))

                If drTooltip Is Nothing Then
                    ds.Tables("RECYCLE").Rows(j)("NAMEPATH") = "Path not found"
                Else
                    ds.Tables("RECYCLE").Rows(j)("IDPATH") = drTooltip("IDPATH")
                    ds.Tables("RECYCLE").Rows(j)("NAMEPATH") = drTooltip("NAMEPATH")
                End If

            Next j
            '----------------
            gdRecyclebin.RepositoryItems.Add(iconCombo)
            ' Binding the table makes the grid create its columns, so the column settings below
            ' must follow this line.
            gdRecyclebin.DataSource = ds.Tables("RECYCLE")
            gvRecyclebin.Columns("ColImage").ColumnEdit = iconCombo
            gvRecyclebin.Columns("ColImage").VisibleIndex = 0
            gvRecyclebin.Columns("ColImage").Width = 20
            gvRecyclebin.Columns("ColImage").OptionsColumn.AllowEdit = True
            gvRecyclebin.Columns("ColImage").OptionsColumn.AllowSize = False
            gvRecyclebin.Columns("ColImage").Caption = ""
            gvRecyclebin.Columns("FILEFOLDERNAME").Caption = "Name"
            gvRecyclebin.Columns("FILEFOLDERNAME").Width = 190
            ' Custom sort mode on each visible column routes sorting through
            ' gvRecyclebin_CustomColumnSort, which keeps folders and files grouped.
            gvRecyclebin.Columns("FILEFOLDERNAME").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("FILEFOLDERNAME").VisibleIndex = 1
            gvRecyclebin.Columns("FDESC").Caption = "Description"
            gvRecyclebin.Columns("FDESC").Width = 165
            gvRecyclebin.Columns("FDESC").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("FDESC").VisibleIndex = 2
            gvRecyclebin.Columns("NAMEPATH").Caption = "Original Location"
            gvRecyclebin.Columns("NAMEPATH").Width = 220
            gvRecyclebin.Columns("NAMEPATH").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("NAMEPATH").VisibleIndex = 3
            gvRecyclebin.Columns("DELETEDDATE").Caption = "Deleted"
            gvRecyclebin.Columns("DELETEDDATE").Width = 90
            gvRecyclebin.Columns("DELETEDDATE").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("DELETEDDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gvRecyclebin.Columns("DELETEDDATE").DisplayFormat.FormatString = "g"
            gvRecyclebin.Columns("DELETEDDATE").VisibleIndex = 4
            gvRecyclebin.Columns("FILESIZE").Caption = "Size"
            gvRecyclebin.Columns("FILESIZE").Width = 70
            gvRecyclebin.Columns("FILESIZE").SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
            gvRecyclebin.Columns("FILESIZE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
            gvRecyclebin.Columns("FILESIZE").VisibleIndex = 5
            ' Key and path columns stay in the data for restore, delete and the restore check, but
            ' are hidden from view.
            gvRecyclebin.Columns("FILE_FOLDERID").VisibleIndex = -1
            gvRecyclebin.Columns("IDPATH").VisibleIndex = -1
            gvRecyclebin.Columns("PARENTID").VisibleIndex = -1
            ' After a reload nothing is selected, so Restore and Delete start disabled, while
            ' Empty follows whether any rows exist; Cancel is re-enabled because Delete and
            ' Restore switch it off while they run.
            EnableDisable(False)
            cmdCancel.Enabled = True
            sbItemTotObj.Caption = gvRecyclebin.RowCount & " object(s)"
            sbItemSelectedObj.Caption = gvRecyclebin.SelectedRowsCount.ToString & " object(s) selected"
            ' Clears any selection the grid kept or restored after rebinding, so a reload always
            ' leaves the grid unselected.
            Dim selected() As Integer = gvRecyclebin.GetSelectedRows()
            If Not selected Is Nothing Then
                For i As Integer = 0 To selected.Length - 1
                    gvRecyclebin.UnselectRow(selected(i))
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs whether or not loading failed.
            OptimizeMemory()
        End Try
    End Sub
#End Region

#Region " gvRecyclebin_CustomColumnSort "
    ''' <summary>
    ''' Orders rows first by kind and only then by the clicked column, so files and folders never
    ''' interleave. Kind comes from the ID prefix: "FL" maps to "0" and anything else to "1".
    ''' </summary>
    Private Sub gvRecyclebin_CustomColumnSort(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs) Handles gvRecyclebin.CustomColumnSort
        Try

            e.Handled = True
            Dim compResult As Short
            Dim val1 As String = _
                IIf(gvRecyclebin.GetRowCellValue(e.RowHandle1, gvRecyclebin.Columns("FILE_FOLDERID")).ToString.Substring(0, 2) = "FL", "0", "1")
            Dim val2 As String = _
                IIf(gvRecyclebin.GetRowCellValue(e.RowHandle2, gvRecyclebin.Columns("FILE_FOLDERID")).ToString.Substring(0, 2) = "FL", "0", "1")

            ' A nonzero result means one row is a folder and the other a file; zero means both are
            ' the same kind and the column values decide.
            compResult = FolderComparer(val1, val2)
            If compResult = 0 Then


                Dim val1File, val2File As String
                ' Strips the trailing " KB" (three characters) from size text so "12 KB" becomes
                ' "12" for a numeric compare; folder sizes are empty strings, which Val turns into
                ' 0.
                If InStr(Convert.ToString(e.Value1), "KB", CompareMethod.Binary) > 0 Then
                    val1File = e.Value1.ToString.Substring(0, e.Value1.ToString.Length - 3)
                Else
                    val1File = Convert.ToString(e.Value1)
                End If

                If InStr(Convert.ToString(e.Value2), "KB", CompareMethod.Binary) > 0 Then
                    val2File = e.Value2.ToString.Substring(0, e.Value2.ToString.Length - 3)
                Else
                    val2File = Convert.ToString(e.Value2)
                End If

                ' Sizes compare as numbers so "9 KB" sorts before "10 KB", dates compare as the
                ' raw cell values, and every other column compares as text.
                If e.Column.FieldName = "FILESIZE" Then
                    compResult = Comparer.Default.Compare(Val(val1File), Val(val2File))
                ElseIf e.Column.FieldName = "DELETEDDATE" Then
                    compResult = Comparer.Default.Compare(e.Value1, e.Value2)
                Else
                    compResult = Comparer.Default.Compare(val1File, val2File)
                End If
            Else
                ' For a folder-versus-file pair the sign is forced from the sort direction: in
                ' descending order a folder-first -1 becomes 1, and in ascending order the sign is
                ' kept.
                If compResult <> 0 AndAlso e.SortOrder = ColumnSortOrder.Descending Then
                    compResult = IIf(compResult > 0, -1, 1)
                ElseIf compResult <> 0 AndAlso e.SortOrder = ColumnSortOrder.Ascending Then
                    compResult = IIf(compResult > 0, 1, -1)
                End If
            End If
            ' Handled is set so the grid uses this result instead of its own comparison.
            e.Result = compResult
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region " FolderComparer "
    ''' <summary>
    ''' Takes the "0"/"1" kind codes from the sort handler: returns -1 when only item1 is "1" (a
    ''' folder), 1 when only item2 is "1", and 0 when both codes match.
    ''' </summary>
    Private Function FolderComparer(ByVal item1 As String, ByVal item2 As String) As Integer
        Try
            If item1 <> item2 Then
                If item1 = "1" Then
                    FolderComparer = -1
                    Exit Function
                End If

                If item2 = "1" Then
                    FolderComparer = 1
                    Exit Function
                End If
            End If
            FolderComparer = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
#End Region

#Region " gdRecyclebin_Click "
    ''' <summary>
    ''' Clicking grid space outside any row clears the whole selection; the hit test uses the
    ''' position stored in HitPoint by the mouse handlers rather than the click's own arguments.
    ''' </summary>
    Private Sub gdRecyclebin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdRecyclebin.Click
        Dim intcount As Short
        Try
            If gvRecyclebin.CalcHitInfo(HitPoint).InRow = False Then
                For intcount = 0 To gvRecyclebin.RowCount - 1
                    gvRecyclebin.UnselectRow(intcount)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " gvRecyclebin_KeyUp "
    ''' <summary>
    ''' Pressing Tab on the last visible row moves focus from the grid to the Restore button.
    ''' </summary>
    Private Sub gvRecyclebin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvRecyclebin.KeyUp
        Dim iFocusedRowHandle As Short
        Try
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Tab Then
                iFocusedRowHandle = gvRecyclebin.FocusedRowHandle
            End If
            If e.KeyCode = Keys.Tab Then
                If iFocusedRowHandle = gvRecyclebin.RowCount - 1 Then
                    cmdRestore.Select()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " frmRecyclebin_Closed "
    ''' <summary>
    ''' Releases memory and refreshes the database object's memory when the window closes, mirroring
    ''' the refresh done on load.
    ''' </summary>
    Private Sub frmRecyclebin_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        OptimizeMemory()
        objDB.MemoryRefresh()
    End Sub
#End Region

#Region " gvRecyclebin_MouseUp "
    ''' <summary>
    ''' Right-clicking a cell or row indicator adds that row to the selection and opens the context
    ''' menu at the screen cursor position.
    ''' </summary>
    Private Sub gvRecyclebin_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvRecyclebin.MouseUp

        Dim gInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Try
            ' Ignores the click while a long operation shows the wait cursor, so the menu cannot
            ' start a second delete or restore.
            If Me.Cursor Is Cursors.WaitCursor Then
                Exit Sub
            End If

            If (e.Button = MouseButtons.Right) Then
                gInfo = New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo

                gInfo = gvRecyclebin.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))

                If (gInfo.HitTest.ToString() = "RowCell" Or gInfo.HitTest.ToString() = "RowIndicator") Then

                    gvRecyclebin.SelectRow(gInfo.RowHandle)
                    popRecyclebin.ShowPopup(MousePosition)

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " gdRecyclebin_MouseUp "
    ''' <summary>
    ''' Ends drag-selection and records the release point for the Click hit test.
    ''' </summary>
    Private Sub gdRecyclebin_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRecyclebin.MouseUp
        Try
            blnMouseDown = False
            HitPoint.X = e.X
            HitPoint.Y = e.Y
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " Enable/Disable menus "
    ''' <summary>
    ''' Restore and Delete follow the flag (true only when rows are selected), while Empty depends
    ''' only on whether the grid has any rows.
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
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " gvRecyclebin_SelectionChanged "
    ''' <summary>
    ''' Keeps the selected-count caption current and enables Restore and Delete only while at least
    ''' one row is selected.
    ''' </summary>
    Private Sub gvRecyclebin_SelectionChanged(ByVal sender As System.Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles gvRecyclebin.SelectionChanged
        Try
            If gvRecyclebin.SelectedRowsCount = 0 Then
                sbItemSelectedObj.Caption = gvRecyclebin.SelectedRowsCount.ToString & " object(s) selected"
                EnableDisable(False)
            Else
                sbItemSelectedObj.Caption = gvRecyclebin.SelectedRowsCount.ToString & " object(s) selected"
                EnableDisable(True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " gdRecyclebin_MouseMove "
    ''' <summary>
    ''' Handle of the row last toggled during a drag; it stops a row from flipping back and forth
    ''' while the pointer stays inside it.
    ''' </summary>
    Dim ap As Short
    ''' <summary>
    ''' While the button is held, entering a different row cell toggles that row's selection, so
    ''' dragging over rows selects unselected ones and deselects selected ones.
    ''' </summary>
    Private Sub gdRecyclebin_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRecyclebin.MouseMove
        Dim gInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
        Try
            If blnMouseDown Then
                gInfo = New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
                gInfo = gvRecyclebin.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))
                If gInfo.HitTest.ToString() = "RowCell" Then
                    If ap = gInfo.RowHandle Then
                        Exit Sub
                    End If
                    If gvRecyclebin.IsRowSelected(gInfo.RowHandle) = False Then
                        gvRecyclebin.SelectRow(gInfo.RowHandle)
                        ap = gInfo.RowHandle
                    Else
                        gvRecyclebin.UnselectRow(gInfo.RowHandle)
                        ap = gInfo.RowHandle
                    End If
                End If
                HitPoint.X = e.X
                HitPoint.Y = e.Y
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region " gdRecyclebin_MouseDown "
    ''' <summary>
    ''' Starts drag-selection and records the press point so a later Click can tell whether it
    ''' landed on a row.
    ''' </summary>
    Private Sub gdRecyclebin_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRecyclebin.MouseDown
        Try
            blnMouseDown = True
            HitPoint.X = e.X
            HitPoint.Y = e.Y
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

#Region " Empty Bin "
    ''' <summary>
    ''' Mode 1 permanently deletes everything in the bin rather than only the selected rows.
    ''' </summary>
    Private Sub cmdEmptyReBin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEmptyReBin.Click
        Delete(1)
    End Sub
#End Region

#Region " Delete "
    ''' <summary>
    ''' Permanently deletes items: intAll 0 removes the selected rows and 1 empties the whole bin.
    ''' Nothing happens on an empty grid, or in mode 0 when nothing is selected.
    ''' </summary>
    Private Sub Delete(ByVal intAll As Short)
        Dim strMess As String
        Try
            If gvRecyclebin.RowCount = 0 Then
                Exit Sub
            Else
                If intAll <> 1 Then
                    If gvRecyclebin.SelectedRowsCount = 0 Then
                        Exit Sub
                    End If
                End If
            End If

            ' Picks the confirmation text matching the mode from the message table.
            If intAll = 0 Then
                strMess = Message("A45")
            ElseIf intAll = 1 Then
                strMess = Message("A130")
            End If
            If XtraMessageBox.Show(strMess, strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Controls and the grid are disabled, and the wait cursor shown, while the delete
                ' runs so the user cannot start another action; FillGrid then resets the buttons
                ' from the new contents.
                cmdEmptyReBin.Enabled = False
                cmdRestore.Enabled = False
                cmdDelete.Enabled = False
                cmdCancel.Enabled = False
                gdRecyclebin.Enabled = False
                WaitCursor()
                InitPermanentDelete(gvRecyclebin, intAll, Me)
                FillGrid()
                DefaultCursorProf()
                gdRecyclebin.Enabled = True
                gdRecyclebin.Refresh()
                ' Updates the recycle bin icon on the main window, which can change when the bin
                ' becomes empty.
                objMain.SetRecyclebinIcon()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            ' On failure the grid and cursor are restored here, because the success path that
            ' would reload the grid did not finish.
            gdRecyclebin.Enabled = True
            DefaultCursorProf()
            cmdCancel.Enabled = True
            EnableDisable(gvRecyclebin.SelectedRowsCount > 0)
        End Try

    End Sub
#End Region

#Region " cmdDelete_Click "
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Delete(0)
    End Sub
#End Region

#Region " Restore "
    ''' <summary>
    ''' Restores the selected items after confirmation. The orphan check runs first and may show a
    ''' message, reload the grid and narrow the selection before clsDeleteFileFolders.Restore reads
    ''' the grid.
    ''' </summary>
    Private Sub Restore()
        Dim objDFF As clsDeleteFileFolders
        Try
            If gvRecyclebin.RowCount = 0 Then
                cmdRestore.Enabled = False
                Exit Sub
            Else
                If gvRecyclebin.SelectedRowsCount = 0 Then
                    Exit Sub
                End If
            End If
            If XtraMessageBox.Show(Message("A69"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                objDFF = New clsDeleteFileFolders
                ' Buttons are disabled before the check; the FillGrid call inside the check resets
                ' them from the reloaded grid.
                cmdEmptyReBin.Enabled = False
                cmdRestore.Enabled = False
                cmdDelete.Enabled = False
                cmdCancel.Enabled = False
                WaitCursor()
                ' The check returns True only when none of the selected items can be restored, in
                ' which case the restore is skipped and only the cursor is reset.
                If Not CheckForFilesFolderToRestore(gvRecyclebin) Then
                    objDFF.Restore(gvRecyclebin)
                    objDFF = Nothing
                    ' When the main window's focused tree node is under the root tagged "DV", that
                    ' view is refreshed so restored items appear there as well.
                    If objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        EditHashTable(IO.Path.GetFileName(objMain.trvExplorer.FocusedNode("Path")), True)
                        objMain.FillTabPage()
                    End If
                    FillGrid()
                    gdRecyclebin.Refresh()
                    DefaultCursorProf()
                    objMain.SetRecyclebinIcon()
                    ' Reloads the main tree from the focused node's root after the grid and icon
                    ' are updated.
                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode.RootNode)
                Else
                    DefaultCursorProf()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " cmdRestore_Click "
    Private Sub cmdRestore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRestore.Click
        Restore()
    End Sub
#End Region

#Region " Context menu - DELETE "
    Private Sub popDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popDelete.ItemClick
        Delete(0)
    End Sub
#End Region

#Region " Context Menu - EMPTY RECYCLEBIN "
    Private Sub popEmptyReBin_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEmptyReBin.ItemClick
        Delete(1)
    End Sub
#End Region

#Region " Context Menu - RESTORE "
    Private Sub popRestore_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRestore.ItemClick
        Restore()
    End Sub
#End Region

#Region "Check for files and folders that may get orphan after restore"
    ''' <summary>
    ''' Splits the selected items into restorable and non-restorable ones. An item is not restorable
    ''' when it has no record at all or its record already has the delete flag 'N'. The grid is
    ''' reloaded and only restorable items are reselected, so the following restore acts on them
    ''' alone. Example: a file whose record has flag 'N' and a folder whose record does not gives a
    ''' message, only the folder reselected, and a False result.
    ''' </summary>
    Private Function CheckForFilesFolderToRestore(ByRef gViewRecyclebin As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
        Try
            Dim intCount As Integer
            Dim arrKeys As ArrayList
            Dim blnFolderSelected As Boolean = False
            Dim blnFolderNotToBeRestored As Boolean = False
            Dim blnFoldersToBeRestoredPresent As Boolean = False
            Dim alFileFoldersToBeRestored As ArrayList = New ArrayList
            Dim intRow As Short
            Dim longCount, longCountArrayList As Long
            Dim selected() As Integer
            Dim intStatus As Short
            Dim strKey, strTestKey As String
            arrKeys = New ArrayList
            selected = gViewRecyclebin.GetSelectedRows()

            ' Keys are copied out before FillGrid runs below, because reloading clears the
            ' selection and row handles.
            For intRow = 0 To selected.Length - 1
                arrKeys.Add(gViewRecyclebin.GetRowCellValue(selected(intRow), gViewRecyclebin.Columns("FILE_FOLDERID")))
            Next

            For intCount = 0 To arrKeys.Count - 1
                strKey = arrKeys(intCount).ToString
                If strKey IsNot Nothing Then
                    ' An ID with no record, or with a prefix other than "FL" or "FD", comes back
                    ' False and is counted as not restorable.
                    If CheckForFileFolderDeletionStatus(strKey) = False Then
                        blnFolderSelected = True
                        blnFolderNotToBeRestored = True

                    ElseIf CheckForFileFolderDeletionStatus(strKey) = True Then
                        Select Case strKey.Substring(0, 2)
                            Case "FL"
                                intStatus = objDB.cmdExecuteScalar("Select count(fileid) from container where filedeleteflag='N' and fileid = '" & Replace(strKey, "'", "''") & "'", False)
                                If intStatus > 0 Then
                                    blnFolderSelected = True
                                    blnFolderNotToBeRestored = True
                                ElseIf intStatus = 0 Then
                                    blnFoldersToBeRestoredPresent = True
                                    alFileFoldersToBeRestored.Add(strKey)
                                End If

                            Case "FD"
                                intStatus = objDB.cmdExecuteScalar("Select count(folderid) from folderstructure where folderdeleteflag='N' and folderid = '" & Replace(strKey, "'", "''") & "'", False)
                                If intStatus > 0 Then
                                    blnFolderSelected = True
                                    blnFolderNotToBeRestored = True
                                ElseIf intStatus = 0 Then
                                    blnFoldersToBeRestoredPresent = True
                                    alFileFoldersToBeRestored.Add(strKey)
                                End If

                        End Select

                    End If
                End If
            Next

            If blnFolderSelected = True Then
                ' One informational message covers all skipped items, whatever their number.
                XtraMessageBox.Show(Message("A124"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            FillGrid()

            ' Compares every reloaded row with the restorable keys and reselects the matches; rows
            ' outside the list stay unselected after FillGrid.
            For longCount = 0 To gViewRecyclebin.RowCount - 1
                strTestKey = CType(gViewRecyclebin.GetRowCellValue(longCount, gViewRecyclebin.Columns("FILE_FOLDERID")), String)

                For longCountArrayList = 0 To alFileFoldersToBeRestored.Count - 1

                    If strTestKey = alFileFoldersToBeRestored.Item(longCountArrayList).ToString Then
                        gViewRecyclebin.SelectRow(longCount)

                    End If

                Next
            Next

            ' True means only non-restorable items were selected. If neither flag is set, for
            ' example when nothing was selected, the function keeps its default of False.
            If blnFolderNotToBeRestored = True AndAlso blnFoldersToBeRestoredPresent = False Then
                CheckForFilesFolderToRestore = True
            ElseIf blnFoldersToBeRestoredPresent = True Then
                CheckForFilesFolderToRestore = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True when a record with this ID exists in container (for "FL") or folderstructure
    ''' (for "FD"), whatever its delete flag; any other prefix leaves the default of False.
    ''' </summary>
    Private Function CheckForFileFolderDeletionStatus(ByVal strFileFolder As String) As Boolean
        Try
            Dim intCount As Short
            Select Case strFileFolder.Substring(0, 2)
                Case "FL"
                    intCount = objDB.cmdExecuteScalar("select count(fileid) from container where fileid='" & Replace(strFileFolder, "'", "''") & "'", False)
                    If intCount > 0 Then
                        CheckForFileFolderDeletionStatus = True
                    Else
                        CheckForFileFolderDeletionStatus = False
                    End If

                Case "FD"
                    intCount = objDB.cmdExecuteScalar("Select count(folderid) from folderstructure where folderid = '" & Replace(strFileFolder, "'", "''") & "'", False)
                    If intCount > 0 Then
                        CheckForFileFolderDeletionStatus = True
                    Else
                        CheckForFileFolderDeletionStatus = False
                    End If

            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
#End Region

End Class
End Namespace
