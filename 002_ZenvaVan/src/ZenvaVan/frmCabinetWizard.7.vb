' Moves the focused section row one place down in the section grid, and paints each section's
' color cell. The down handler edits dtSection directly, renumbers OrderIndex, rebuilds the table
' in that order and rebinds gdSection. The style handler reads ColorNo from each row to draw the
' Color column.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.Drawing.Color
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub cmdDownSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownSec.Click
        Try

            ' Acts only when exactly one row is selected, and then turns off multi-select for the
            ' grid.
            If gvSection.SelectedRowsCount = 1 Then
                gvSection.OptionsSelection.MultiSelect = False
                Dim rwHandle As Integer
                rwHandle = gvSection.FocusedRowHandle
                ' The last row has nowhere to go. With four rows, a focused handle of 3 ends the
                ' click with nothing changed.
                If rwHandle = gvSection.RowCount - 1 Then
                    Exit Sub
                End If

                Dim strSecName As String
                Dim strSecDesc As String
                Dim intColorNo As Integer
                Dim drNew As DataRow
                Dim dvFavs As DataView
                Dim dtSort As DataTable
                Dim iCtr As Int16
                Dim drTemp As DataRow

                strSecName = gvSection.GetRowCellValue(rwHandle, gvSection.Columns("SectionName"))
                strSecDesc = gvSection.GetRowCellValue(rwHandle, gvSection.Columns("SectionDesc"))
                intColorNo = gvSection.GetRowCellValue(rwHandle, gvSection.Columns("ColorNo"))
                ' The values are copied into a new row first because the original row is removed
                ' from the table before the reinsert.
                drNew = dtSection.NewRow

                drNew("SectionName") = strSecName
                drNew("SectionDesc") = strSecDesc
                drNew("Color") = ""
                drNew("ColorNo") = intColorNo
                drNew("OrderIndex") = rwHandle + 1

                ' The grid row handle is used as the table index, so this relies on the grid
                ' showing rows in table order. Removing index 1 of four rows and inserting at
                ' index 2 places the row after its former successor.
                dtSection.Rows.RemoveAt(rwHandle)
                dtSection.AcceptChanges()

                dtSection.Rows.InsertAt(drNew, rwHandle + 1)
                dtSection.AcceptChanges()

                ''Fix order indexes
                For iCtr = 0 To dtSection.Rows.Count - 1
                    ' Renumbers every row 1 to n from its position, which replaces the OrderIndex
                    ' set earlier.
                    dtSection.Rows(iCtr)("OrderIndex") = iCtr + 1
                Next
                dtSection.AcceptChanges()

                'Sort
                dvFavs = dtSection.DefaultView
                dvFavs.Sort = dtSection.Columns("OrderIndex").ColumnName
                dtSort = New DataTable
                dtSort = dvFavs.ToTable
                dtSort.TableName = "Section"
                ' Clearing and re-adding rows from the sorted copy leaves dtSection in OrderIndex
                ' order for the rebind.
                dtSection.Clear()

                For iCtr = 0 To dtSort.Rows.Count - 1
                    drTemp = dtSection.NewRow
                    drTemp("SectionName") = dtSort.Rows(iCtr)("SectionName")
                    drTemp("SectionDesc") = dtSort.Rows(iCtr)("SectionDesc")
                    drTemp("Color") = dtSort.Rows(iCtr)("Color")
                    drTemp("ColorNo") = dtSort.Rows(iCtr)("ColorNo")
                    drTemp("OrderIndex") = dtSort.Rows(iCtr)("OrderIndex")
                    dtSection.Rows.Add(drTemp)
                Next

                gdSection.DataSource = dtSection
                gvSection.RefreshData()

                gvSection.FocusedRowHandle = rwHandle + 1

            End If

        Catch ex As Exception
            ' Errors are always logged, and are shown in a message box only when show_error is
            ' set.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub gvSection_RowCellStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvSection.RowCellStyle
        If e.Column.FieldName = "Color" Then
            ' ColorNo is read as an ARGB integer, so the cell's back color comes from it rather
            ' than from the Color field's text.
            e.Appearance.BackColor = FromArgb(gvSection.GetRowCellValue(e.RowHandle, "ColorNo"))
        End If
    End Sub

End Class
End Namespace
