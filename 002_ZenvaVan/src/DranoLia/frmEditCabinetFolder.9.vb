' Moves property and default-column entries between two source grids and the assigned grid, and
' reorders the assigned grid, using each assigned row's third column as its display order. Adding
' appends a row to dsAssgProp with an order one past the last grid row. Removing sends the focused
' assigned row back to dsAvailProp or dsDefProp according to its code prefix. The up and down
' buttons swap neighbouring rows and renumber the whole list from 1. After each add or move the
' assigned table is rebuilt, sorted by that column, and rebound, so grid row handles match table
' row indexes, which the move handlers rely on.
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraFilterEditor


Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub cmdAddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click
        Try
            ' blnDP and blnDC each enable their own source grid, and they are checked
            ' independently, so when both are set one click adds the focused row from each grid.
            If blnDP = True Then
                If gvAvailProp.SelectedRowsCount > 0 Then
                    Dim drPro As DataRow
                    drPro = dsAssgProp.Tables(0).NewRow
                    ' Only the focused row is moved, even when several rows are selected;
                    ' SelectedRowsCount only decides whether anything happens.
                    drPro(0) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(0))
                    drPro(1) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(1))
                    ' The new order is one past the order on the last assigned grid row, e.g. a
                    ' last order of 4 gives 5; because the table is rebuilt sorted after each add
                    ' and move, that last row carries the largest order.
                    drPro(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(drPro)
                    ' The source row is removed so that the same property is no longer offered
                    ' once it is assigned.
                    dsAvailProp.Tables(0).Rows.Remove(gvAvailProp.GetDataRow(gvAvailProp.FocusedRowHandle))
                    gvAvailProp.RefreshData()
                    ' Sorting the view and copying it with ToTable produces a table whose physical
                    ' row order follows column 2. That copy replaces the dataset's table and is
                    ' rebound, keeping grid handles and table indexes aligned for cmdUp and
                    ' cmdDown.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dtTmp As New DataTable
                    dtTmp = dsAssgProp.Tables(0).DefaultView.ToTable

                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dtTmp)
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()
                    CmdApply.Enabled = True
                    blnCCSet = True
                End If
            End If
            If blnDC = True Then
                If gvDefCol.SelectedRowsCount > 0 Then
                    Dim drPro As DataRow
                    drPro = dsAssgProp.Tables(0).NewRow
                    drPro(0) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(0))
                    drPro(1) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(1))
                    ' Same order rule as for properties: one past the order on the last assigned
                    ' row.
                    drPro(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(drPro)
                    dsDefProp.Tables(0).Rows.Remove(gvDefCol.GetDataRow(gvDefCol.FocusedRowHandle))
                    gvDefCol.RefreshData()
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                    Dim dtTmp As New DataTable
                    dtTmp = dsAssgProp.Tables(0).DefaultView.ToTable

                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dtTmp)
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()
                    blnCCSet = True
                    CmdApply.Enabled = True

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        Try
            If gvAssgProp.SelectedRowsCount > 0 Then
                ' The first two characters of the code decide where the row returns: codes
                ' beginning with PR go back to the available properties, and any other code goes
                ' to the default columns.
                If gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    Dim drPro As DataRow
                    drPro = dsAvailProp.Tables(0).NewRow
                    drPro(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    drPro(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    ' Only the code and name are copied back, and the available list gets no order
                    ' value.
                    dsAvailProp.Tables(0).Rows.Add(drPro)
                    blnCCSet = True
                Else
                    Dim drPro As DataRow
                    drPro = dsDefProp.Tables(0).NewRow
                    drPro(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    drPro(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    ' A returned default column is placed after the rows already in gvDefCol: it
                    ' gets the highest order there plus one, or 1 when no row there has an order.
                    Dim objMaxOrder As Object = dsDefProp.Tables(0).Compute("MAX([" & dsDefProp.Tables(0).Columns(2).ColumnName & "])", "")
                    drPro(2) = If(IsDBNull(objMaxOrder), 1, objMaxOrder + 1)
                    dsDefProp.Tables(0).Rows.Add(drPro)
                    blnCCSet = True
                End If
                gvAvailProp.RefreshData()
                gvDefCol.RefreshData()
                ' The assigned row is deleted only after its values are copied. The remaining rows
                ' keep their order numbers, so a gap can stay until an up or down move renumbers
                ' them.
                gvAssgProp.DeleteRow(gvAssgProp.FocusedRowHandle)
                gvAssgProp.RefreshData()
                CmdApply.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then

                ' Multi-select is switched off for the assigned grid from here on, so later moves
                ' also act on one row.
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim intRow As Integer
                intRow = gvAssgProp.FocusedRowHandle
                ' The first row cannot move up.
                If intRow = 0 Then Exit Sub
                Dim strTemp_from As String
                Dim strTemp_to As String
                ' Moving up is done by moving the row above down one place: its code and name are
                ' copied, it is removed, and the copy is inserted at the focused index. For rows
                ' A,B,C with C focused at index 2, removing B gives A,C, and inserting at 2 gives
                ' A,C,B.
                strTemp_from = gvAssgProp.GetRowCellValue(intRow - 1, gvAssgProp.Columns(0))
                strTemp_to = gvAssgProp.GetRowCellValue(intRow - 1, gvAssgProp.Columns(1))

                Dim drPro As DataRow
                drPro = dsAssgProp.Tables(0).NewRow

                drPro(0) = strTemp_from
                drPro(1) = strTemp_to
                drPro(2) = intRow

                dsAssgProp.Tables(0).Rows.RemoveAt(intRow - 1)
                ' AcceptChanges commits the pending row states before the copy is inserted.
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(drPro, intRow)
                dsAssgProp.Tables(0).AcceptChanges()

                Dim i As Int16
                ' Every row is renumbered 1..n by position, which overwrites the inserted row's
                ' provisional order and any gaps left by earlier removals.
                For i = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(i)(2) = i + 1
                Next
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim dtTmp As New DataTable
                dtTmp = dsAssgProp.Tables(0).DefaultView.ToTable

                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dtTmp)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()
                ' Focus follows the moved row to its new position, one index higher.
                gvAssgProp.FocusedRowHandle = intRow - 1
                blnColoumnChoser = True
                CmdApply.Enabled = True
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False

                Dim intRow As Int16
                intRow = gvAssgProp.FocusedRowHandle
                gvAssgProp.OptionsSelection.MultiSelect = False
                ' The last row cannot move down.
                If intRow = gvAssgProp.RowCount - 1 Then Exit Sub

                Dim strTemp_from As String
                Dim strTemp_to As String
                Dim intOrder As Int16
                ' Moving down moves the focused row itself. For rows A,B,C with A focused at index
                ' 0, removing A gives B,C, and inserting at index 1 gives B,A,C.
                strTemp_from = gvAssgProp.GetRowCellValue(intRow, gvAssgProp.Columns(0))
                strTemp_to = gvAssgProp.GetRowCellValue(intRow, gvAssgProp.Columns(1))
                intOrder = gvAssgProp.GetRowCellValue(intRow, gvAssgProp.Columns(2))
                Dim drPro As DataRow
                drPro = dsAssgProp.Tables(0).NewRow
                drPro(0) = strTemp_from
                drPro(1) = strTemp_to
                drPro(2) = intRow + 1

                ' Table index intRow is the focused row only because the table was rebuilt in grid
                ' order after the last add or move.
                dsAssgProp.Tables(0).Rows.RemoveAt(intRow)
                dsAssgProp.Tables(0).AcceptChanges()

                dsAssgProp.Tables(0).Rows.InsertAt(drPro, intRow + 1)
                dsAssgProp.Tables(0).AcceptChanges()

                Dim i As Int16
                For i = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(i)(2) = i + 1
                Next
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim dtTmp As New DataTable
                dtTmp = dsAssgProp.Tables(0).DefaultView.ToTable
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dtTmp)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()
                ' Focus follows the moved row to its new position, one index lower.
                gvAssgProp.FocusedRowHandle = intRow + 1
                blnColoumnChoser = True
                CmdApply.Enabled = True
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggling the display option marks the column chooser as changed, enables Apply and redraws
    ''' through DisplayColoumnChooser; it leaves the three lists untouched.
    ''' </summary>
    Private Sub ChkPropertyDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPropertyDisplay.CheckedChanged
        Try
            blnColoumnChoser = True
            CmdApply.Enabled = True
            DisplayColoumnChooser()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
