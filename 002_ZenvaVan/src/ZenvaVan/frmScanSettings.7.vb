' Runs the scan-profile form's event logic: switching between viewing and editing, checking and
' saving a profile, deleting one, and keeping dependent controls in step with checkboxes and
' combos. Shared form state drives it: blnedit marks edit mode, scanid holds the profile being
' edited ("-1" means a new one), and dtscanSetting holds the loaded profiles, looked up by the
' lookup editor's value. Edit enables the inputs and locks the navigation buttons until Save or
' Cancel. Save runs validations before Save_ScanSetting. Cancel reloads the selected profile and
' recomputes edit and delete rights. The file-name controls refresh the preview through
' settextpreview, and most also re-check the name with validateCustomName.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmScanSettings
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' cancel edit mode
    ''' </summary>
    Private Sub tbtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            btnnew.Enabled = True
            Disable_All()
            ' blnedit is cleared before setProfileSettings runs, so the CheckedChanged handlers
            ' below skip their enable logic while the stored values are put back.
            blnedit = False
            btnClose.Enabled = True
            txtScanSetting.Visible = False
            lkpscansettings.Visible = True
            ' Rows.Find looks up by primary key. If the lookup's current value matches no row, the
            ' first profile is shown instead, and the lookup is moved to it so the editor and the
            ' fields agree.
            If dtscanSetting.Rows.Count > 0 Then
                Dim drSetting As DataRow = dtscanSetting.Rows.Find(lkpscansettings.EditValue)
                If Not drSetting Is Nothing Then
                    setProfileSettings(drSetting)
                Else
                    drSetting = dtscanSetting.Rows(0)
                    lkpscansettings.EditValue = drSetting("Scan_Setting_ID")
                    setProfileSettings(drSetting)
                End If

            End If

            ' VB's And binds tighter than Or, so this reads as (locked And (owner Or admin)) Or
            ' unlocked. For example, a locked profile viewed by someone who is neither owner nor
            ' admin disables both Edit and Delete. An unlocked one enables Edit whenever rows
            ' exist.
            If chkLocked.Checked And (strUserId = strownerScan_Setting Or blnIsAdmin) Or chkLocked.Checked = False Then
                If dtscanSetting.Rows.Count > 0 Then
                    btnEdit.Enabled = True

                    ' Delete is enabled only for the profile's owner or an admin, even when the
                    ' profile is unlocked.
                    If strUserId = strownerScan_Setting Or blnIsAdmin Then
                        btnDelete.Enabled = True
                    End If

                End If
            Else
                btnEdit.Enabled = False
                btnDelete.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the popup's display text and the ID string from the checked ADR rows. For example, if
    ''' the checked rows have names A and C and IDs 5 and 7, and SpnADR holds 3, the text becomes
    ''' "A, C" and strADRIDSelection becomes "5,7&lt;3".
    ''' </summary>
    Private Sub popADR_QueryResultValue(sender As Object, e As QueryResultValueEventArgs) Handles popADR.QueryResultValue
        Try
            Dim i As Int16
            strselection = ""
            strADRIDSelection = ""

            ' Commits a checkbox edit still in progress, so the loop reads the value the user just
            ' ticked.
            gvADR.CloseEditor()
            gvADR.UpdateCurrentRow()
            ' The loop counts rows from dtADR but reads the grid by index, so it relies on the
            ' grid rows following the table's order.
            For i = 0 To dtADR.Rows.Count - 1
                If gvADR.GetRowCellValue(i, "ADRbln") = True Then
                    If strselection <> "" Then
                        strselection = strselection & ", " & gvADR.GetRowCellValue(i, "ADRName")
                        strADRIDSelection = strADRIDSelection & "," & gvADR.GetRowCellValue(i, "ADRID")
                    Else
                        strselection = gvADR.GetRowCellValue(i, "ADRName")
                        strADRIDSelection = gvADR.GetRowCellValue(i, "ADRID")
                    End If
                End If

            Next
            ' The "<" and spinner value are added only when at least one ADR is checked, so an
            ' empty selection stays an empty string.
            If Not strADRIDSelection = "" Then
                strADRIDSelection = strADRIDSelection & "<" & SpnADR.EditValue.ToString
            End If
            e.Value = strselection
            popADR.ToolTip = strselection

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub popADR_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles popADR.ButtonClick

    End Sub

    ''' <summary>
    ''' Makes the grid's third column editable and focuses it, with focused-cell highlighting turned
    ''' on, so the user can type into it straight away.
    ''' </summary>
    Private Sub repPicEdit_Click(sender As Object, e As System.EventArgs) Handles repPicEdit.Click

        Try
            gvADR.Columns(2).OptionsColumn.AllowEdit = True
            gvADR.FocusedColumn = gvADR.Columns(2)
            gvADR.OptionsSelection.EnableAppearanceFocusedCell = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the focused barcode row's BARName into the popup editor, then closes the popup.
    ''' </summary>
    Private Sub btnbrcdok_Click(sender As System.Object, e As System.EventArgs) Handles btnBrcdOK.Click
        Try
            popBarcode.EditValue = gvbarcode.GetRowCellValue(gvbarcode.FocusedRowHandle, "BARName")
            popBarcode.ClosePopup()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the focused ADR row's name into the popup editor, then closes the popup.
    ''' </summary>
    Private Sub btnADROk_Click(sender As System.Object, e As System.EventArgs) Handles btnADROk.Click
        Try
            popADR.EditValue = gvADR.GetRowCellValue(gvADR.FocusedRowHandle, "ADRName")
            popADR.ClosePopup()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' Edit mode ends only after validation passes. A failed check leaves the form editable
            ' so the user can correct it.
            If validations() Then
                Save_ScanSetting()
                blnedit = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, which shows its message and returns
    ''' False. If an exception occurs, the Function falls through and returns Boolean's default of
    ''' False, so saving is blocked.
    ''' </summary>
    Private Function validations() As Boolean
        Try

            ' A file format index above 2 cannot be combined with file separation. OCR is allowed
            ' only with format index 2.
            If cmbfileformat.SelectedIndex > 2 And chkfilesep.Checked = True Then
                XtraMessageBox.Show(Message("A238"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If cmbfileformat.SelectedIndex <> 2 And chkOCR.Checked = True Then
                XtraMessageBox.Show(Message("A239"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' Separation mode 2 needs a barcode and mode 3 needs an ADR selection. Focus is moved
            ' to the empty field.
            If rdgFlSep.SelectedIndex = 2 Then
                If popBarcode.EditValue = "" Then
                    XtraMessageBox.Show(Message("A240"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    popBarcode.Focus()
                    Return False
                End If

            End If
            If rdgFlSep.SelectedIndex = 3 Then
                If popADR.EditValue = "" Then
                    XtraMessageBox.Show(Message("A241"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    popADR.Focus()
                    Return False
                End If
            End If
            ' validateCustomName(True) reports its result through blncustomfilename. Here a True
            ' value blocks the save.
            If ChkAutoFile.Checked Then
                validateCustomName(True)
                If blncustomfilename Then
                    Return False
                End If

            End If
            If chkfilesep.Checked = True And rdgFlSep.SelectedIndex < 0 Then
                XtraMessageBox.Show(Message("A242"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            ' The name checks run only for a new profile. Editing an existing one keeps its stored
            ' name.
            If scanid = "-1" Then

                If txtScanSetting.Text.Trim = "" Then
                    XtraMessageBox.Show(Message("A236"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False

                End If
                ' The name is trimmed, upper-cased and compared case-insensitively, and single
                ' quotes are doubled for the SQL literal. Any result other than "-1" counts as an
                ' existing profile with that name.
                Dim rvalue As String = objDB.cmdExecuteScalar("select ScanSettingName from Scan_Setting where Upper(ScanSettingName)='" & Replace(UCase(Trim(txtScanSetting.Text)), "'", "''") & "'", False)

                If rvalue <> "-1" Then
                    XtraMessageBox.Show(Message("A247"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False

                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    Private Sub chkThreshold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkThreshold.CheckedChanged
        Try

            ' This acts only in edit mode. Checking the box enables the threshold spinner and
            ' resets it to 0. Unchecking disables it but keeps its value.
            If blnedit Then
                If chkThreshold.Checked Then

                    spnthreshold.Enabled = True

                    spnthreshold.EditValue = 0
                    lblthresh.Enabled = True
                Else
                    spnthreshold.Enabled = False
                    lblthresh.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkBrit_Contr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBrit_Contr.CheckedChanged

        Try
            ' This acts only in edit mode. Brightness and contrast are enabled or disabled
            ' together, along with their labels.
            If blnedit Then
                If chkBrit_Contr.Checked Then

                    spnbrightness.Enabled = True

                    spncontrast.Enabled = True


                    lblbrigt.Enabled = True

                    lblContrast.Enabled = True

                Else

                    spnbrightness.Enabled = False

                    spncontrast.Enabled = False

                    lblbrigt.Enabled = False

                    lblContrast.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmbPrefix_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrefix.SelectedIndexChanged
        Try
            If ChkAutoFile.Checked Then
                ' When the prefix is at index 1, iflnmcntr is reloaded from spnAutoIncr before
                ' settextpreview builds the preview text.
                If cmbPrefix.SelectedIndex = 1 Then
                    iflnmcntr = spnAutoIncr.EditValue
                End If
                settextpreview()
                ' The date and counter controls are re-enabled only in edit mode, so that browsing
                ' profiles does not unlock them.
                If blnedit Then
                    Enable_Disable_cmbdate_SpnAutoNum()
                End If
                validateCustomName(False)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmbSuffix_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSuffix.SelectedIndexChanged
        Try
            If ChkAutoFile.Checked Then
                ' Mirrors the prefix handler for the suffix: it reloads the counter at index 1,
                ' refreshes the preview and re-checks the name.
                If cmbSuffix.SelectedIndex = 1 Then
                    iflnmcntr = spnAutoIncr.EditValue
                End If
                settextpreview()
                If blnedit Then
                    Enable_Disable_cmbdate_SpnAutoNum()
                End If
                validateCustomName(False)
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmbDateFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDateFormat.SelectedIndexChanged
        Try
            ' Unlike the prefix, suffix and text handlers, this refreshes the preview even when
            ' ChkAutoFile is unchecked.
            settextpreview()
            validateCustomName(False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtFlNmText_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles txtFlNmText.EditValueChanged
        Try
            If ChkAutoFile.Checked Then
                settextpreview()
                validateCustomName(False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub spnAutoIncr_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnAutoIncr.EditValueChanged
        Try
            ' The counter change updates iflnmcntr and the preview but does not re-run
            ' validateCustomName.
            iflnmcntr = spnAutoIncr.EditValue
            settextpreview()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkSkipBlnkPg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSkipBlnkPg.CheckedChanged
        Try
            ' This acts only in edit mode. The blank-page spinner and both of its labels follow
            ' the checkbox.
            If blnedit Then
                If chkSkipBlnkPg.Checked Then
                    spnblnkpg.Enabled = True
                    lblskipblkpg.Enabled = True
                    lblpercent.Enabled = True
                Else
                    spnblnkpg.Enabled = False
                    lblskipblkpg.Enabled = False
                    lblpercent.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btnnew_Click(sender As Object, e As System.EventArgs) Handles btnnew.Click
        Try

            CopyFrom()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As System.EventArgs) Handles btnEdit.Click
        Try
            ' Taking scanid from the lookup marks this as an edit of an existing profile, so
            ' validations skips the new-name checks unless that value is "-1".
            scanid = lkpscansettings.EditValue
            btnSave.Enabled = True
            btnCancel.Enabled = True
            Enable_All()
            blnedit = True
            ' Edit, Delete, New and Close stay disabled until Save or Cancel, so the user cannot
            ' leave or switch profiles mid-edit.
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            btnnew.Enabled = False
            btnClose.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As System.EventArgs) Handles btnDelete.Click
        Try

            If XtraMessageBox.Show(Me, Message("A290"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                ' The row is deleted in the database first, then removed from the in-memory table.
                ' Quotes in the ID are doubled for the SQL literal.
                Dim query As String = "DELETE FROM SCAN_SETTING WHERE SCAN_SETTING_ID='" & Replace(CStr(lkpscansettings.EditValue), "'", "''") & "'"

                objDB.cmdExecuteNonQuery(query, Nothing, Nothing, Nothing, Nothing)
                Dim drow As DataRow = dtscanSetting.Rows.Find(lkpscansettings.EditValue)
                ' loc is the deleted row's index. After removal, the same index points to the next
                ' row.
                Dim loc As Integer = dtscanSetting.Rows.IndexOf(drow)

                ' If the deleted row was the last one, the selection wraps to the first. For
                ' example, with 4 rows, deleting index 3 gives 3 > 2, so loc is 0. Deleting index
                ' 1 leaves loc at 1, which is the former index 2. With 1 row, 0 > -1 also gives 0,
                ' but the table is then empty.
                If loc > dtscanSetting.Rows.Count - 2 Then
                    loc = 0
                End If
                dtscanSetting.Rows.Remove(drow)
                drLkpup = Nothing
                dtscanSetting.AcceptChanges()
                btnSave.Enabled = False
                btnCancel.Enabled = False
                ' Once no profiles remain, Edit and Delete are disabled, since there is nothing
                ' left to act on.
                If dtscanSetting.Rows.Count <> 0 Then
                    scanid = dtscanSetting.Rows(loc)(0)
                    lkpscansettings.EditValue = scanid

                Else
                    btnDelete.Enabled = False
                    btnEdit.Enabled = False

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmbfileformat_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbfileformat.SelectedIndexChanged
        Try
            ' The warning appears only after the form has finished loading, so loading a saved
            ' profile does not show it. The warning does not undo the user's choice. validations
            ' blocks the save later.
            If blnscansetting_loaded Then
                If cmbfileformat.SelectedIndex > 2 And chkfilesep.Checked = True Then
                    XtraMessageBox.Show(Message("A238"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbfileformat.Focus()
                End If
            End If
            ' Format index 0 forces scan mode 0 and locks it. Other formats unlock scan mode only
            ' in edit mode.
            If cmbfileformat.SelectedIndex = 0 Then
                cmbscanmode.SelectedIndex = 0
                cmbscanmode.Enabled = False
                lblscanmode.Enabled = False
            Else
                If blnedit Then
                    cmbscanmode.Enabled = True
                    lblscanmode.Enabled = True
                End If

            End If
            ' OCR is cleared for any format other than index 2, in line with the rule in
            ' validations.
            If cmbfileformat.SelectedIndex <> 2 Then
                chkOCR.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
End Class
End Namespace
