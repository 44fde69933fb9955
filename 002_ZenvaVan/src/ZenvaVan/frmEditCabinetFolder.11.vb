' Event handlers on the folder-editing form keep an in-memory list of sections in the "Section"
' table of dsSection. Adding, editing, removing and moving sections all change that table
' directly, and each one sets blnSectionChange and enables CmdApply without calling the database.
' Grid row handles are used as DataTable row indexes throughout, so the grid's row order must
' match the table's. A TransType code on each row tracks its state: new rows carry "N", edits turn
' "X" into "E", moves turn the focused row's "N" into "Y", and removed rows that are not new are
' copied into a "DeletedSec" table with "D". A separate routine counts the user's saved folder
' settings in the database to set the property-display checkbox, and every handler logs exceptions
' through WriteLog and shows them only when show_error is set.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Moves the focused section up one place by copying the row above it and reinserting that copy
    ''' just below the focused row. Nothing happens unless exactly one row is selected, and the top
    ''' row (handle 0) cannot move. Example: with rows A,B,C,D and C focused (handle 2), B is
    ''' copied, removed from index 1 to give A,C,D, and inserted at index 2 to give A,C,B,D; focus
    ''' then goes to handle 1, which is C's new place.
    ''' </summary>
    Private Sub cmdUpSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpSec.Click
        Try
            Dim dr As DataRow
            Dim dt As DataTable
            Dim iRowHandle As Integer
            Dim Iorder As Integer
            Dim strSectionName As String
            Dim strSectionDesc As String
            Dim strTransType As String
            If gvSection.SelectedRowsCount = 1 Then
                gvSection.OptionsSelection.MultiSelect = False
                iRowHandle = gvSection.FocusedRowHandle

                If iRowHandle = 0 Then Exit Sub
                ' Marks the focused row as changed before the table is rebuilt: a saved row "X"
                ' becomes "E" and a new row "N" becomes "Y".
                If gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(5)) = "X" Then
                    gvSection.SetRowCellValue(iRowHandle, gvSection.Columns(5), "E")
                ElseIf gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(5)) = "N" Then
                    gvSection.SetRowCellValue(iRowHandle, gvSection.Columns(5), "Y")
                End If

                ' The copy is built from the row above, reading grid cells by column position, and
                ' a null name becomes an empty string.
                strSectionName = IIf(IsDBNull(gvSection.GetRowCellValue(iRowHandle - 1, gvSection.Columns(0))) = True, "", gvSection.GetRowCellValue(iRowHandle - 1, gvSection.Columns(0)))

                strSectionDesc = gvSection.GetRowCellValue(iRowHandle - 1, gvSection.Columns(1))

                Iorder = gvSection.GetRowCellValue(iRowHandle - 1, gvSection.Columns(4))
                strTransType = gvSection.GetRowCellValue(iRowHandle - 1, gvSection.Columns(5))

                ' Column 6 gets a provisional position here, which the renumbering loop below
                ' overwrites.
                dr = dsSection.Tables(0).NewRow
                dr(0) = strSectionName

                dr(1) = strSectionDesc
                dr(2) = gvSection.GetRowCellValue(iRowHandle - 1, gvSection.Columns(2))
                dr(3) = ""
                dr(4) = Iorder
                dr(5) = IIf(strTransType = "X", "E", strTransType)
                dr(6) = iRowHandle
                ' Removing the row above shifts the focused row into its slot, so inserting at the
                ' same handle puts the copy right after the focused row.
                dsSection.Tables(0).Rows.RemoveAt(iRowHandle - 1)
                dsSection.Tables(0).AcceptChanges()
                dsSection.Tables(0).Rows.InsertAt(dr, iRowHandle)
                dsSection.Tables(0).AcceptChanges()
                Dim i As Short
                ' Renumbers column 6 to 1..n in table order, so it always matches each row's
                ' position after the swap.
                For i = 0 To dsSection.Tables(0).Rows.Count - 1
                    dsSection.Tables(0).Rows(i)(6) = i + 1
                Next i
                dsSection.Tables(0).AcceptChanges()
                ' The table is rebuilt from a view sorted on column 6. The sorted rows are copied
                ' into dt, the table is cleared, and each row is added back as a new DataRow, so
                ' the table order follows column 6.
                dsSection.Tables(0).DefaultView.Sort = dsSection.Tables(0).Columns(6).ColumnName
                dt = New DataTable
                dt = dsSection.Tables(0).DefaultView.ToTable
                dt.TableName = "Section"
                dsSection.Tables(0).Clear()
                Dim j As Short
                For j = 0 To dt.Rows.Count - 1
                    dr = dsSection.Tables(0).NewRow
                    dr(0) = dt.Rows(j)(0)
                    dr(1) = dt.Rows(j)(1)
                    dr(2) = dt.Rows(j)(2)
                    dr(3) = dt.Rows(j)(3)
                    dr(4) = dt.Rows(j)(4)
                    dr(5) = dt.Rows(j)(5)
                    dr(6) = dt.Rows(j)(6)
                    dsSection.Tables(0).Rows.Add(dr)
                Next
                ' Rebinds and refreshes the grid so it shows the rebuilt rows, and focus follows
                ' the moved section.
                gdSection.DataSource = dsSection.Tables(0)
                gvSection.RefreshData()
                gvSection.FocusedRowHandle = iRowHandle - 1
                ' Only flags are set here; this handler makes no database call.
                blnSectionChange = True
                CmdApply.Enabled = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focused section down by copying it and reinserting it after the next row, and
    ''' exits on the last row. Example: with rows A,B,C,D and B focused (handle 1), B is removed to
    ''' give A,C,D and inserted at index 2 to give A,C,B,D; focus then goes to handle 2.
    ''' </summary>
    Private Sub cmdDownSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownSec.Click
        Try
            Dim dr As DataRow
            Dim dt As DataTable
            Dim iRowHandle As Integer
            Dim Iorder As Integer
            Dim strSectionName As String
            Dim strSectionDesc As String
            Dim strTransType As String
            If gvSection.SelectedRowsCount = 1 Then
                gvSection.OptionsSelection.MultiSelect = False
                iRowHandle = gvSection.FocusedRowHandle
                If iRowHandle = gvSection.RowCount - 1 Then Exit Sub
                ' The focused row's TransType is updated first, so the copy read below already
                ' carries the new code.
                If gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(5)) = "X" Then
                    gvSection.SetRowCellValue(iRowHandle, gvSection.Columns(5), "E")
                ElseIf gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(5)) = "N" Then
                    gvSection.SetRowCellValue(iRowHandle, gvSection.Columns(5), "Y")
                End If
                strSectionName = IIf(IsDBNull(gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(0))) = True, "", gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(0)))

                strSectionDesc = gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(1))

                Iorder = gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(4))
                strTransType = gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(5))

                dr = dsSection.Tables(0).NewRow
                dr(0) = strSectionName

                dr(1) = strSectionDesc
                dr(2) = gvSection.GetRowCellValue(iRowHandle, gvSection.Columns(2))
                dr(3) = ""
                dr(4) = Iorder
                dr(5) = IIf(strTransType = "X", "E", strTransType)
                dr(6) = iRowHandle + 1
                ' Removing at iRowHandle shifts the next row up into that slot, so inserting at
                ' iRowHandle+1 puts the copy right after it.
                dsSection.Tables(0).Rows.RemoveAt(iRowHandle)
                dsSection.Tables(0).AcceptChanges()
                dsSection.Tables(0).Rows.InsertAt(dr, iRowHandle + 1)
                dsSection.Tables(0).AcceptChanges()
                Dim i As Short
                ' This is the same renumber-and-rebuild step as in cmdUpSec_Click, keeping column
                ' 6 equal to each row's 1-based position.
                For i = 0 To dsSection.Tables(0).Rows.Count - 1
                    dsSection.Tables(0).Rows(i)(6) = i + 1
                Next i
                dsSection.Tables(0).AcceptChanges()
                dsSection.Tables(0).DefaultView.Sort = dsSection.Tables(0).Columns(6).ColumnName
                dt = New DataTable
                dt = dsSection.Tables(0).DefaultView.ToTable
                dt.TableName = "Section"
                dsSection.Tables(0).Clear()
                Dim j As Short
                For j = 0 To dt.Rows.Count - 1
                    dr = dsSection.Tables(0).NewRow
                    dr(0) = dt.Rows(j)(0)

                    dr(1) = dt.Rows(j)(1)
                    dr(2) = dt.Rows(j)(2)
                    dr(3) = dt.Rows(j)(3)
                    dr(4) = dt.Rows(j)(4)
                    dr(5) = dt.Rows(j)(5)
                    dr(6) = dt.Rows(j)(6)

                    dsSection.Tables(0).Rows.Add(dr)
                Next
                gdSection.DataSource = dsSection.Tables(0)
                gvSection.RefreshData()
                gvSection.FocusedRowHandle = iRowHandle + 1
                blnSectionChange = True
                CmdApply.Enabled = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens frmSection with empty fields, passing the current colour index and the Section table.
    ''' On OK it appends a row built from the dialog's fields with TransType "N".
    ''' </summary>
    Private Sub btnAddSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSection.Click
        Try
            Dim objAddSection = New frmSection("", "", -999, CurrentColorIndex, dsSection.Tables("Section"))
            If objAddSection.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim dr As DataRow
                dr = dsSection.Tables("Section").NewRow
                dr("SectionName") = objAddSection.txtSection.Text.Trim
                dr("SectionDesc") = objAddSection.txtSectionDesc.Text.Trim
                dr("Color") = ""
                dr("ColorNo") = objAddSection.colorSection.EditValue
                dr("TransType") = "N"
                ' New sections go last, one past the highest OrderIndex.
                Dim objMaxOrder As Object = dsSection.Tables("Section").Compute("Max(OrderIndex)", "")
                ' Compute returns DBNull when the table has no rows, so the first section gets 1.
                ' Otherwise rows with OrderIndex 1 to 4 give the new row 5.
                If IsDBNull(objMaxOrder) Then
                    dr("OrderIndex") = 1
                Else
                    dr("OrderIndex") = objMaxOrder + 1
                End If
                dsSection.Tables("Section").Rows.Add(dr)
                ' The colour index steps once for each added section and wraps from 13 back to 0.
                CurrentColorIndex = CurrentColorIndex + 1
                If CurrentColorIndex = 14 Then
                    CurrentColorIndex = 0
                End If
                CmdApply.Enabled = True
                blnSectionChange = True
                ' Scrolls the grid so the appended row is visible.
                gvSection.TopRowIndex = gvSection.RowCount - 1
            End If
            ' The dialog is disposed whether or not OK was chosen.
            objAddSection.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens frmSection filled with the focused row's name, description and colour number. On OK it
    ''' writes the dialog's values back into the table row found by the focused row handle.
    ''' </summary>
    Private Sub cmdSecEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditSection.Click
        Try
            Dim objEditSection = New frmSection(gvSection.GetFocusedRowCellValue("SectionName"), gvSection.GetFocusedRowCellValue("SectionDesc"), gvSection.GetFocusedRowCellValue("ColorNo"), CurrentColorIndex, dsSection.Tables("Section"))
            If objEditSection.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim dr As DataRow
                dr = dsSection.Tables("Section").Rows(gvSection.FocusedRowHandle)
                dr("SectionName") = objEditSection.txtSection.Text.Trim
                dr("SectionDesc") = objEditSection.txtSectionDesc.Text.Trim
                dr("Color") = ""
                dr("ColorNo") = objEditSection.colorSection.EditValue
                ' Only a saved row ("X") is marked as edited; rows with "N", "Y" or "E" keep their
                ' code.
                If dsSection.Tables("Section").Rows(gvSection.FocusedRowHandle)("TransType") = "X" Then
                    dr("TransType") = "E"
                End If
                ' AcceptChanges commits the edit to the table, so the change is carried by
                ' TransType rather than by RowState.
                dsSection.Tables("Section").AcceptChanges()
                ' The next colour becomes the row count, kept within 0 to 13, so 5 rows gives 5.
                CurrentColorIndex = dsSection.Tables("Section").Rows.Count Mod 14
                CmdApply.Enabled = True
                blnSectionChange = True
            End If
            objEditSection.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Removes the focused section from the Section table. A row that is not new is first copied
    ''' into DeletedSec.
    ''' </summary>
    Private Sub btnRemoveSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveSection.Click
        Dim blnremove As Boolean
        blnremove = False
        Try
            If gvSection.SelectedRowsCount > 0 Then
                ' Rows whose TransType is "N" are removed without asking and are not recorded. Any
                ' other row needs confirmation first.
                If gvSection.GetRowCellValue(gvSection.FocusedRowHandle, "TransType") = "N" Then
                    blnremove = True
                Else
                    If XtraMessageBox.Show(Message("A14") & " section?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        blnremove = True
                    End If
                End If
                If blnremove = True Then
                    If gvSection.GetRowCellValue(gvSection.FocusedRowHandle, "TransType") <> "N" Then
                        Dim dr As DataRow
                        ' DeletedSec is created on the first removal and kept in dsSection, so
                        ' later removals add to it.
                        If dsSection.Tables.Contains("DeletedSec") = False Then
                            Dim dt As New DataTable
                            dt.TableName = "DeletedSec"
                            dt.Columns.Add("SectionID")
                            dt.Columns.Add("SectionName")
                            dt.Columns.Add("SectionDesc")
                            dt.Columns.Add("Color", Type.GetType("System.Object"))
                            dt.Columns.Add("ColorNo", Type.GetType("System.Object"))
                            dt.Columns.Add("TransType")
                            dt.Columns.Add("OrderIndex", Type.GetType("System.Double"))
                            dsSection.Tables.Add(dt)
                        End If
                        dr = dsSection.Tables("DeletedSec").NewRow
                        dr(0) = gvSection.GetRowCellValue(gvSection.FocusedRowHandle, "SectionID")
                        dr(1) = gvSection.GetRowCellValue(gvSection.FocusedRowHandle, "SectionName")
                        dr(2) = gvSection.GetRowCellValue(gvSection.FocusedRowHandle, "SectionDesc")
                        dr(3) = gvSection.GetRowCellValue(gvSection.FocusedRowHandle, "color")
                        dr(4) = gvSection.GetRowCellValue(gvSection.FocusedRowHandle, "ColorNo")
                        ' "D" marks the copied row as deleted; its other fields come from the grid
                        ' row.
                        dr(5) = "D"
                        dr(6) = gvSection.GetRowCellValue(gvSection.FocusedRowHandle, "OrderIndex")
                        dsSection.Tables("DeletedSec").Rows.Add(dr)
                    End If
                    ' The row is removed from the Section table by focused handle, whichever
                    ' branch above was taken.
                    dsSection.Tables("Section").Rows.RemoveAt(gvSection.FocusedRowHandle)
                    blnSectionChange = True
                    CmdApply.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Changing the section lookup only sets flags and enables CmdApply.
    ''' </summary>
    Private Sub lkupSection_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupSection.EditValueChanged
        Try
            blnGeneral = True
            CmdApply.Enabled = True
            blnAssgineSecChange = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets the property-display checkbox from whether the current user has saved settings for this
    ''' folder. Folders whose ID starts with "DR" are skipped, and an ID shorter than two characters
    ''' makes Substring throw, which the Catch logs.
    ''' </summary>
    Private Sub SetColoumnChooser()
        Try
            Dim selectcommand As String
            If strFileFolderID.Substring(0, 2) = "DR" Then Exit Sub
            Dim flag As Integer
            ' Single quotes in the folder and user IDs are doubled inside the SQL literals. In SQL
            ' Server, SUBSTRING from position 0 with length 3 returns the first two characters, so
            ' settings whose property ID starts with "TH" are left out of the count.
            selectcommand = "select  count(foldersetting.FOLDERID) from foldersetting " & " where foldersetting.folderid ='" & strFileFolderID.Replace("'", "''") & "'" & " and foldersetting.USERID ='" & strUserId.Trim.Replace("'", "''") & "'" & " and  (substring(FOLDERSETTING.PROPERTYID,0 , 3)) <>'TH'"
            flag = objDB.cmdExecuteScalar(selectcommand, False)
            ' With no matching settings, the flag and checkbox are cleared and
            ' DisplayColoumnChooser is called. Any count above zero sets both to true instead.
            If flag = 0 Then
                blnCCSet = False
                ChkPropertyDisplay.Checked = False
                DisplayColoumnChooser()
            Else
                ChkPropertyDisplay.Checked = True
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub


End Class
End Namespace
