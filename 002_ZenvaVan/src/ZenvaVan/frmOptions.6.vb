' Handlers on an options form that manage a watch-folder grid and the current user's email alert
' schedules. Alerts are loaded by FillAlertGrid, and cmbEdit and cmdDelete then act as a two-state
' pair whose captions choose the mode: Edit and Delete, or Save and Cancel. While an edit is open,
' intEditRow and blnEdit are shared with gvAlert_ShowingEditor to lock editing to that one row,
' and gvAlert_CustomRowCellEdit builds the day list from the row's notification type. Each handler
' catches its own exceptions, passes them to WriteLog, and shows them only when show_error is set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports ZenvaVan.MainModule
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The database row is deleted before the grid row, so if the DELETE throws, the grid row
    ''' stays. The key comes from the focused row's first column. When the grid becomes empty, Edit
    ''' and Delete are disabled because no row is left to act on.
    ''' </summary>
    Private Sub btncltfldrDelete_Click(sender As Object, e As EventArgs) Handles btncltfldrDelete.Click
        Try
            If XtraMessageBox.Show(Message("A14") & " Folder?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                objDB.cmdExecuteNonQuery("Delete from WATCHFOLDER where WFID = " & gvCollectFolder.GetRowCellValue(gvCollectFolder.FocusedRowHandle, gvCollectFolder.Columns(0)), Nothing, Nothing, Nothing, Nothing)
                gvCollectFolder.DeleteRow(gvCollectFolder.FocusedRowHandle)
                If gvCollectFolder.RowCount = 0 Then
                    btncltfldredit.Enabled = False
                    btncltfldrDelete.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The focused WFID is looked up in the bound DataTable, and the matching DataRow is handed to
    ''' the settings dialog. If no row matches, no dialog opens. On OK, DataSource is cleared before
    ''' getwatchfolderdata runs, so the grid lets go of the old table.
    ''' </summary>
    Private Sub btncltfldredit_Click(sender As Object, e As EventArgs) Handles btncltfldredit.Click
        Try
            If gvCollectFolder.SelectedRowsCount() > 0 Then
                Dim dt As DataTable = gdCollectFolder.DataSource
                Dim rws() As DataRow
                rws = dt.Select("WFID =" & gvCollectFolder.GetRowCellValue(gvCollectFolder.FocusedRowHandle, "WFID"))
                If rws.Length > 0 Then
                    Dim dlg As New frmStaticWFSetting(True, rws(0))
                    If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        gdCollectFolder.DataSource = Nothing
                        getwatchfolderdata()
                    End If

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The query loads only the alerts of strUserId, with quotes doubled, sorted by FREQUENCYTYPE.
    ''' dsAlerts is cleared first so that repeated calls do not add rows to the old ones.
    ''' PopulateColumns rebuilds the columns from the table, so every caption, visibility and editor
    ''' setting below is applied again on each reload. The grid always ends read-only; only
    ''' cmbEdit's Edit mode unlocks it.
    ''' </summary>
    Private Sub FillAlertGrid()
        Try
            Dim strSQL As String
            strSQL = "select F.EMAILALERTID,U.USERID,F.EMAILALERTNAME,F.FREQUENCYTYPE,F.FREQUENCYDAY,F.FREQUENCYTIME,U.USERNAME" &
                     " from EMAILALERTFREQUENCY F, USERMASTER U WHERE U.USERID=F.USERID AND U.USERID='" & Replace(strUserId, "'", "''") & "' order by F.FREQUENCYTYPE"
            dsAlerts.Clear()
            objDB.cmdDataset(strSQL, dsAlerts, "General")
            gdAlert.DataSource = dsAlerts.Tables(0)
            gvAlert.PopulateColumns()
            ' A VisibleIndex of -1 hides a column, but its value can still be read with
            ' GetRowCellValue, which Save and Delete rely on for EMAILALERTID.
            gvAlert.Columns("EMAILALERTID").VisibleIndex = -1
            gvAlert.Columns("USERID").VisibleIndex = -1
            gvAlert.Columns("EMAILALERTNAME").Caption = "Alert Name"
            gvAlert.Columns("FREQUENCYTYPE").Caption = "Notification"
            gvAlert.Columns("FREQUENCYDAY").Caption = "Day"
            gvAlert.Columns("FREQUENCYTIME").Caption = "Time"
            gvAlert.Columns("USERNAME").Caption = "User"
            gvAlert.Columns("USERNAME").VisibleIndex = -1
            gvAlert.Columns("FREQUENCYTIME").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            ' With the "T" pattern, FREQUENCYTIME shows only its time of day.
            gvAlert.Columns("FREQUENCYTIME").DisplayFormat.FormatString = "T"
            gvAlert.Columns("EMAILALERTNAME").ColumnEdit = repAlertname
            gvAlert.Columns("FREQUENCYTYPE").ColumnEdit = repcmbType
            gvAlert.Columns("FREQUENCYTIME").ColumnEdit = repTime
            gvAlert.OptionsBehavior.Editable = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A new combo is built for each FREQUENCYDAY cell from that row's type. Weekly gives Sun to
    ''' Sat, Monthly gives "1" to "31", and Immediate, Daily or any other value gives an empty list.
    ''' Hiding the text editor limits input to the list. The editor is assigned even when the list
    ''' is empty.
    ''' </summary>
    Private Sub gvAlert_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvAlert.CustomRowCellEdit
        Try
            If e.Column.FieldName = "FREQUENCYDAY" Then
                Dim view As GridView = CType(sender, GridView)
                repcmbDay = New RepositoryItemComboBox()
                repcmbDay.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                repcmbDay.Items.Clear()
                Select Case (view.GetRowCellValue(e.RowHandle, "FREQUENCYTYPE"))
                    Case "Immediate"
                        Exit Select
                    Case "Daily"
                        Exit Select
                    Case "Weekly"
                        repcmbDay.Items.AddRange(New String() {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"})
                        Exit Select
                    Case "Monthly"
                        For i As Integer = 1 To 31
                            repcmbDay.Items.Add(i.ToString)
                        Next
                End Select
                e.RepositoryItem = repcmbDay
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changing the type blanks the day, because the old day may not exist in the new list. For
    ''' example, Weekly "Mon" has no place in Monthly's 1 to 31. For Weekly or Monthly, Save then
    ''' requires a new day.
    ''' </summary>
    Private Sub repcmbType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles repcmbType.SelectedIndexChanged
        gvAlert.SetFocusedRowCellValue("FREQUENCYDAY", "")
    End Sub


    ''' <summary>
    ''' The caption picks the mode. In Edit, email alerts and client-side alerts must both be
    ''' enabled in SMTPSettings. The focused row is then stored in intEditRow, and the captions
    ''' switch to Save and Cancel. In Save, the row is validated and written through a stored
    ''' procedure.
    ''' </summary>
    Private Sub cmbEdit_Click(sender As Object, e As EventArgs) Handles cmbEdit.Click
        Dim blnTran As Boolean
        Try
            If cmbEdit.Text = "&Edit" Then

                If Not SMTPSettings.EnableEmailAlerts Then
                    XtraMessageBox.Show(Me, Message("A269"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If Not SMTPSettings.ClientSideAlert Then
                    XtraMessageBox.Show(Me, Message("A270"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If


                gvAlert.OptionsBehavior.Editable = True
                blnEdit = True
                gvAlert.Focus()
                intEditRow = gvAlert.FocusedRowHandle
                gvAlert.FocusedColumn = gvAlert.Columns("EMAILALERTNAME")
                ' Enter goes to the grid, which has just received focus, and opens the editor on
                ' the alert name cell.
                SendKeys.Send("{ENTER}")
                cmbEdit.Text = "&Save"
                cmdDelete.Text = "&Cancel"
            ElseIf cmbEdit.Text = "&Save" Then
                ' The checks read intEditRow and not the focused row, because focus may have moved
                ' during editing. Immediate and Daily need no day; Weekly and Monthly do.
                If gvAlert.GetRowCellValue(intEditRow, "EMAILALERTNAME") = "" Then
                    XtraMessageBox.Show(Message("A226") & " Alert Name", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    gvAlert.FocusedColumn = gvAlert.Columns("EMAILALERTNAME")
                    gvAlert.FocusedRowHandle = intEditRow
                    Exit Sub
                ElseIf (gvAlert.GetRowCellValue(intEditRow, "FREQUENCYTYPE") = "Monthly" Or gvAlert.GetRowCellValue(intEditRow, "FREQUENCYTYPE") = "Weekly") AndAlso gvAlert.GetRowCellValue(intEditRow, "FREQUENCYDAY") = "" Then
                    XtraMessageBox.Show(Message("A226") & " Day", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    gvAlert.FocusedColumn = gvAlert.Columns("FREQUENCYDAY")
                    gvAlert.FocusedRowHandle = intEditRow
                    Exit Sub
                Else
                    ' A transaction is begun only if none is open, and blnTran records that this
                    ' call owns it. An outer transaction is left for its owner to commit or roll
                    ' back.
                    If Not objDB.blnTran Then
                        objDB.BeginTran()
                        blnTran = True
                    End If


                    ' The two lists are parallel: the name at each index pairs with the value at
                    ' the same index, so items must be added to both in step.
                    Dim strParamCol As New ArrayList
                    Dim strParamVal As New ArrayList

                    strParamCol.Add("EMAILALERTID")
                    strParamVal.Add(gvAlert.GetRowCellValue(intEditRow, "EMAILALERTID"))

                    strParamCol.Add("ANAME")
                    strParamVal.Add(gvAlert.GetRowCellValue(intEditRow, "EMAILALERTNAME"))

                    strParamCol.Add("FREQTYPE")
                    strParamVal.Add(gvAlert.GetRowCellValue(intEditRow, "FREQUENCYTYPE"))

                    strParamCol.Add("FREQDAY")
                    strParamVal.Add(gvAlert.GetRowCellValue(intEditRow, "FREQUENCYDAY"))

                    strParamCol.Add("FREQTIME")
                    strParamVal.Add(gvAlert.GetRowCellValue(intEditRow, "FREQUENCYTIME"))

                    objDB.storeProcedureNonQuery("UPDATEEMAILALERTSETTING", strParamCol, strParamVal)

                    If blnTran Then
                        objDB.CommitTran()
                    End If

                    ' FillAlertGrid also makes the grid read-only again after the captions revert.
                    XtraMessageBox.Show(Message("A227"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbEdit.Text = "&Edit"
                    cmdDelete.Text = "&Delete"
                    FillAlertGrid()
                End If
            End If
        Catch ex As Exception
            ' The rollback runs only when this call began the transaction and it is still open.
            If blnTran And objDB.blnTran Then
                objDB.RollbackTran()
            End If
            ' An exception naming the unique alert-name constraint is shown as a duplicate-name
            ' message. The handler stays in Save mode with focus on the edited row, so the user
            ' can rename it and save again.
            If ex.ToString.ToUpper.Contains("UNIQUE_EMAILALERTFREQUENCY_EMAILALERTNAME") Then
                XtraMessageBox.Show(Me, "Alert Name " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                gvAlert.FocusedColumn = gvAlert.Columns("EMAILALERTNAME")
                gvAlert.FocusedRowHandle = intEditRow
                Exit Sub
            Else

                WriteLog(ex.ToString())
                If show_error Then
                    MsgBox(ex.ToString)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' In Delete mode, the focused alert is removed from four tables by its quote-escaped
    ''' EMAILALERTID. In Cancel mode, the grid is reloaded to discard unsaved edits, focus returns
    ''' to the edited row, intEditRow is reset to -999, and editing is switched off.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Try
            If cmdDelete.Text = "&Delete" Then
                If gvAlert.SelectedRowsCount > 0 Then
                    If XtraMessageBox.Show(Me, Message("A271"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                        ' These four statements run one by one with no transaction. If one fails,
                        ' the later tables are not touched and the exception skips the grid
                        ' reload.
                        objDB.cmdExecuteNonQuery("Delete from EMAILALERTFREQUENCY where EmailalertId=" & "'" & Replace(Convert.ToString(gvAlert.GetFocusedRowCellValue("EMAILALERTID")), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        objDB.cmdExecuteNonQuery("Delete from EMAILALERTSETTINGS where EmailalertId=" & "'" & Replace(Convert.ToString(gvAlert.GetFocusedRowCellValue("EMAILALERTID")), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        objDB.cmdExecuteNonQuery("Delete from EMAILALERTEVENT where EmailalertId=" & "'" & Replace(Convert.ToString(gvAlert.GetFocusedRowCellValue("EMAILALERTID")), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        objDB.cmdExecuteNonQuery("Delete from EMAILALERTQUEUE where EmailalertId=" & "'" & Replace(Convert.ToString(gvAlert.GetFocusedRowCellValue("EMAILALERTID")), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                        cmbEdit.Text = "&Edit"
                        FillAlertGrid()
                    End If
                End If
            ElseIf cmdDelete.Text = "&Cancel" Then
                FillAlertGrid()
                gvAlert.FocusedRowHandle = intEditRow
                cmbEdit.Text = "&Edit"
                cmdDelete.Text = "&Delete"
                intEditRow = -999
                blnEdit = False
                gvAlert.OptionsBehavior.Editable = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' While blnEdit is set, opening an editor on any row other than intEditRow is cancelled, so
    ''' only that row can change. When blnEdit is not set, the grid's Editable flag decides alone.
    ''' </summary>
    Private Sub gvAlert_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gvAlert.ShowingEditor
        Try
            If blnEdit Then
                Dim view As GridView = DirectCast(sender, GridView)
                If gvAlert.FocusedRowHandle <> intEditRow Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The drop location can only be chosen while the drop folder option is checked.
    ''' </summary>
    Private Sub chkDropfolder_CheckedChanged(sender As Object, e As EventArgs) Handles chkDropfolder.CheckedChanged
        cmbDropLoc.Enabled = chkDropfolder.Checked
    End Sub
    ''' <summary>
    ''' Node 6 is the only one made visible, and it sets DefaultTab to "Alerts". The tree is then
    ''' hidden, and the right panel fills the form. The group widths keep a 15-pixel margin and the
    ''' grid a further 12; for example, a panel 800 wide gives groups of 785 and a grid of 773. The
    ''' label changes are added to the current values, so each call widens and lowers the label
    ''' again.
    ''' </summary>
    Public Sub ShowOnlyEmailAlerts()
        Try
            For i As Integer = 0 To trvOptions.Nodes.Count - 1
                If i = 6 Then
                    trvOptions.Nodes(i).Visible = True
                    DefaultTab = "Alerts"
                Else
                    trvOptions.Nodes(i).Visible = False
                End If
            Next
            trvOptions.Visible = False
            pnlGeneralRight.Dock = DockStyle.Fill
            GroupControl2.Width = pnlGeneralRight.Width - 15
            GroupControl3.Width = pnlGeneralRight.Width - 15
            gdAlert.Width = GroupControl3.Width - 12
            lblAlert.Width += 125
            lblAlert.Top += 5
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking disables the odd and even row options and clears them. Checking enables them
    ''' again and restores them from alternateRow and colorOddrows, which this handler never
    ''' changes.
    ''' </summary>
    Private Sub chkRowColor_CheckedChanged(sender As Object, e As EventArgs) Handles chkRowColor.CheckedChanged
        Try
            If Not chkRowColor.Checked Then
                chkOddRows.Enabled = False
                chkEvenRows.Enabled = False
                chkOddRows.Checked = False
                chkEvenRows.Checked = False
            Else
                chkOddRows.Enabled = True
                chkEvenRows.Enabled = True
                chkEvenRows.Checked = alternateRow
                chkOddRows.Checked = colorOddrows
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
