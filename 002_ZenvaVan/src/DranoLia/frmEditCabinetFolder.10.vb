' Drives the column-chooser part of the folder editing form by filling three grids from the
' PROPERTIES and FOLDERSETTING tables for the current folder and user: the properties still
' available, the properties assigned as columns, and a default-column list. When nothing is saved,
' the assigned grid instead gets a fixed set of eight file attributes. The ChkPropertyDisplay
' check box decides whether these grids are shown greyed and locked or editable. Click handlers on
' two grids set the form-wide flags blnDC and blnDP, and the subfolder check box sets
' blnColoumnChoser and enables Apply, so other handlers on the form can tell what the user
' touched. Two handlers on the rpilookupedit repository editor let the user clear a value in
' gvProfile with Delete or type a value missing from its list, and every handler logs exceptions
' with WriteLog and shows them only when Show_Error is set.
Imports System.Data.OleDb
Imports FirebirdSql.Data.FirebirdClient

Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Property Variables"

#End Region

    ''' <summary>
    ''' Rebuilds all three grids from scratch each time it runs, so it can be called again whenever
    ''' the check box flips; it reads strFileFolderID and strUserId, replaces dsAvailProp, and
    ''' clears and refills the tables inside dsAssgProp and dsDefProp in place.
    ''' </summary>
    Private Sub DisplayColoumnChooser()
        Try
            ' Unchecked: show every property and the eight built-in attributes read-only; nothing
            ' saved for this folder is read in this branch.
            If Not ChkPropertyDisplay.Checked Then ''''for coloumnchooser
                ''Clearing present avaiable property
                gvAvailProp.Columns.Clear()
                ''available properties 
                dsAvailProp = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME as " & Chr(34) & "Other File Properties" & Chr(34) & " FROM PROPERTIES ORDER BY PROPERTYNAME") 'firebird2.5
                ' An empty OrderID column is added so the available table has the same
                ' three-column shape (id, name, order) as the assigned and default tables.
                dsAvailProp.Tables(0).Columns.Add("OrderID", Type.GetType("System.Double"))
                gdAvailProp.DataSource = dsAvailProp.Tables(0)
                ' Column 0 is the property id; it stays in the bound table but is hidden from the
                ' user.
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Width = 500
                gvAssgProp.Columns.Clear()
                gvDefCol.Columns.Clear()
                'Assigned Property
                dsAssgProp.Tables.Clear()
                dsDefProp.Tables.Clear()
                ' Both the assigned and default tables are named DefCol with the same columns,
                ' because the row code and grid bindings below fetch them from either data set by
                ' that name.
                Dim dt As New DataTable
                dt.TableName = "DefCol"
                dt.Columns.Add("propertyid")
                dt.Columns.Add("File Attributes")
                dt.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsAssgProp.Tables.Add(dt)
                dt.Clear()
                'Default Property
                dt = New DataTable
                dt.TableName = "DefCol"
                dt.Columns.Add("propertyid")
                dt.Columns.Add("File Attributes")
                dt.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsDefProp.Tables.Add(dt)
                ' In this branch the default grid stays empty; only its columns are set up and
                ' hidden.
                gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500
                gvDefCol.Columns(2).Visible = False
                ' IntCount 0 matches no Case, so exactly eight rows are added, DC0001 to DC0008,
                ' each with an OrderID equal to its position 1 to 8; the same list is repeated in
                ' the checked branch when the folder has no saved settings.
                For IntCount As Integer = 0 To 8
                    Dim drDefCol As DataRow
                    Select Case IntCount
                        Case 1
                            drDefCol = dsAssgProp.Tables("DefCol").NewRow
                            drDefCol.Item(0) = "DC0001"
                            drDefCol.Item(1) = "Description"
                            drDefCol.Item(2) = 1
                            dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                        Case 2
                            drDefCol = dsAssgProp.Tables("DefCol").NewRow
                            drDefCol.Item(0) = "DC0002"
                            drDefCol.Item(1) = "Size"
                            drDefCol.Item(2) = 2
                            dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                        Case 3
                            drDefCol = dsAssgProp.Tables("DefCol").NewRow
                            drDefCol.Item(0) = "DC0003"
                            drDefCol.Item(1) = "Version"
                            drDefCol.Item(2) = 3
                            dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                        Case 4
                            drDefCol = dsAssgProp.Tables("DefCol").NewRow
                            drDefCol.Item(0) = "DC0004"
                            drDefCol.Item(1) = "Out By"
                            drDefCol.Item(2) = 4
                            dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                        Case 5
                            drDefCol = dsAssgProp.Tables("DefCol").NewRow
                            drDefCol.Item(0) = "DC0005"
                            drDefCol.Item(1) = "Pages"
                            drDefCol.Item(2) = 5
                            dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                        Case 6
                            drDefCol = dsAssgProp.Tables("DefCol").NewRow
                            drDefCol.Item(0) = "DC0006"
                            drDefCol.Item(1) = "Modified Date"
                            drDefCol.Item(2) = 6
                            dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                        Case 7
                            drDefCol = dsAssgProp.Tables("DefCol").NewRow
                            drDefCol.Item(0) = "DC0007"
                            drDefCol.Item(1) = "Created Date"
                            drDefCol.Item(2) = 7
                            dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                        Case 8
                            drDefCol = dsAssgProp.Tables("DefCol").NewRow
                            drDefCol.Item(0) = "DC0008"
                            drDefCol.Item(1) = "Accessed Date"
                            drDefCol.Item(2) = 8
                            dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                    End Select
                Next
                ' Bound only after the rows exist; the column indexes below rely on the
                ' three-column layout of id, name and OrderID.
                gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                gvAssgProp.Columns(0).Visible = False
                gvAssgProp.Columns(1).Width = 500
                gvAssgProp.Columns(2).Visible = False

                ' Light grey rows, together with the disabled groups and buttons below, mark the
                ' lists as display-only until the check box is ticked.
                gvAssgProp.Appearance.Row.ForeColor = Color.LightGray
                gvDefCol.Appearance.Row.ForeColor = Color.LightGray
                gvAvailProp.Appearance.Row.ForeColor = Color.LightGray

                grpAssgProp.Enabled = False
                grpDefProp.Enabled = False
                gdAssgProp.BackColor = Color.Green

                cmdAddProperty.Enabled = False
                cmdRemoveProperty.Enabled = False
                cmdUp.Enabled = False
                cmdDown.Enabled = False

            Else
                ' Checked: rebuild from the settings saved for this folder and user; the guard
                ' avoids indexing an empty Tables collection on the first call.
                If dsDefProp.Tables.Count > 0 Then
                    dsDefProp.Tables(0).Clear()
                End If

                gvAvailProp.Columns.Clear()
                ' This query fetches the property ids already chosen for this folder and user, in
                ' saved order, and is used only to build the exclusion filter before dsAvailProp
                ' is replaced; single quotes are doubled so the values stay inside their SQL
                ' string literals.
                dsAvailProp = objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as " & Chr(34) & "Selected Fields" & Chr(34) & ",Foldersetting.OrderId from  foldersetting inner join properties on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid ='" & Replace(strFileFolderID, "'", "''") & "'and USERID ='" & Replace(strUserId.Trim, "'", "''") & "' ORDER BY FOLDERSETTING.ORDERID") 'firebird2.5
                Dim strfilter As String = ""
                ' Builds an AND chain of exclusions: for example, saved ids A1 and B2 give
                ' Properties.PropertyId <> 'A1' AND Properties.PropertyId <> 'B2', so the
                ' available list shows only properties not yet assigned; with no saved rows the
                ' filter stays empty and the unfiltered query runs.
                For IntLoop As Integer = 0 To dsAvailProp.Tables(0).Rows.Count - 1
                    If strfilter.ToString.Trim <> "" Then
                        strfilter = Trim(strfilter) & " AND Properties.PropertyId <> '" & Replace(dsAvailProp.Tables(0).Rows(IntLoop).Item("propertyid").ToString, "'", "''") & "'"
                    Else
                        strfilter = "Properties.PropertyId <> '" & Replace(dsAvailProp.Tables(0).Rows(IntLoop).Item("propertyid").ToString, "'", "''") & "'"
                    End If
                Next
                If strfilter = "" Then
                    dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as " & Chr(34) & "Other File Properties" & Chr(34) & " from properties ORDER BY PROPERTYNAME")
                Else
                    dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as " & Chr(34) & "Other File Properties" & Chr(34) & " from properties where " + strfilter + "ORDER BY PROPERTYNAME")
                End If
                ' As in the unchecked branch, the empty OrderID column keeps the available table
                ' at three columns to match the assigned table.
                dsAvailProp.Tables(0).Columns.Add("OrderID", Type.GetType("System.Double"))
                gdAvailProp.DataSource = dsAvailProp.Tables(0)
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Width = 500

                'Assigned Property
                dsDefProp.Tables.Clear()
                ' Clearing first makes the Count = 0 test always true, so both tables are always
                ' recreated empty with the DefCol schema before being filled.
                If dsDefProp.Tables.Count = 0 Then
                    Dim dt As New DataTable
                    dt = New DataTable
                    dt.TableName = "DefCol"
                    dt.Columns.Add("propertyid")
                    dt.Columns.Add("File Attributes")
                    dt.Columns.Add("OrderID", Type.GetType("System.Double"))
                    dsDefProp.Tables.Add(dt)
                End If
                'Default Property
                dsAssgProp.Tables.Clear()
                If dsAssgProp.Tables.Count = 0 Then
                    Dim dt As New DataTable
                    dt.TableName = "DefCol"
                    dt.Columns.Add("propertyid")
                    dt.Columns.Add("File Attributes")
                    dt.Columns.Add("OrderID", Type.GetType("System.Double"))
                    dsAssgProp.Tables.Add(dt)
                End If
                ' Skips the hide step when the view has no columns yet, for example before any
                ' data source has been bound to it.
                If gvAssgProp.Columns.Count > 0 Then
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(2).Visible = False
                End If
                ' Counts saved settings for this folder and user whose property id does not begin
                ' with TH; any such row selects the saved layout, while zero falls back to the
                ' eight built-in attributes.
                If objDB.cmdExecuteScalar("select  count(foldersetting.FOLDERID) from foldersetting where  foldersetting.folderid ='" & Replace(strFileFolderID, "'", "''") & "' and foldersetting.USERID ='" & Replace(strUserId.Trim, "'", "''") & "' and  (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <>'" & "TH" & "'", False) > 0 Then
                    AddDefCol()

                    ' Fills the DefCol table of dsAssgProp with the saved properties; the alias
                    ' File Attributes matches the column name created above.
                    objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as " & Chr(34) & "File Attributes" & Chr(34) & ",Foldersetting.OrderId from  foldersetting inner join properties on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid ='" & Replace(strFileFolderID, "'", "''") & "'and USERID ='" & Replace(strUserId.Trim, "'", "''") & "' ORDER BY FOLDERSETTING.ORDERID", dsAssgProp, "DefCol") 'firebird2.5
                    ' Sorting the view on the third column (OrderID) and copying it with ToTable
                    ' makes the table's own row order follow the saved order, not just the view's;
                    ' the copy then replaces the original as the only table in dsAssgProp and
                    ' becomes the grid's source.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim tmpTable As New DataTable
                    tmpTable = dsAssgProp.Tables(0).DefaultView.ToTable
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(tmpTable)
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)

                    dsAvailProp.Tables(0).DefaultView.Sort = dsAvailProp.Tables(0).Columns(2).ColumnName
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(1).Width = 500
                    gvAssgProp.Columns(2).Visible = False
                Else
                    ' No saved settings: rebuild the default table, then fill the assigned table
                    ' with the same eight built-in attributes as the unchecked branch, this time
                    ' editable.
                    dsDefProp.Tables.Clear()
                    Dim dtDefCol As New DataTable
                    dtDefCol.TableName = "DefCol"
                    dtDefCol.Columns.Add("propertyid")
                    dtDefCol.Columns.Add("File Attributes")
                    dtDefCol.Columns.Add("OrderID", Type.GetType("System.Double"))
                    dsDefProp.Tables.Add(dtDefCol)
                    gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                    gvDefCol.Columns(0).Visible = False
                    ' Rows go into the DefCol table of dsAssgProp created earlier in this branch;
                    ' case 0 again adds nothing.
                    For IntCount As Integer = 0 To 8
                        Dim drDefCol As DataRow
                        Select Case IntCount
                            Case 1
                                drDefCol = dsAssgProp.Tables("DefCol").NewRow
                                drDefCol.Item(0) = "DC0001"
                                drDefCol.Item(1) = "Description"
                                drDefCol.Item(2) = 1
                                dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                            Case 2
                                drDefCol = dsAssgProp.Tables("DefCol").NewRow
                                drDefCol.Item(0) = "DC0002"
                                drDefCol.Item(1) = "Size"
                                drDefCol.Item(2) = 2
                                dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                            Case 3
                                drDefCol = dsAssgProp.Tables("DefCol").NewRow
                                drDefCol.Item(0) = "DC0003"
                                drDefCol.Item(1) = "Version"
                                drDefCol.Item(2) = 3
                                dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                            Case 4
                                drDefCol = dsAssgProp.Tables("DefCol").NewRow
                                drDefCol.Item(0) = "DC0004"
                                drDefCol.Item(1) = "Out By"
                                drDefCol.Item(2) = 4
                                dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                            Case 5
                                drDefCol = dsAssgProp.Tables("DefCol").NewRow
                                drDefCol.Item(0) = "DC0005"
                                drDefCol.Item(1) = "Pages"
                                drDefCol.Item(2) = 5
                                dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                            Case 6
                                drDefCol = dsAssgProp.Tables("DefCol").NewRow
                                drDefCol.Item(0) = "DC0006"
                                drDefCol.Item(1) = "Modified Date"
                                drDefCol.Item(2) = 6
                                dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                            Case 7
                                drDefCol = dsAssgProp.Tables("DefCol").NewRow
                                drDefCol.Item(0) = "DC0007"
                                drDefCol.Item(1) = "Created Date"
                                drDefCol.Item(2) = 7
                                dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                            Case 8
                                drDefCol = dsAssgProp.Tables("DefCol").NewRow
                                drDefCol.Item(0) = "DC0008"
                                drDefCol.Item(1) = "Accessed Date"
                                drDefCol.Item(2) = 8
                                dsAssgProp.Tables("DefCol").Rows.Add(drDefCol)
                        End Select
                    Next
                    gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(1).Width = 500
                    gvAssgProp.Columns(2).Visible = False
                End If

                ' Editable mode: enable both groups and the add, remove, up and down buttons, and
                ' show rows in black.
                grpAssgProp.Enabled = True
                grpDefProp.Enabled = True
                gvAssgProp.Appearance.Row.ForeColor = Color.Black
                gvDefCol.Appearance.Row.ForeColor = Color.Black
                gvAvailProp.Appearance.Row.ForeColor = Color.Black

                cmdAddProperty.Enabled = True
                cmdRemoveProperty.Enabled = True
                cmdUp.Enabled = True
                cmdDown.Enabled = True

            End If
        Catch ex As Exception
            ' The error is always logged and shown in a message box only when Show_Error is set;
            ' an exception partway through leaves the grids partly rebuilt.
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub chkSubFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubFolder.CheckedChanged
        Try
            ' Changing the subfolder option counts as a pending change: the flag is set and Apply
            ' is enabled so it can be pressed.
            blnColoumnChoser = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdDefCol.Click
        Try
            ' blnDC and blnDP record which grid was clicked last, default columns or available
            ' properties; the two are always set opposite to each other, so only one names the
            ' source.
            blnDC = True
            blnDP = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gdAvailProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdAvailProp.Click
        Try
            ' Marks the available-properties grid as the one clicked last, the reverse of
            ' gdDefCol_Click.
            blnDC = False
            blnDP = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub rpilookupedit_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rpilookupedit.KeyUp
        Try
            ' Delete clears the lookup cell, and Handled stops the key from being processed
            ' further; the cast expects the active editor of gvProfile to be a LookUpEdit.
            If e.KeyCode = Keys.Delete Then
                Dim lookupEdit As DevExpress.XtraEditors.LookUpEdit = DirectCast(gvProfile.ActiveEditor, DevExpress.XtraEditors.LookUpEdit)
                lookupEdit.EditValue = Nothing
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when text typed into the lookup is not in its list: the text is added to the lookup's
    ''' own DataTable so it becomes a valid choice, then written into the focused gvProfile cell.
    ''' </summary>
    Private Sub rpilookupedit_ProcessNewValue(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles rpilookupedit.ProcessNewValue
        Try
            Dim lookupEdit As DevExpress.XtraEditors.LookUpEdit = DirectCast(gvProfile.ActiveEditor, DevExpress.XtraEditors.LookUpEdit)
            Dim strpid As String
            Dim curstr As String = CStr(gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "PROPERTYNAME"))
            ' Empty text clears the value instead of adding a blank row.
            If e.DisplayValue = String.Empty Then
                lookupEdit.EditValue = Nothing
                e.Handled = True
                Return
            End If
            Dim table As DataTable = DirectCast(lookupEdit.Properties.DataSource, DataTable)

            ' PID is 1 when the list was empty and 11111 otherwise; the Integer is converted to a
            ' String implicitly.
            If table.Rows.Count = 0 Then
                strpid = 1
            Else
                strpid = 11111
            End If

            Dim row As DataRow = table.NewRow

            ' Columns 1 and 2 both receive the typed text, so the stored value and the shown text
            ' match; these columns are addressed by position and only PID by name.
            row(1) = e.DisplayValue
            row(2) = e.DisplayValue
            row("PID") = strpid
            table.Rows.Add(row)
            ' AcceptChanges marks the new row as unchanged, so this table's change tracking will
            ' not later report it as an added row.
            table.AcceptChanges()
            ' Puts the typed text into the cell and the editor; Handled = True tells the editor
            ' the new value was accepted, so the entry is not rejected.
            gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.FocusedColumn, e.DisplayValue)
            lookupEdit.EditValue = e.DisplayValue
            e.Handled = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
