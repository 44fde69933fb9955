' Lets the user choose and order the columns shown for a cabinet folder by moving entries between
' three grids: default document columns (gdDefCol over dsDefProp), available custom properties
' (gdAvailProp over dsAvailProp) and the assigned list (gdAssgProp over dsAssgProp). AddDefCol
' loads this folder's saved non-PR settings into the assigned table and lists each of the eight
' built-in DC columns not already assigned as a default. The two grid click handlers record which
' source grid was used last, and cmdAddProperty reads that record to decide where the moved row
' comes from, while cmdRemoveProperty sends a row back according to its PR prefix. After each add
' or move, the assigned table is re-sorted by its order column, swapped back into dsAssgProp and
' rebound, and blnCCSet is set. Every handler logs exceptions and shows them in a message box only
' when Show_Error is true.
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO.Path
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Controls
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.Utils
Imports DevExpress.XtraBars


Namespace DranoLia
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Fills the assigned table with the built-in columns already saved for this folder and user,
    ''' then offers the remaining built-ins in the default list. In both tables column 0 holds the
    ''' id and column 1 the label, and in assigned rows column 2 holds the order.
    ''' </summary>
    Private Sub AddDefCol()
        Try
            Dim drDCol As DataRow
            Dim dttest As DataTable = New DataTable

            ' Quotes in the folder and user ids are doubled before they go into the SQL text. Ids
            ' starting with PR are custom properties and are left out here, and sorting by ORDERID
            ' makes the assigned rows arrive in their saved sequence.
            fbReader = objDB.cmdExecuteReader("Select FOLDERSETTING.PROPERTYID,FOLDERSETTING.ORDERID " & _
                                 " FROM FOLDERSETTING WHERE FOLDERSETTING.FOLDERID ='" & Replace(StrParentId, "'", "''") & "' and FOLDERSETTING.USERID ='" & Replace(strUserId.Trim, "'", "''") & "'" & _
                                 " AND   (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <> 'PR'" & _
                                 " ORDER BY FOLDERSETTING.ORDERID ")
            Do While fbReader.Read
                ' Only the eight ids DC0001 to DC0008 build a row; any other id leaves drDCol as
                ' Nothing, so nothing is added for it.
                Select Case fbReader("propertyid")
                    Case "DC0001"
                        drDCol = dsAssgProp.Tables(0).NewRow
                        drDCol(0) = fbReader("PROPERTYID")
                        drDCol(1) = "Description"
                        drDCol(2) = fbReader("ORDERID")

                    Case "DC0002"
                        drDCol = dsAssgProp.Tables(0).NewRow
                        drDCol(0) = fbReader("PROPERTYID")
                        drDCol(1) = "Size"
                        drDCol(2) = fbReader("ORDERID")
                    Case "DC0003"
                        drDCol = dsAssgProp.Tables(0).NewRow
                        drDCol(0) = fbReader("PROPERTYID")
                        drDCol(1) = "Version"
                        drDCol(2) = fbReader("ORDERID")
                    Case "DC0004"
                        drDCol = dsAssgProp.Tables(0).NewRow
                        drDCol(0) = fbReader("PROPERTYID")
                        drDCol(1) = "Out By"
                        drDCol(2) = fbReader("ORDERID")
                    Case "DC0005"
                        drDCol = dsAssgProp.Tables(0).NewRow
                        drDCol(0) = fbReader("PROPERTYID")
                        drDCol(1) = "Pages"
                        drDCol(2) = fbReader("ORDERID")
                    Case "DC0006"
                        drDCol = dsAssgProp.Tables(0).NewRow
                        drDCol(0) = fbReader("PROPERTYID")
                        drDCol(1) = "Modified Date"
                        drDCol(2) = fbReader("ORDERID")
                    Case "DC0007"
                        drDCol = dsAssgProp.Tables(0).NewRow
                        drDCol(0) = fbReader("PROPERTYID")
                        drDCol(1) = "Created Date"
                        drDCol(2) = fbReader("ORDERID")
                    Case "DC0008"
                        drDCol = dsAssgProp.Tables(0).NewRow
                        drDCol(0) = fbReader("PROPERTYID")
                        drDCol(1) = "Accessed Date"
                        drDCol(2) = fbReader("ORDERID")
                End Select

                ' drDCol is reset to Nothing after every read so that an unmatched id on a later
                ' pass does not add the previous row a second time.
                If Not drDCol Is Nothing Then
                    dsAssgProp.Tables(0).Rows.Add(drDCol)
                End If
                drDCol = Nothing
            Loop

            Dim drNewRow As DataRow
            Dim blnFind As Boolean
            Dim i, j, k, l, m, n, o, p As Integer
            Dim z As Int16

            ' Checks each of the eight built-in ids in turn against the assigned rows. For
            ' example, if the settings held only DC0002 and DC0006, the other six ids are added to
            ' DefCol in numeric order.
            For z = 1 To 8

                blnFind = False
                Select Case z
                    Case 1
                        For i = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(i)("propertyid").ToString = "DC0001" Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                    Case 2
                        For j = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("propertyid").ToString = "DC0002" Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                    Case 3
                        For k = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(k)("propertyid").ToString = "DC0003" Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                    Case 4
                        For l = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(l)("propertyid").ToString = "DC0004" Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                    Case 5
                        For m = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(m)("propertyid").ToString = "DC0005" Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                    Case 6
                        For n = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(n)("propertyid").ToString = "DC0006" Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                    Case 7
                        For o = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(o)("propertyid").ToString = "DC0007" Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                    Case 8
                        For p = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(p)("propertyid").ToString = "DC0008" Then
                                blnFind = True
                                Exit For
                            End If
                        Next
                End Select

                ' Only built-ins missing from the assigned table go into the default list, so an
                ' id that loaded as assigned is not offered again as a default.
                If blnFind = False Then
                    Select Case z
                        Case 1
                            drNewRow = dsDefProp.Tables("DefCol").NewRow
                            drNewRow(0) = "DC0001"
                            drNewRow(1) = "Description"
                            dsDefProp.Tables("DefCol").Rows.Add(drNewRow)
                        Case 2
                            drNewRow = dsDefProp.Tables("DefCol").NewRow
                            drNewRow(0) = "DC0002"
                            drNewRow(1) = "Size"
                            dsDefProp.Tables("DefCol").Rows.Add(drNewRow)
                        Case 3
                            drNewRow = dsDefProp.Tables("DefCol").NewRow
                            drNewRow(0) = "DC0003"
                            drNewRow(1) = "Version"
                            dsDefProp.Tables("DefCol").Rows.Add(drNewRow)
                        Case 4
                            drNewRow = dsDefProp.Tables("DefCol").NewRow
                            drNewRow(0) = "DC0004"
                            drNewRow(1) = "Out By"
                            dsDefProp.Tables("DefCol").Rows.Add(drNewRow)
                        Case 5
                            drNewRow = dsDefProp.Tables("DefCol").NewRow
                            drNewRow(0) = "DC0005"
                            drNewRow(1) = "Pages"
                            dsDefProp.Tables("DefCol").Rows.Add(drNewRow)
                        Case 6
                            drNewRow = dsDefProp.Tables("DefCol").NewRow
                            drNewRow(0) = "DC0006"
                            drNewRow(1) = "Modified Date"
                            dsDefProp.Tables("DefCol").Rows.Add(drNewRow)
                        Case 7
                            drNewRow = dsDefProp.Tables("DefCol").NewRow
                            drNewRow(0) = "DC0007"
                            drNewRow(1) = "Created Date"
                            dsDefProp.Tables("DefCol").Rows.Add(drNewRow)
                        Case 8
                            drNewRow = dsDefProp.Tables("DefCol").NewRow
                            drNewRow(0) = "DC0008"
                            drNewRow(1) = "Accessed Date"
                            dsDefProp.Tables("DefCol").Rows.Add(drNewRow)

                    End Select

                End If

            Next
            ' Column 0 holds the id and is hidden, so the grid shows only the label.
            gdDefCol.DataSource = dsDefProp.Tables("DefCol")
            gvDefCol.Columns(0).Visible = False
            gvDefCol.Columns(1).Width = 500
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Marks the default-column grid as the last source used. cmdAddProperty reads blnDC and blnDP
    ''' to decide which grid to take the focused row from.
    ''' </summary>
    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdDefCol.Click
        Try
            blnDC = True
            blnDP = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the two flags the other way round, so after a click on either grid exactly one of them
    ''' is true.
    ''' </summary>
    Private Sub gdAvailProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdAvailProp.Click
        Try
            blnDC = False
            blnDP = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focused row of whichever source grid was clicked last into the assigned list and
    ''' gives it the next order number.
    ''' </summary>
    Private Sub cmdAddProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click
        Try

            If blnDP = True Then
                If gvAvailProp.SelectedRowsCount > 0 Then
                    Dim drAtt As DataRow
                    drAtt = dsAssgProp.Tables(0).NewRow
                    drAtt(0) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(0))
                    drAtt(1) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(1))
                    ' The new order number is the order of the last assigned grid row plus one.
                    ' With assigned orders 1, 2 and 3, the added row gets 4. This relies on the
                    ' assigned table staying sorted by that column.
                    drAtt(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(drAtt)
                    ' The row is taken out of the available table so the same property cannot be
                    ' added twice from that grid.
                    dsAvailProp.Tables(0).Rows.Remove(gvAvailProp.GetDataRow(gvAvailProp.FocusedRowHandle))
                    gvAvailProp.RefreshData()

                    ' Sorting the default view and copying it with ToTable produces a table whose
                    ' rows are physically in order-column sequence. That copy replaces the
                    ' dataset's tables, so Tables(0) and the grid's row handles follow the same
                    ' order, which the Up and Down buttons depend on.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dt As DataTable = New DataTable
                    dt = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)

                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()

                    ' Each handler that changes the assigned list sets blnCCSet, and none of the
                    ' code here clears it.
                    blnCCSet = True

                End If
            End If

            ' Runs the same steps for a default column. Because the click handlers always set
            ' blnDC and blnDP to opposite values, only one of the two blocks acts per press once a
            ' grid has been clicked.
            If blnDC = True Then
                If gvDefCol.SelectedRowsCount > 0 Then
                    Dim drAtt As DataRow
                    drAtt = dsAssgProp.Tables(0).NewRow
                    drAtt(0) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(0))
                    drAtt(1) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(1))
                    drAtt(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(drAtt)
                    dsDefProp.Tables(0).Rows.Remove(gvDefCol.GetDataRow(gvDefCol.FocusedRowHandle))
                    gvDefCol.RefreshData()

                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dt As DataTable = New DataTable
                    dt = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)

                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()

                    blnCCSet = True
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Moves the focused assigned row up one place by taking the row above it and reinserting that
    ''' row just below the focused one.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Try
            Dim drAtt As DataRow
            Dim dt As DataTable
            ' Acts only when exactly one row is selected, and turns multi-select off so later
            ' presses also see a single selection.
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim index As Integer = gvAssgProp.FocusedRowHandle
                Dim selectedRowId, selectedRowLabel As String
                Dim i As Int16
                ' The first row cannot move up.
                If index = 0 Then
                    Exit Sub
                Else
                    ' Worked case: with rows A, B, C and C focused at index 2, B is copied and
                    ' removed at index 1, leaving A, C, and is then reinserted at index 2, giving
                    ' A, C, B.
                    selectedRowId = gvAssgProp.GetRowCellValue(index - 1, gvAssgProp.Columns(0))
                    selectedRowLabel = gvAssgProp.GetRowCellValue(index - 1, gvAssgProp.Columns(1))
                    drAtt = dsAssgProp.Tables(0).NewRow
                    drAtt(0) = selectedRowId
                    drAtt(1) = selectedRowLabel
                    ' This order value is temporary; the loop below renumbers every row.
                    drAtt(2) = index
                    dsAssgProp.Tables(0).Rows.RemoveAt(index - 1)
                    dsAssgProp.Tables(0).AcceptChanges()
                    dsAssgProp.Tables(0).Rows.InsertAt(drAtt, index)
                    dsAssgProp.Tables(0).AcceptChanges()
                    ' Renumbers the order column by position, so A, C, B become 1, 2, 3, and any
                    ' gaps or ties left by earlier additions or removals disappear.
                    For i = 0 To CInt(dsAssgProp.Tables(0).Rows.Count) - 1
                        dsAssgProp.Tables(0).Rows(i).Item(2) = i + 1
                    Next
                    dsAssgProp.Tables(0).AcceptChanges()

                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    dt = New DataTable
                    dt = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)

                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()

                    ' Focus follows the moved row, which now sits one place higher.
                    gvAssgProp.FocusedRowHandle = index - 1
                    blnCCSet = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focused assigned row down one place by copying it and reinserting it after the row
    ''' that was below it.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Try
            Dim drAtt As DataRow
            Dim dt As DataTable
            If gvAssgProp.SelectedRowsCount = 1 Then

                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim index As Int16 = gvAssgProp.FocusedRowHandle


                gvAssgProp.OptionsSelection.MultiSelect = False
                ' The last row cannot move down.
                If index = gvAssgProp.RowCount - 1 Then
                    Exit Sub
                Else
                    Dim selectedRowId, selectedRowLabel As String
                    ' Worked case: with rows A, B, C and A focused at index 0, A is copied and
                    ' removed, leaving B, C, and is then reinserted at index 1, giving B, A, C.
                    selectedRowId = gvAssgProp.GetRowCellValue(index, gvAssgProp.Columns(0))
                    selectedRowLabel = gvAssgProp.GetRowCellValue(index, gvAssgProp.Columns(1))
                    Dim selectedRowOIndex As Int16 = gvAssgProp.GetRowCellValue(index, gvAssgProp.Columns(2))

                    drAtt = dsAssgProp.Tables(0).NewRow
                    drAtt(0) = selectedRowId
                    drAtt(1) = selectedRowLabel
                    drAtt(2) = index + 1
                    dsAssgProp.Tables(0).Rows.RemoveAt(index)
                    dsAssgProp.Tables(0).AcceptChanges()
                    dsAssgProp.Tables(0).Rows.InsertAt(drAtt, index + 1)
                    dsAssgProp.Tables(0).AcceptChanges()
                    Dim i As Int16
                    ' Renumbering sets the orders to 1, 2, 3 by position, so the following sort
                    ' keeps the new sequence.
                    For i = 0 To CInt(dsAssgProp.Tables(0).Rows.Count - 1)
                        dsAssgProp.Tables(0).Rows(i).Item(2) = i + 1
                    Next
                    dsAssgProp.Tables(0).AcceptChanges()

                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    dt = New DataTable
                    dt = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)

                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()


                    ' Focus moves to index + 1, where the copied row now sits.
                    gvAssgProp.FocusedRowHandle = index + 1
                    blnCCSet = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Sends the focused assigned row back to a source list, chosen by its id prefix. PR ids return
    ''' to the available properties, and any other id goes to the default columns with an order one
    ''' past that grid's row count.
    ''' </summary>
    Private Sub cmdRemoveProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        Try
            If gvAssgProp.SelectedRowsCount > 0 Then
                Dim drAtt As DataRow

                ' An id shorter than two characters makes Substring throw. The Catch below then
                ' logs it, and the row stays assigned.
                If gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    drAtt = dsAvailProp.Tables(0).NewRow
                    drAtt(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    drAtt(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    dsAvailProp.Tables(0).Rows.Add(drAtt)
                Else
                    drAtt = dsDefProp.Tables(0).NewRow
                    drAtt(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    drAtt(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    ' For example, with four default rows listed, the returned row gets 5.
                    drAtt(2) = gvDefCol.RowCount + 1
                    dsDefProp.Tables(0).Rows.Add(drAtt)
                End If

                gvAvailProp.RefreshData()
                gvDefCol.RefreshData()
                ' The assigned row is deleted through the grid only after its copy has been added
                ' to the target table, so an exception while copying leaves it assigned.
                gvAssgProp.DeleteRow(gvAssgProp.FocusedRowHandle)
                gvAssgProp.RefreshData()
                blnCCSet = True

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#End Region


End Class
End Namespace
