Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Property Tab"

    ''' <summary>
    ''' True makes the lists editable, and False greys them out and disables the move buttons.
    ''' </summary>
    Private Sub CustomizeFields(ByVal blnVal As Boolean)
        Try
            'if blnvalue is true then allow the user to perform all actions possible to property fields
            If blnVal Then
                gvAssgProp.Appearance.Row.ForeColor = Color.Black
                gvAvailProp.Appearance.Row.ForeColor = Color.Black
                gvDefCol.Appearance.Row.ForeColor = Color.Black
                cmdAddProperty.Enabled = True
                cmdRemoveProperty.Enabled = True
                cmdUp.Enabled = True
                cmdDown.Enabled = True
            Else
                'if blnvalue is false then this is visible cabinet mode, the user will not be able to do any modification or any action.
                cmdAddProperty.Enabled = False
                cmdRemoveProperty.Enabled = False
                cmdUp.Enabled = False
                cmdDown.Enabled = False
                gvAssgProp.Appearance.Row.ForeColor = Color.LightGray
                gvAvailProp.Appearance.Row.ForeColor = Color.LightGray
                gvDefCol.Appearance.Row.ForeColor = Color.LightGray
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub ChkPropertyDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPropertyDisplay.CheckedChanged
        Try
            CustomizeFields(Me.ChkPropertyDisplay.Checked)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click
        'Add an available property to the assigned property grid once clicked on add new property
        Try
            Dim drvw As DataRow
            ' The flags start False, so nothing is added until one of the two source grids has
            ' been clicked. Only one branch can run, because each grid click sets one flag and
            ' clears the other.
            If blnDP = True Then
                If Me.gvAvailProp.SelectedRowsCount > 0 Then
                    drvw = dsAssgProp.Tables(0).NewRow
                    ' Values come from the focused row, not from every selected row, so only one
                    ' property moves per click.
                    drvw(0) = Me.gvAvailProp.GetRowCellValue(Me.gvAvailProp.FocusedRowHandle, Me.gvAvailProp.Columns(0))
                    drvw(1) = Me.gvAvailProp.GetRowCellValue(Me.gvAvailProp.FocusedRowHandle, Me.gvAvailProp.Columns(1))
                    ' The new row is ordered after the last assigned row, which holds the highest
                    ' order because the table is kept sorted on column 2. For example, if the last
                    ' order is 4, the new row gets 5.
                    drvw(2) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.RowCount - 1, Me.gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(drvw)
                    dsAvailProp.Tables(0).Rows.Remove(Me.gvAvailProp.GetDataRow(Me.gvAvailProp.FocusedRowHandle))
                    Me.gvAvailProp.RefreshData()
                    ' The sort on column 2 must be set before ToTable so that the copy comes out
                    ' in order. The old Tables(0) is then replaced by that copy, which is why the
                    ' grid is rebound, and any reference to the old table no longer reflects the
                    ' assigned list.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dtView As DataTable
                    dtView = New DataTable
                    dtView = dsAssgProp.Tables(0).DefaultView.ToTable
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dtView)
                    Me.gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    Me.gvAssgProp.RefreshData()
                End If
            End If

            If blnDC = True Then

                If Me.gvDefCol.SelectedRowsCount > 0 Then
                    drvw = dsAssgProp.Tables(0).NewRow
                    drvw(0) = Me.gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, Me.gvDefCol.Columns(0))
                    drvw(1) = Me.gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, Me.gvDefCol.Columns(1))
                    drvw(2) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.RowCount - 1, Me.gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(drvw)
                    dsDefProp.Tables(0).Rows.Remove(Me.gvDefCol.GetDataRow(Me.gvDefCol.FocusedRowHandle))
                    Me.gvDefCol.RefreshData()
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dtView As DataTable
                    dtView = New DataTable
                    dtView = dsAssgProp.Tables(0).DefaultView.ToTable
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dtView)
                    Me.gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    Me.gvAssgProp.RefreshData()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        'This functionality will remove the existing property from assigned properties and will add it to available/default properties grid
        Try
            If Me.gvAssgProp.SelectedRowsCount > 0 Then
                Dim drvw As DataRow
                'to identify whether the property is a default property or a varaint property, default property will be starting with _PR, if this _PR is not there in the beginning of default property then it is identified as a variant property
                If gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    'If the selected Property is a varaint property, then this functionality should add the property to the available properties grid
                    drvw = dsAvailProp.Tables(0).NewRow
                    drvw(0) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(0))
                    drvw(1) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(1))
                    dsAvailProp.Tables(0).Rows.Add(drvw)

                Else
                    'If the selected Property is a Default property, then this functionality should add the property to the Default properties grid
                    drvw = dsDefProp.Tables(0).NewRow
                    drvw(0) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(0))
                    drvw(1) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(1))
                    ' A returned default property goes to the end of the default list. For
                    ' example, with 6 default rows it gets order 7.
                    drvw(2) = Me.gvDefCol.RowCount + 1
                    dsDefProp.Tables(0).Rows.Add(drvw)
                End If
                Me.gvAvailProp.RefreshData()
                Me.gvDefCol.RefreshData()
                ' The focused row's values are copied into the destination table first, because
                ' DeleteRow removes that same row from the assigned table and its cells cannot be
                ' read afterwards.
                Me.gvAssgProp.DeleteRow(Me.gvAssgProp.FocusedRowHandle)
                Me.gvAssgProp.RefreshData()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        'This functionality is used to bring up the selected property and thereby changing the place/index of the property.
        Try
            If Me.gvAssgProp.SelectedRowsCount = 1 Then
                ' Multi-selection is turned off once a move starts, so later clicks keep dealing
                ' with a single row.
                Me.gvAssgProp.OptionsSelection.MultiSelect = False
                Dim Row As Integer
                Dim PropName As String, PropCap As String
                Row = Me.gvAssgProp.FocusedRowHandle
                ' The top row has nowhere to move up to.
                If Row = 0 Then
                    Exit Sub
                End If
                'Fetch the values of the selected row
                PropName = Me.gvAssgProp.GetRowCellValue(Row - 1, Me.gvAssgProp.Columns(0))
                PropCap = Me.gvAssgProp.GetRowCellValue(Row - 1, Me.gvAssgProp.Columns(1))
                Dim drvw As DataRow
                drvw = dsAssgProp.Tables(0).NewRow
                drvw(0) = PropName
                drvw(1) = PropCap
                ' This order value is only provisional, since the renumbering loop below
                ' overwrites every row's column 2.
                drvw(2) = Row
                ' This swaps the focused row with the one above it. For A, B, C with C focused
                ' (Row 2), removing B gives A, C, and reinserting B at 2 gives A, C, B.
                dsAssgProp.Tables(0).Rows.RemoveAt(Row - 1)
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(drvw, Row)
                dsAssgProp.Tables(0).AcceptChanges()
                Dim Cnt As Short
                ' Column 2 is renumbered to 1..n in row order, so sorting on it afterwards keeps
                ' the swapped order. For example, A, C, B becomes 1, 2, 3.
                For Cnt = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(Cnt)(2) = Cnt + 1
                Next Cnt
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim dtView As DataTable
                dtView = New DataTable
                dtView = dsAssgProp.Tables(0).DefaultView.ToTable
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dtView)
                Me.gdAssgProp.DataSource = dsAssgProp.Tables(0)
                Me.gvAssgProp.RefreshData()
                ' Focus follows the moved row to its new position.
                Me.gvAssgProp.FocusedRowHandle = Row - 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        'This functionality is used to bring down the selected property and thereby changing the place/index of the property.
        Try
            If Me.gvAssgProp.SelectedRowsCount = 1 Then
                Me.gvAssgProp.OptionsSelection.MultiSelect = False
                Dim Row As Short
                Dim PropName As String, PropCap As String, PropIndex As Short
                Row = Me.gvAssgProp.FocusedRowHandle
                Me.gvAssgProp.OptionsSelection.MultiSelect = False
                ' The last row has nowhere to move down to.
                If Row = Me.gvAssgProp.RowCount - 1 Then
                    Exit Sub
                End If
                'Fetch the values of the selected row
                PropName = Me.gvAssgProp.GetRowCellValue(Row, Me.gvAssgProp.Columns(0))
                PropCap = Me.gvAssgProp.GetRowCellValue(Row, Me.gvAssgProp.Columns(1))
                PropIndex = Me.gvAssgProp.GetRowCellValue(Row, Me.gvAssgProp.Columns(2))

                Dim drvw As DataRow
                drvw = dsAssgProp.Tables(0).NewRow
                drvw(0) = PropName
                drvw(1) = PropCap
                drvw(2) = Row + 1
                ' This swaps the focused row with the one below it. For A, B, C with A focused
                ' (Row 0), removing A gives B, C, and reinserting A at 1 gives B, A, C.
                dsAssgProp.Tables(0).Rows.RemoveAt(Row)
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(drvw, Row + 1)
                dsAssgProp.Tables(0).AcceptChanges()
                Dim Cnt As Short
                For Cnt = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(Cnt)(2) = Cnt + 1
                Next Cnt
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim dtView As DataTable
                dtView = New DataTable
                dtView = dsAssgProp.Tables(0).DefaultView.ToTable
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dtView)
                Me.gdAssgProp.DataSource = dsAssgProp.Tables(0)
                Me.gvAssgProp.RefreshData()
                ' Focus follows the moved row to its new position.
                Me.gvAssgProp.FocusedRowHandle = Row + 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdDefCol.Click
        'This functionality is used to identify if the user has clicked on the default, available or the assigned properties grid.

        Try
            blnDC = True
            blnDP = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub gdAvailProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdAvailProp.Click
        'This functionality is used to identify if the user has clicked on the default, available or the assigned properties grid.
        Try
            blnDC = False
            blnDP = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#End Region
#Region "Section Tab"
    Private Sub btnRemoveSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveSection.Click
        'This functionality is used to delete a section from a cabinet
        'Input: Pass the section row to be remove
        'Output: Section will be removed from the cabinet
        Try
            ' This removes by the focused grid handle, which is taken as the table row index in
            ' the same way as in the edit handler.
            dtSection.Rows.RemoveAt(Me.gvSection.FocusedRowHandle)
            Dim Cnt As Short
            For Cnt = 0 To dtSection.Rows.Count - 1
                dtSection.Rows(Cnt)("OrderIndex") = Cnt + 1
            Next Cnt

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnAddSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSection.Click
        'This functionality is used to add a section to a cabinet
        'Input: Open the add section from with Section Name and Section Description
        'Output: Add the section to the current cabinet
        Try


            Dim frm As frmSection = New frmSection("", "", -999, CurrentColorIndex, dtSection)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim drvw As DataRow
                drvw = dtSection.NewRow
                drvw("SectionName") = frm.txtSection.Text.Trim
                drvw("SectionDesc") = frm.txtSectionDesc.Text.Trim
                Dim colorSec As Color = Nothing
                ' Color is left empty, and the chosen colour is kept in ColorNo.
                drvw("Color") = ""
                drvw("ColorNo") = frm.colorSection.EditValue
                ' The count is taken before the add, so a new section goes last. For example, with
                ' 3 sections it gets 4.
                drvw("OrderIndex") = dtSection.Rows.Count + 1
                dtSection.Rows.Add(drvw)
                CurrentColorIndex = CurrentColorIndex + 1
                ' The colour index cycles from 0 to 13. For example, after 13 it becomes 14 and is
                ' then reset to 0.
                If CurrentColorIndex = 14 Then
                    CurrentColorIndex = 0
                End If
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here
            ' whether or not OK was pressed.
            frm.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdSecEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditSection.Click
        'This functionality is used to edit a a section
        'Input: Open the add section from with Section Name and Section Description
        'Output: Update the section in the current cabinet
        Try
            Dim frm As frmSection = New frmSection(Me.gvSection.GetFocusedRowCellValue("SectionName"), Me.gvSection.GetFocusedRowCellValue("SectionDesc"), Me.gvSection.GetFocusedRowCellValue("ColorNo"), CurrentColorIndex, dtSection)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim drvw As DataRow
                ' The grid row handle is used directly as the table row index, so this relies on
                ' the section grid showing rows in table order without sorting or filtering.
                drvw = dtSection.Rows(Me.gvSection.FocusedRowHandle)
                drvw("SectionName") = frm.txtSection.Text.Trim
                drvw("SectionDesc") = frm.txtSectionDesc.Text.Trim
                Dim colorSec As Color = Nothing
                drvw("Color") = ""
                drvw("ColorNo") = frm.colorSection.EditValue
                ' AcceptChanges commits the edited values so the row is no longer marked as
                ' modified.
                dtSection.AcceptChanges()
                ' After an edit, the next colour index becomes the section count, kept within 0
                ' to 13. For example, with 5 sections it is 5.
                CurrentColorIndex = dtSection.Rows.Count Mod 14

            End If
            frm.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub


    Private Sub CreateSectionTable()
        'This functionality is used to create a section datatable
        'Input: Creates a Datatable section with Sectionname and Sectiondesc
        'Output: Display the datatable section on the cabinet wizard
        Try

            ' dtSection must already hold a DataTable before this runs, because the method only
            ' adds columns. Calling it twice on the same table throws on the duplicate column
            ' names.
            dtSection.TableName = "Section"
            dtSection.Columns.Add("SectionName")
            dtSection.Columns.Add("SectionDesc")
            ' Color and ColorNo are typed Object so they can hold both the empty string and the
            ' picker's EditValue.
            dtSection.Columns.Add("Color", Type.GetType("System.Object"))
            dtSection.Columns.Add("ColorNo", Type.GetType("System.Object"))
            dtSection.Columns.Add("OrderIndex", Type.GetType("System.Double"))

            'Fill the designer version of the section for edit purpose
            FillSection()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub FillSection()
        'This functionality is used to fill the Datatable section
        'Input: Datatable dtsection
        'Output: Fill section to the dtsection datatable
        Try
            Me.gdSection.DataSource = dtSection
            ' These columns exist only after the binding above. OrderIndex and ColorNo are hidden
            ' because they drive ordering and colour rather than display.
            Me.gvSection.Columns("OrderIndex").Visible = False
            Me.gvSection.Columns("ColorNo").Visible = False
            Me.gvSection.Columns("Color").Width = 50
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdUpSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpSec.Click
        'This functionality is used to bring up the selected section and thereby changing the place/index of the section.
        Try
            If Me.gvSection.SelectedRowsCount = 1 Then
                Me.gvSection.OptionsSelection.MultiSelect = False
                Dim Row As Integer
                Dim PropName As String, PropCap As String, ColorNo As Integer
                Row = Me.gvSection.FocusedRowHandle
                ' The top section has nowhere to move up to.
                If Row = 0 Then
                    Exit Sub
                End If
                'Fetch the values of the selected row
                PropName = Me.gvSection.GetRowCellValue(Row - 1, Me.gvSection.Columns("SectionName"))
                PropCap = Me.gvSection.GetRowCellValue(Row - 1, Me.gvSection.Columns("SectionDesc"))
                ColorNo = Me.gvSection.GetRowCellValue(Row - 1, Me.gvSection.Columns("ColorNo"))

                Dim drvw As DataRow
                drvw = dtSection.NewRow
                drvw("SectionName") = PropName
                drvw("SectionDesc") = PropCap
                drvw("Color") = ""
                drvw("ColorNo") = ColorNo
                ' This is provisional, because the loop below renumbers OrderIndex to 1..n.
                drvw("OrderIndex") = Row
                dtSection.Rows.RemoveAt(Row - 1)
                dtSection.AcceptChanges()
                dtSection.Rows.InsertAt(drvw, Row)
                dtSection.AcceptChanges()
                Dim Cnt As Short
                For Cnt = 0 To dtSection.Rows.Count - 1
                    dtSection.Rows(Cnt)("OrderIndex") = Cnt + 1
                Next Cnt
                dtSection.AcceptChanges()
                dtSection.DefaultView.Sort = dtSection.Columns("OrderIndex").ColumnName
                Dim dtView As DataTable
                dtView = New DataTable
                dtView = dtSection.DefaultView.ToTable
                dtView.TableName = "Section"
                ' Clear removes the rows but keeps the columns and the same DataTable object, so
                ' the sorted rows are copied back into it rather than the table being replaced as
                ' on the property tab.
                dtSection.Clear()
                Dim drRow As DataRow
                For Cnt = 0 To dtView.Rows.Count - 1
                    drRow = dtSection.NewRow()
                    drRow("SectionName") = dtView.Rows(Cnt)("SectionName")
                    drRow("SectionDesc") = dtView.Rows(Cnt)("SectionDesc")
                    drRow("Color") = dtView.Rows(Cnt)("Color")
                    drRow("ColorNo") = dtView.Rows(Cnt)("ColorNo")
                    drRow("OrderIndex") = dtView.Rows(Cnt)("OrderIndex")
                    dtSection.Rows.Add(drRow)
                Next
                Me.gdSection.DataSource = dtSection
                Me.gvSection.RefreshData()
                ' Focus follows the moved section to its new position.
                Me.gvSection.FocusedRowHandle = Row - 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class


End Namespace
