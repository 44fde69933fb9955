' Event handlers that keep a search dialog's controls consistent and pass its choices back to the
' main window (objMain). Search text and the flag, size and date options decide whether Search is
' enabled. Picking a property loads its comparison operators and its stored values from
' FILEPROFILE. Add opens frmAdvSearch on the shared dsProfProp dataset and shows the result in the
' criteria grid, and the grid's row count decides whether the condition chooser appears. On
' closing, the dialog restores the main toolbar buttons and makes sure a tab tagged "<Search>" is
' selected.
Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm


#Region "variable Declaration"

#End Region

    Private Sub frmSearch_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            ' Toolbar buttons are restored only when blnSearchThread is set. Save Search is then
            ' enabled only if blnSaveSearch is off and the selected tab already holds controls,
            ' such as shown results.
            If blnSearchThread = True Then
                objMain.tbtnSearch.Enabled = True
                If blnSaveSearch = True Then
                    objMain.tbtnSaveSearch.Enabled = False
                Else

                    If objMain.tcMain.SelectedTabPage.Controls.Count > 0 Then
                        objMain.tbtnSaveSearch.Enabled = True
                    Else
                        objMain.tbtnSaveSearch.Enabled = False
                    End If
                End If
            End If
            ' A new tab is added only when the selected tab is not already a search tab, so
            ' closing the dialog again reuses that tab.
            If objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.AddTabPage()
                ' The second-to-last page is selected after adding. With 5 pages this is index 3.
                objMain.tcMain.SelectedTabPageIndex = objMain.tcMain.TabPages.Count - 2
                objMain.tcMain.SelectedTabPage.Text = "Search"
                ' Name receives the page index converted to text, for example "3".
                objMain.tcMain.SelectedTabPage.Name = objMain.tcMain.SelectedTabPageIndex
                objMain.tcMain.SelectedTabPage.Tag = "<Search>"
                objMain.tcMain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
            End If

        Catch ex As Exception
            ' Every handler here logs its exception and shows it only when Show_Error is set, so
            ' the dialog stays open after an error.
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txtSearchText_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchText.EditValueChanged
        Try
            ' Search is enabled with any text, or without text when blnAdvSearch is set or the
            ' flag, size or date option is checked.
            If txtSearchText.Text <> "" Then
                cmdSearch.Enabled = True
                Exit Sub
            End If
            ' cbkFlag_CheckedChanged repeats this rule for enabling Search, so a change here must
            ' also be made there.
            If blnAdvSearch = True Or cbkFlag.Checked = True Or cbkSize.Checked = True Or cbkDate.Checked = True Then
                cmdSearch.Enabled = True
            Else
                cmdSearch.Enabled = False
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cbkversionnote_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkversionnote.CheckedChanged
        Try
            ' rdoVersion stays enabled while either the version-note box or the file-name box is
            ' checked. This is re-evaluated only when the version-note box changes.
            If cbkversionnote.Checked = True Then
                rdoVersion.Enabled = True
                Exit Sub
            End If
            If cbkFileName.Checked = True Then
                rdoVersion.Enabled = True
                Exit Sub
            Else
                rdoVersion.Enabled = False
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnDays_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles spnDays.KeyPress
        Try
            ' Swallowing the minus key stops a negative day count from being typed.
            If e.KeyChar = "-" Then
                e.Handled = True
            End If

        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnDays_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnDays.ValueChanged
        Try
            ' This catches negatives that arrive by other routes, such as pasting. Setting Value
            ' to 0 raises the event again, but that second pass finds 0 and stops.
            If spnDays.Value < 0 Then
                spnDays.Value = 0
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cmdProfile_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProfile.LostFocus
        Try
            ' When Search is disabled, focus skips ahead to Close instead of landing on a button
            ' that cannot be used.
            If Me.cmdSearch.Enabled = False Then
                cmdClose.Focus()
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cmdSearch_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.LostFocus
        Try
            ' In a simple search, leaving Search sends focus to Close.
            If blnAdvSearch = False Then
                cmdClose.Focus()
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnDays_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnDays.EditValueChanged
        Try
            If spnDays.Value < 0 Then
                spnDays.Value = 0
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub lkupProperty_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProperty.EditValueChanged
        Try
            Dim intI As Integer
            Dim dsPropVal As DataSet

            ' A key with no matching data row leaves the criteria and value lists unchanged.
            If lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue) Is Nothing Then
                Exit Sub
            Else
                Dim drvItem As DataRowView = lkupProperty.Properties.GetDataSourceRowByKeyValue(lkupProperty.EditValue)
                ' Column 0 of the lookup row holds the property id and column 3 its data type.
                ' Both are kept in fields for later use.
                strpropID = drvItem(0).ToString
                strDataType = drvItem(3).ToString

                'cmbCriteria
                cmbCriteria.Properties.Items.Clear()
                ' Date and "Numberci" properties get comparison operators, and Static and Text
                ' properties get only "Is". Any other type leaves the operator list empty.
                If strDataType = "Date" Or strDataType = "Numberci" Then
                    cmbCriteria.Properties.Items.Add("=")
                    cmbCriteria.Properties.Items.Add(">")
                    cmbCriteria.Properties.Items.Add("<")
                    cmbCriteria.Properties.Items.Add("<>")
                ElseIf strDataType = "Static" Or strDataType = "Text" Then
                    cmbCriteria.Properties.Items.Add("Is")
                End If

                'cmbProptyVal
                dsPropVal = New DataSet
                ' Single quotes in the id are doubled so it fits inside the SQL literal. For
                ' example, O'B becomes O''B.
                dsPropVal = objDB.cmdDataset("Select distinct(PropertyValue) from FILEPROFILE WHERE PROPERTYID ='" & strpropID.Trim.Replace("'", "''") & "'")
                cmbProptyVal.Properties.Items.Clear()

                ' Each distinct stored value becomes a choice in the value combo.
                For intI = 0 To dsPropVal.Tables(0).Rows.Count - 1
                    cmbProptyVal.Properties.Items.Add(dsPropVal.Tables(0).Rows(intI).Item(0))
                Next

            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            'condition to add Or and Not condition

            Dim frmAdvSearchProp As frmAdvSearch
            ' When the condition chooser is visible, the selected condition text is passed to the
            ' dialog. When the chooser is hidden, an empty condition is passed, so the first
            ' criterion carries none.
            If rdoAdvCond.Visible = True And rdoAdvCond.Properties.Items(rdoAdvCond.SelectedIndex).ToString <> "" Then
                frmAdvSearchProp = New frmAdvSearch(dsProfProp, rdoAdvCond.Properties.Items(rdoAdvCond.SelectedIndex).ToString)
            ElseIf rdoAdvCond.Visible = True And rdoAdvCond.Properties.Items(rdoAdvCond.SelectedIndex).ToString = "" Then
            Else
                frmAdvSearchProp = New frmAdvSearch(dsProfProp, "")
            End If

            frmAdvSearchProp.ShowDialog()
            ' dsProfProp is a reference-type DataSet shared with the dialog. Whatever the dialog
            ' wrote into it appears in the grid once OK is chosen.
            If frmAdvSearchProp.DialogResult = DialogResult.OK And dsProfProp.Tables.Count > 0 Then

                gdProfileSearch.DataSource = dsProfProp.Tables(0)
                ' Columns 1 and 3 are hidden from the user.
                gvProfileSearch.Columns(1).Visible = False
                gvProfileSearch.Columns(3).Visible = False
                Exit Sub
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub lkupProfile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.GotFocus
        Try
            ' The lookup columns are cleared and rebuilt by GetProfile each time the control gains
            ' focus.
            lkupProfile.Properties.Columns.Clear()
            GetProfile()
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub gvProfileSearch_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvProfileSearch.RowCountChanged
        Try
            ' The condition chooser appears only when at least one criterion exists, because a
            ' condition joins a new criterion to the existing ones.
            If gvProfileSearch.RowCount > 0 Then
                lblCondition.Visible = True
                rdoAdvCond.Visible = True
            Else
                lblCondition.Visible = False
                rdoAdvCond.Visible = False
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmbRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRemove.Click
        Try
            ' Removing the first row promotes the next row to first, so its Condition is blanked.
            ' For example, rows [A, OR B] become [B] with no condition.
            If gvProfileSearch.FocusedRowHandle = 0 Then
                gvProfileSearch.DeleteRow(gvProfileSearch.FocusedRowHandle)
                gvProfileSearch.SetRowCellValue(0, "Condition", "")

            Else
                gvProfileSearch.DeleteRow(gvProfileSearch.FocusedRowHandle)
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub cbkFlag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkFlag.CheckedChanged
        Try
            ' A checked flag alone is enough to allow a search.
            If cbkFlag.Checked = True Then
                imgCmbFlag.Enabled = True
                cmdSearch.Enabled = True
            Else
                imgCmbFlag.Enabled = False
                ' After the flag is unchecked, Search stays enabled if the trimmed text is
                ' non-blank or the size or date box is checked.
                If txtSearchText.Text.Trim <> "" Or cbkSize.Checked = True Or cbkDate.Checked = True Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            End If
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub imgCmbFlag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCmbFlag.SelectedIndexChanged
        Try
            ' The chosen flag's text is stored in strFlagName for use by the search.
            strFlagName = imgCmbFlag.SelectedItem.ToString
        Catch ex As Exception
            MainModule.WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
