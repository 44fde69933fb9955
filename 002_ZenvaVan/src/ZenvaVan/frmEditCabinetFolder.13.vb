' Event handlers for a folder edit form that cover two settings areas: which property columns are
' displayed and in what order, and the e-mail alert settings. For columns, entries move between an
' available list, a default list and an ordered assigned list. Every change rebuilds dsAssgProp's
' table so that its physical row order matches its sequence column (column 2), because the grid
' row handles are used directly as table indexes. For alerts, the per-event checkboxes, the "All"
' box and the schedule combos stay in step with each other, and an existing alert can be deleted
' through a stored procedure. Every handler that changes something sets a dirty flag (blnCCSet,
' blnColoumnChoser or blnEmailAlertSettingCheck) and enables CmdApply.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraLayout
Imports System.Windows.Forms
Imports System.Resources
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports System.Data.SqlClient
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Controls
Imports System.Security.AccessControl
Imports GalbeRio.ModMain
Imports Office = Microsoft.Office.Interop.Outlook

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Copies the focused row's id and name (columns 0 and 1) from the available-properties grid or
    ''' the default-columns grid into the assigned list, giving it the next sequence number. It then
    ''' removes the row from its source so the entry appears in only one list.
    ''' </summary>
    Private Sub cmdAddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click
        Try
            ' blnDP and blnDC are checked independently, so if both are set, one click moves the
            ' focused row from each source list.
            If blnDP = True Then
                If gvAvailProp.SelectedRowsCount > 0 Then
                    Dim row As DataRow = dsAssgProp.Tables(0).NewRow
                    row(0) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(0))
                    row(1) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(1))
                    ' The new sequence is the last assigned grid row's sequence plus one. This
                    ' gives the maximum only because the assigned table is always kept sorted by
                    ' sequence. Example: with sequences 1, 2 and 3, the new row gets 4.
                    row(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(row)
                    dsAvailProp.Tables(0).Rows.Remove(gvAvailProp.GetDataRow(gvAvailProp.FocusedRowHandle))
                    gvAvailProp.RefreshData()

                    ' Sorting the view and copying it with ToTable makes a new table whose
                    ' physical order equals the sequence order. Swapping it into the dataset and
                    ' rebinding keeps grid row handles equal to table indexes, which cmdUp and
                    ' cmdDown rely on.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dt1 As New DataTable
                    dt1 = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt1)
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()

                    CmdApply.Enabled = True
                    blnCCSet = True
                End If
            End If
            If blnDC = True Then
                If gvDefCol.SelectedRowsCount > 0 Then
                    Dim row1 As DataRow = dsAssgProp.Tables(0).NewRow
                    row1(0) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(0))
                    row1(1) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(1))
                    ' The sequence is computed the same way as in the available-list branch, so
                    ' the assigned list keeps one rising sequence whichever list the entry came
                    ' from.
                    row1(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(row1)
                    dsDefProp.Tables(0).Rows.Remove(gvDefCol.GetDataRow(gvDefCol.FocusedRowHandle))
                    gvDefCol.RefreshData()
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dt1 As New DataTable
                    dt1 = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt1)
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()
                    blnCCSet = True
                    CmdApply.Enabled = True
                End If
            End If
            blnColoumnChoser = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focused assigned entry back to the list it came from, choosing the list by its id
    ''' prefix. The entry is copied first and only then removed from the assigned table.
    ''' </summary>
    Private Sub cmdRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        Try
            If gvAssgProp.SelectedRowsCount > 0 Then
                ' Ids starting with "PR" go back to the available-properties list; any other id
                ' goes to the default-columns list. An id shorter than two characters makes
                ' Substring throw, and the Catch logs it.
                If gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    Dim row As DataRow = dsAvailProp.Tables(0).NewRow
                    row(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    row(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    dsAvailProp.Tables(0).Rows.Add(row)
                    blnCCSet = True
                Else
                    Dim row As DataRow = dsDefProp.Tables(0).NewRow
                    row(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    row(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    ' Appended at the end of the default list: the returned column gets the highest
                    ' sequence in the list plus one, or 1 when no row in the list has a sequence.
                    Dim objMaxSeq As Object = dsDefProp.Tables(0).Compute("MAX([" & dsDefProp.Tables(0).Columns(2).ColumnName & "])", "")
                    row(2) = If(IsDBNull(objMaxSeq), 1, objMaxSeq + 1)
                    dsDefProp.Tables(0).Rows.Add(row)
                    blnCCSet = True
                End If
                gvAvailProp.RefreshData()
                gvDefCol.RefreshData()
                ' Removing a row does not renumber the rest, so gaps can remain. Example: removing
                ' sequence 2 from 1, 2, 3 leaves 1 and 3, and the next add still gets 4. The gaps
                ' close at the next up or down move.
                dsAssgProp.Tables(0).Rows.Remove(gvAssgProp.GetDataRow(gvAssgProp.FocusedRowHandle))
                gvAssgProp.RefreshData()
                CmdApply.Enabled = True
                blnColoumnChoser = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the single focused assigned row up one place. It does this by taking out the row above
    ''' and reinserting a copy of it just after the focused row, which swaps the two.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Try
            Dim intCurrRow, intCurrSeq As Integer
            Dim strPrevRowField, strPrevRowWidth As String
            Dim row As DataRow
            Dim intCnt As Int16, intRowCnt As Int16

            If gvAssgProp.SelectedRowsCount = 1 Then
                ' Multi-select is turned off so that the later focus change leaves exactly one row
                ' selected.
                gvAssgProp.OptionsSelection.MultiSelect = False

                intCurrRow = gvAssgProp.FocusedRowHandle
                ' The first row cannot move up.
                If intCurrRow = 0 Then Exit Sub
                intCurrSeq = intCurrRow
                ' Only the id and name of the row above are copied into the replacement row, so
                ' any other column values of that row are not carried over.
                strPrevRowField = gvAssgProp.GetRowCellValue(intCurrRow - 1, gvAssgProp.Columns(0))
                strPrevRowWidth = gvAssgProp.GetRowCellValue(intCurrRow - 1, gvAssgProp.Columns(1))

                row = dsAssgProp.Tables(0).NewRow
                row(0) = strPrevRowField
                row(1) = strPrevRowWidth
                row(2) = intCurrSeq

                ' Example with rows A, B and C and C focused at index 2: B is removed at index 1,
                ' leaving A and C. B is then inserted at index 2, giving A, C, B.
                dsAssgProp.Tables(0).Rows.RemoveAt(intCurrRow - 1)
                dsAssgProp.Tables(0).AcceptChanges()

                dsAssgProp.Tables(0).Rows.InsertAt(row, intCurrSeq)
                dsAssgProp.Tables(0).AcceptChanges()

                intCnt = 0
                intRowCnt = dsAssgProp.Tables(0).Rows.Count - 1
                ' Renumbering from position gives contiguous sequences 1..n, so the sequence set
                ' on the new row only matters until this loop runs.
                For intCnt = 0 To intRowCnt
                    dsAssgProp.Tables(0).Rows(intCnt).Item(2) = intCnt + 1
                Next
                dsAssgProp.Tables(0).AcceptChanges()

                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                Dim dt1 As New DataTable
                ' This is the same rebuild as in the add handler, so physical order, sequence
                ' order and grid order all agree again.
                dt1 = dsAssgProp.Tables(0).DefaultView.ToTable()
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dt1)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()
                ' Focus follows the moved row to its new handle; in the example, C is now at index
                ' 1.
                gvAssgProp.FocusedRowHandle = intCurrRow - 1
                blnColoumnChoser = True
                CmdApply.Enabled = True
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the single focused assigned row down one place. It removes the focused row and
    ''' reinserts a copy of it one index further on, which swaps it with the row below.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Try
            Dim intCurrRow, intNextSeq As Int16
            Dim strNextRowField, strNextRowWidth As String
            Dim row As DataRow
            Dim intCnt As Int16, intRowCnt As Int16

            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False

                intCurrRow = gvAssgProp.FocusedRowHandle
                gvAssgProp.OptionsSelection.MultiSelect = False

                ' The last row cannot move down.
                If intCurrRow = gvAssgProp.RowCount - 1 Then Exit Sub
                ' These values come from the focused row itself, which is the one being moved.
                strNextRowField = gvAssgProp.GetRowCellValue(intCurrRow, gvAssgProp.Columns(0))
                strNextRowWidth = gvAssgProp.GetRowCellValue(intCurrRow, gvAssgProp.Columns(1))
                intNextSeq = gvAssgProp.GetRowCellValue(intCurrRow, gvAssgProp.Columns(2))
                row = dsAssgProp.Tables(0).NewRow
                row(0) = strNextRowField
                row(1) = strNextRowWidth
                row(2) = intCurrRow + 1
                ' Example with rows A, B and C and A focused at index 0: A is removed, leaving B
                ' and C. A is then inserted at index 1, giving B, A, C, and renumbering gives 1,
                ' 2, 3.
                dsAssgProp.Tables(0).Rows.RemoveAt(intCurrRow)
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(row, intCurrRow + 1)
                dsAssgProp.Tables(0).AcceptChanges()

                intCnt = 0
                intRowCnt = dsAssgProp.Tables(0).Rows.Count - 1
                For intCnt = 0 To intRowCnt
                    dsAssgProp.Tables(0).Rows(intCnt).Item(2) = intCnt + 1
                Next
                dsAssgProp.Tables(0).AcceptChanges()

                ' This re-sort and rebuild keeps row handles aligned with table indexes for the
                ' next move.
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                Dim dt1 As New DataTable
                dt1 = dsAssgProp.Tables(0).DefaultView.ToTable()
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dt1)

                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()
                ' Focus follows the moved row to its new handle, one below where it was.
                gvAssgProp.FocusedRowHandle = intCurrRow + 1
                blnColoumnChoser = True
                CmdApply.Enabled = True
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Toggling the display option marks the column chooser as changed and refreshes the chooser.
    ''' </summary>
    Private Sub ChkPropertyDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPropertyDisplay.CheckedChanged
        Try
            blnColoumnChoser = True
            CmdApply.Enabled = True
            Call DisplayColoumnChooser()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the alert form back to a blank new alert. An empty Tag on txtEmailAlertName is what
    ''' cmdDelAlert reads as "no saved alert".
    ''' </summary>
    Private Sub ResetFlags()
        txtEmailAlertName.Tag = ""
        txtEmailAlertName.Text = ""
        pnlAlert.Enabled = True
        pnlAlert1.Enabled = True
        cmdDelAlert.Enabled = False
        btnEditAlert.Enabled = False
        txtEmailAlertName.Enabled = True
        ' Unchecking a box that was checked raises the shared per-box handler. That handler
        ' enables CmdApply and recomputes the "All" box, so clearing the boxes here also unticks
        ' chkAllE.
        chkAddE.Checked = False
        chkChangedOwnerE.Checked = False
        chkCheckedInE.Checked = False
        chkCheckedoutE.Checked = False
        chkCopyE.Checked = False
        chkMoveE.Checked = False
        chkMoved2TrashE.Checked = False
        chkPerDeletedE.Checked = False
        chkProfileE.Checked = False
        chkRenameE.Checked = False
        chkRestoreE.Checked = False
        chkRouteE.Checked = False
        chkScannedE.Checked = False
        chkSecurityE.Checked = False
        chkVersionE.Checked = False
        chkViewE.Checked = False
        chkAuditE.Checked = False
        chkViewE.Enabled = True
        chkExportE.Checked = False
        chkOverwriteE.Checked = False
        chkPrintE.Checked = False
        chkNotesE.Checked = False
        chkSubsettingsEmail.Checked = False
        chkSubsettingsEmail.Tag = Nothing
        ' This assignment must stay last, because the checkbox handlers fired above (including the
        ' CheckStateChanged handler of chkSubsettingsEmail) set the flag again.
        blnEmailAlertSettingCheck = False
    End Sub

    ''' <summary>
    ''' Shows only the schedule controls the chosen frequency needs. "Immediate" hides the day and
    ''' time, "Daily" shows the time only, and "Weekly" and "Monthly" refill the day list and show
    ''' the day and time. Any other text leaves visibility as it was.
    ''' </summary>
    Private Sub cmbNotifyType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNotifyType.SelectedIndexChanged
        Dim strNew As String = cmbNotifyType.Text
        Select Case strNew
            Case "Immediate"
                cmbDay.Visible = False
                lblAt.Visible = False
                cmbAlertTime.Visible = False
            Case "Daily"
                cmbDay.Visible = False
                lblAt.Visible = True
                cmbAlertTime.Visible = True
            Case "Weekly"
                cmbDay.Properties.Items.Clear()
                cmbDay.Properties.Items.AddRange(New String() {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"})
                ' Selecting the first day also raises cmbDay_SelectedIndexChanged, which marks the
                ' alert settings as changed.
                cmbDay.SelectedIndex = 0
                cmbDay.Visible = True
                lblAt.Visible = True
                cmbAlertTime.Visible = True
            Case "Monthly"
                cmbDay.Properties.Items.Clear()
                ' Monthly always offers days 1 to 31, whatever the month.
                For i As Integer = 1 To 31
                    cmbDay.Properties.Items.Add(i.ToString())
                Next
                cmbDay.SelectedIndex = 0
                cmbDay.Visible = True
                lblAt.Visible = True
                cmbAlertTime.Visible = True
        End Select
        CmdApply.Enabled = True
        blnEmailAlertSettingCheck = True
    End Sub

    ''' <summary>
    ''' Checking "All" ticks every event box. Unchecking it clears the boxes only when all of them
    ''' are still ticked.
    ''' </summary>
    Private Sub chkAllE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllE.CheckedChanged
        Try
            ' Each assignment below raises the per-box handler, which recomputes chkAllE from the
            ' boxes. The "All" box can therefore flip off while the boxes are being set, and it
            ' comes back on once the last one is ticked.
            If chkAllE.Checked Then
                chkAddE.Checked = True
                chkChangedOwnerE.Checked = True
                chkCheckedInE.Checked = True
                chkCheckedoutE.Checked = True
                chkCopyE.Checked = True
                chkMoveE.Checked = True
                chkMoved2TrashE.Checked = True
                chkPerDeletedE.Checked = True
                chkProfileE.Checked = True
                chkRenameE.Checked = True
                chkRestoreE.Checked = True
                chkRouteE.Checked = True
                chkScannedE.Checked = True
                chkSecurityE.Checked = True
                chkVersionE.Checked = True
                chkViewE.Checked = True
                chkAuditE.Checked = True
                chkExportE.Checked = True
                chkOverwriteE.Checked = True
                chkPrintE.Checked = True
                chkNotesE.Checked = True
            Else
                ' This guard keeps the boxes from being wiped when "All" is unticked by the
                ' per-box handler because one box was cleared. In that case not every box is
                ' ticked, so the others stay as they are.
                If chkAddE.Checked = True And chkAuditE.Checked = True And chkCheckedInE.Checked = True And _
                   chkCheckedoutE.Checked = True And chkCopyE.Checked = True And chkMoveE.Checked = True And _
                   chkMoved2TrashE.Checked = True And chkPerDeletedE.Checked = True And chkPerDeletedE.Checked = True And _
                   chkProfileE.Checked = True And chkRenameE.Checked = True And chkRestoreE.Checked = True And _
                   chkVersionE.Checked = True And chkViewE.Checked = True And chkSecurityE.Checked = True And _
                   chkChangedOwnerE.Checked = True And chkRouteE.Checked = True And chkExportE.Checked = True And _
                   chkOverwriteE.Checked = True And chkPrintE.Checked = True And chkNotesE.Checked = True Then

                    chkAddE.Checked = False
                    chkChangedOwnerE.Checked = False
                    chkCheckedInE.Checked = False
                    chkCheckedoutE.Checked = False
                    chkCopyE.Checked = False
                    chkMoveE.Checked = False
                    chkMoved2TrashE.Checked = False
                    chkPerDeletedE.Checked = False
                    chkProfileE.Checked = False
                    chkRenameE.Checked = False
                    chkRestoreE.Checked = False
                    chkRouteE.Checked = False
                    chkScannedE.Checked = False
                    chkSecurityE.Checked = False
                    chkVersionE.Checked = False
                    chkViewE.Checked = False
                    chkAuditE.Checked = False
                    chkViewE.Enabled = True
                    chkExportE.Checked = False
                    chkOverwriteE.Checked = False
                    chkPrintE.Checked = False
                    chkNotesE.Checked = False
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
    ''' Shared handler for the event boxes. It ticks "All" only when every listed box is checked,
    ''' sets the alert dirty flag only when at least one box is checked, and enables CmdApply.
    ''' </summary>
    Private Sub chkAddE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles chkAddE.CheckedChanged, chkAuditE.CheckedChanged, chkCheckedInE.CheckedChanged, _
                chkCheckedoutE.CheckedChanged, chkCopyE.CheckedChanged, chkMoveE.CheckedChanged, _
                chkMoved2TrashE.CheckedChanged, chkPerDeletedE.CheckedChanged, _
                chkProfileE.CheckedChanged, chkRenameE.CheckedChanged, chkRestoreE.CheckedChanged, _
                chkVersionE.CheckedChanged, chkViewE.CheckedChanged, chkSecurityE.CheckedChanged, _
                chkChangedOwnerE.CheckedChanged, chkRouteE.CheckedChanged, chkExportE.CheckedChanged, _
                chkOverwriteE.CheckedChanged, chkPrintE.CheckedChanged, chkNotesE.CheckedChanged
        Try
            ' chkScannedE is not in this list, so it has no effect on the "All" state.
            If chkAddE.Checked = True And chkAuditE.Checked = True And chkCheckedInE.Checked = True And _
                   chkCheckedoutE.Checked = True And chkCopyE.Checked = True And chkMoveE.Checked = True And _
                   chkMoved2TrashE.Checked = True And chkPerDeletedE.Checked = True And chkPerDeletedE.Checked = True And _
                   chkProfileE.Checked = True And chkRenameE.Checked = True And chkRestoreE.Checked = True And _
                   chkVersionE.Checked = True And chkViewE.Checked = True And chkSecurityE.Checked = True And _
                   chkChangedOwnerE.Checked = True And chkRouteE.Checked = True And chkExportE.Checked = True And _
                   chkOverwriteE.Checked = True And chkPrintE.Checked = True And chkNotesE.Checked = True Then
                chkAllE.Checked = True
            Else
                chkAllE.Checked = False
            End If
            ' When no event box is checked, the flag is cleared, so an alert with no events is not
            ' marked as changed by this handler.
            If chkAddE.Checked = True Or chkAuditE.Checked = True Or chkCheckedInE.Checked = True Or _
                   chkCheckedoutE.Checked = True Or chkCopyE.Checked = True Or chkMoveE.Checked = True Or _
                   chkMoved2TrashE.Checked = True Or chkPerDeletedE.Checked = True Or chkPerDeletedE.Checked = True Or _
                   chkProfileE.Checked = True Or chkRenameE.Checked = True Or chkRestoreE.Checked = True Or _
                   chkVersionE.Checked = True Or chkViewE.Checked = True Or chkSecurityE.Checked = True Or _
                   chkChangedOwnerE.Checked = True Or chkRouteE.Checked = True Or chkExportE.Checked = True Or _
                   chkOverwriteE.Checked = True Or chkPrintE.Checked = True Or chkNotesE.Checked = True Then
                blnEmailAlertSettingCheck = True
            Else
                blnEmailAlertSettingCheck = False
            End If
            CmdApply.Enabled = True
            ' A box whose Properties.Tag is "I" also copies the state of chkAddE onto chkScannedE,
            ' which has no handler of its own here.
            If CType(sender, CheckEdit).Properties.Tag = "I" Then
                chkScannedE.Checked = chkAddE.Checked
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any change to the sub-settings box marks the alert settings as changed and enables Apply.
    ''' </summary>
    Private Sub chkSubsettingsE_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubsettingsEmail.CheckStateChanged
        CmdApply.Enabled = True
        blnEmailAlertSettingCheck = True
    End Sub

    ''' <summary>
    ''' Editing the alert name marks the alert settings as changed; ResetFlags clearing the text has
    ''' the same effect until its last line clears the flag.
    ''' </summary>
    Private Sub txtEmailAlertName_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailAlertName.EditValueChanged
        CmdApply.Enabled = True
        blnEmailAlertSettingCheck = True
    End Sub

    Private Sub cmbDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDay.SelectedIndexChanged
        CmdApply.Enabled = True
        blnEmailAlertSettingCheck = True
    End Sub

    Private Sub cmbAlertTime_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAlertTime.EditValueChanged
        CmdApply.Enabled = True
        blnEmailAlertSettingCheck = True
    End Sub

    ''' <summary>
    ''' Deletes the alert whose id is held in txtEmailAlertName.Tag, then resets the form. Nothing
    ''' happens when the Tag is empty or Nothing, since Convert.ToString turns Nothing into "".
    ''' </summary>
    Private Sub cmdDelAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelAlert.Click
        Try
            If Convert.ToString(txtEmailAlertName.Tag) <> "" Then
                Dim arrFields As New ArrayList
                Dim arrValue As New ArrayList
                ' The extended confirmation dialog is used only when the delete button's Tag is
                ' "True" and the target id starts with "FD"; every other case gets a plain Yes/No
                ' prompt.
                If Convert.ToString(cmdDelAlert.Tag) = "True" And strFileFolderID.StartsWith("FD") Then
                    Dim fDelConfirm As New frmDelEmailAlertConfirm
                    If fDelConfirm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        arrFields.Add("EMAILALERTID")
                        arrValue.Add(Convert.ToString(txtEmailAlertName.Tag))

                        arrFields.Add("FOLDERID")
                        arrValue.Add(strFileFolderID)
                        arrFields.Add("UID")
                        arrValue.Add(MainModule.strUserId)
                        ' The first option sends DELETEALL "2" and the second sends "1". Any other
                        ' selection sends no DELETEALL field at all.
                        If fDelConfirm.rdoOption.SelectedIndex = 0 Then
                            arrFields.Add("DELETEALL")
                            arrValue.Add("2")
                        ElseIf fDelConfirm.rdoOption.SelectedIndex = 1 Then
                            arrFields.Add("DELETEALL")
                            arrValue.Add("1")
                        End If
                        ' arrFields and arrValue are parallel lists matched by position, so each
                        ' Add to one must be paired with an Add to the other in the same order.
                        MainModule.objDB.storeProcedureNonQuery("DELETEEMAILALERTS", arrFields, arrValue)
                        Call ResetFlags()
                    End If
                    ' The dialog is disposed whether or not the user confirmed.
                    fDelConfirm.Dispose()
                Else
                    ' The plain Yes/No path always sends DELETEALL "1", the same value as the
                    ' dialog's second option.
                    Dim ans As DialogResult = DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A230"), strDVTitleClient, MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If ans = Windows.Forms.DialogResult.Yes Then
                        arrFields.Add("EMAILALERTID")
                        arrValue.Add(Convert.ToString(txtEmailAlertName.Tag))

                        arrFields.Add("FOLDERID")
                        arrValue.Add(strFileFolderID)
                        arrFields.Add("UID")
                        arrValue.Add(MainModule.strUserId)
                        arrFields.Add("DELETEALL")
                        arrValue.Add("1")
                        MainModule.objDB.storeProcedureNonQuery("DELETEEMAILALERTS", arrFields, arrValue)
                        Call ResetFlags()
                    End If
                End If
                arrFields = Nothing
                arrValue = Nothing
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
