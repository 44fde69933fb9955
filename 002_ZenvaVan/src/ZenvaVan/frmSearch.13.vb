' Runs searches from this dialog and passes their settings to the main window. The free-text
' handler checks the query and prepares a tab tagged "<Search>" in objMain. It then hides the
' dialog, builds a fresh grid table in dtSearchTab, and can preload the profile and property
' lookups. Next it runs the search and records the checked options in shared flags before closing.
' The other handlers toggle the profile-search controls and keep the property-value lookup's
' DataTable in step with typed or MRU-chosen values. They also save or update a saved search and
' map Enter and Escape to search and close. QuoteLiteral escapes each value before it is placed
' inside a quoted filter or SQL literal.
Option Explicit On
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm
    Private Delegate Sub Display()

    Public Sub btnFreeTextSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFreeTextSearch.Click
        Try
            objMain.Enabled = True
            blnthumbnail = False
            ' Copies the trimmed free text into the advanced search box, so both fields hold the
            ' same query.
            txtSearchText.Text = txtFreeTextSearch.Text.Trim
            ' This check runs before the search tab is prepared. A rejected query exits
            ' with the dialog still open for editing.
            If Checkstring(txtFreeTextSearch.Text.Trim, "!&|^:'{}[]()-+") Then
                XtraMessageBox.Show(objMain, Message("A140") + "' + - & | ! () {} [] ^ ~ ? : ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            ' A tab already tagged "<Search>" is reused after its controls are cleared. Any other
            ' tab causes a new page to be added and the second-to-last page to be selected. For
            ' example, with five pages after AddTabPage, index 3 is selected, and its Name becomes
            ' "3" by implicit conversion.
            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                objMain.tcmain.SelectedTabPage.Controls.Clear()
            ElseIf objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.AddTabPage()
                objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                objMain.tcmain.SelectedTabPage.Text = "Search"
                objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex
                objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                objMain.tcmain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
            End If
            objMain.Select()
            objMain.Activate()
            ' The dialog is hidden rather than closed here, so its checkboxes and lookups can
            ' still be read further down; Me.Close runs only at the end.
            Me.Visible = False
            ' Each search gets a new clsGrid, and dtSearchTab holds its GridTable, which
            ' FillSearch populates later.
            myClsGrid = New clsGrid
            dtSearchTab = myClsGrid.GridTable

            MainModule.SetMainForm()
            objMain.SetRightPanel()

            blnSearchThread = False

            ' Stores the image panel's visibility in blnImgShow before hiding it, so the earlier
            ' state stays available elsewhere.
            blnImgShow = objMain.grpImage.Visible
            objMain.grpImage.Visible = False
            'Open command box if it was closed
            objMain.pnlsearchBottom.Visible = True
            objMain.pnlSpiltSearchBottom.Visible = True
            objMain.grpAfterSearch.Visible = False
            objMain.grpSearch.Visible = True
            objMain.picSearch.SizeMode = PictureBoxSizeMode.CenterImage
            ' Lets the panel changes above repaint before the search work starts on this thread.
            Application.DoEvents()
            objMain.tbtnExplorer.Enabled = False
            objMain.trvSearch.Enabled = False
            If chkProfile.Checked Then
                ' Lookups are primed only when profile search is checked and either data source is
                ' still Nothing. The lines below read both data sources after GetProfile and would
                ' throw if either were still Nothing.
                If lkupProfile.Properties.DataSource Is Nothing Or lkupProperty.Properties.DataSource Is Nothing Then
                    GetProfile()
                    Dim pro As DataTable
                    Dim pty As DataTable
                    pro = lkupProfile.Properties.DataSource
                    Dim arrprofile() As System.Data.DataRow
                    ' Looks for a profile whose ID equals the free text exactly. A query such as
                    ' O'Hara becomes PROFILEID='O''Hara'. With no match, the lookup is set to
                    ' "-99" instead of the text.
                    arrprofile = pro.Select("PROFILEID='" & QuoteLiteral(txtFreeTextSearch.Text.Trim) & "'", "PROFILEID DESC")
                    If arrprofile.Count < 1 Then
                        lkupProfile.EditValue = "-99"
                    Else
                        lkupProfile.EditValue = txtFreeTextSearch.Text.Trim
                    End If


                    pty = lkupProperty.Properties.DataSource
                    Dim arrproperty() As System.Data.DataRow
                    arrproperty = pty.Select("PROPERTYID='" & QuoteLiteral(txtFreeTextSearch.Text.Trim) & "'", "PROPERTYID DESC")
                    If arrproperty.Count < 1 Then
                        lkupProperty.EditValue = "-99"
                    Else
                        lkupProperty.EditValue = txtFreeTextSearch.Text.Trim
                    End If

                    ' Resets the criteria to its first entry and appends the free text as a row
                    ' whose P1 and P2 both hold it, so the property-value lookup can display and
                    ' select it.
                    cmbCriteria.SelectedIndex = 0
                    Dim propval As DataTable
                    propval = lkpPropval.Properties.DataSource
                    Dim prvrow As DataRow
                    prvrow = propval.NewRow
                    prvrow("P1") = txtFreeTextSearch.Text.Trim
                    prvrow("P2") = txtFreeTextSearch.Text.Trim
                    propval.Rows.Add(prvrow)
                    lkpPropval.EditValue = txtFreeTextSearch.Text.Trim
                End If

            End If

            ' For example, three selected rows in the active view give "3 Objects Selected".
            objMain.BarStaticLeftPane.Caption = CStr(objMain.gvActiveView.SelectedRowsCount) + " Objects Selected"
            SearchMenuDisable()
            blnthumbnail = False
            ' Order matters: the table is filled first, the database search runs next, and only
            ' then is the view sorted by Tag and then Name ascending.
            myClsGrid.FillSearch(dtSearchTab)
            SearchFromDBforFreeSearch()
            dtSearchTab.DefaultView.Sort = "Tag,Name asc"
            MainModule.SetMainForm()
            Cursor.Current = Cursors.AppStarting
            blnSaveSearchEnable = True
            ' These flags copy the three checkbox states into shared variables after the search
            ' has run.
            If chkTextField.Checked = True Then
                blnsrchtxt = True
            Else
                blnsrchtxt = False
            End If

            If chkProfile.Checked = True Then
                blnsrchprof = True
            Else
                blnsrchprof = False
            End If

            If chkContent.Checked = True Then
                blnsrchcntn = True
            Else
                blnsrchcntn = False
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Me.Close()
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Checking enables every profile-search control and swaps the visible editor from lkpPropval
    ''' to MruEditPropVal. Unchecking disables them and shows lkpPropval again, disabled, so only
    ''' one of the two value editors is visible at a time.
    ''' </summary>
    Private Sub chkProfileSearch_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkProfileSearch.CheckedChanged
        Try
            If chkProfileSearch.Checked = True Then
                LabelControl1.Enabled = True
                LabelControl2.Enabled = True
                cmbCriteria.Enabled = True
                lkpPropval.Enabled = True
                lkupProperty.Enabled = True
                Label5.Enabled = True
                lkupProfile.Enabled = True
                Label6.Enabled = True
                Label7.Enabled = True
                MruEditPropVal.Enabled = True

                lkpPropval.Visible = False
                MruEditPropVal.Visible = True

            Else
                LabelControl1.Enabled = False
                LabelControl2.Enabled = False
                cmbCriteria.Enabled = False
                lkpPropval.Enabled = False
                lkupProperty.Enabled = False
                Label5.Enabled = False
                lkupProfile.Enabled = False
                Label6.Enabled = False
                Label7.Enabled = False
                MruEditPropVal.Enabled = False
                MruEditPropVal.Visible = False
                lkpPropval.Visible = True

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Any value chosen or entered in the property-value lookup makes the search button available.
    ''' </summary>
    Private Sub lkpPropval_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkpPropval.EditValueChanged
        Try
            cmdSearch.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkpPropval_ProcessNewValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles lkpPropval.ProcessNewValue
        Try
            ' Blank or whitespace-only input is marked handled without adding a row, so the editor
            ' neither adds it nor raises an error.
            If e.DisplayValue.trim = String.Empty Then
                e.Handled = True
                Exit Sub
            End If
            Dim propval As DataTable
            propval = lkpPropval.Properties.DataSource
            Dim prvrow As DataRow
            Dim proptype As String
            If propval.Rows.Count = 0 Then
                proptype = "1"
            Else
                proptype = "11111"
            End If
            ' The typed text fills the first two columns of a new row. AcceptChanges marks the row
            ' Unchanged, and setting EditValue then selects it; e.Handled tells the editor the new
            ' value was accepted.
            prvrow = propval.NewRow
            prvrow(0) = e.DisplayValue
            prvrow(1) = e.DisplayValue

            propval.Rows.Add(prvrow)
            propval.AcceptChanges()
            lkpPropval.EditValue = e.DisplayValue
            e.Handled = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Serves both save buttons, and FillSaveSearch always runs first. Only two flag combinations
    ''' do anything more: editing (blnedit without blnrefine) or refining (blnrefine without
    ''' blnedit).
    ''' </summary>
    Private Sub btnAdvSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdvSave.Click, btnSimSave.Click
        Try
            FillSaveSearch()
            Dim objSaveSearch As frmSaveSearch
            Dim ds As DataSet


        If blnrefine = False And blnedit = True Then
            objSaveSearch = New frmSaveSearch(False, True)
            ' In edit mode the existing SAVESEARCH row for strSaveSearchNo supplies the name and
            ' security. SECURITY "0" selects the first option, and any other value selects the
            ' second.
            ds = objDB.cmdDataset("select * from SAVESEARCH where SSNO ='" & QuoteLiteral(CStr(strSaveSearchNo)) & "'")
            If ds.Tables(0).Rows.Count > 0 Then
                objSaveSearch.tbxSavesearch.Text = ds.Tables(0).Rows(0).Item("SSNAME").ToString
                If ds.Tables(0).Rows(0).Item("SECURITY") = "0" Then
                    objSaveSearch.rdgSecurity.SelectedIndex = 0
                Else
                    objSaveSearch.rdgSecurity.SelectedIndex = 1
                End If

            Else
                ' If no row matches the saved-search number, nothing is saved and the dialog
                ' closes.
                objSaveSearch.Dispose()
                Me.Close()
                Exit Sub
            End If
            ' Saves under the name loaded from the database without showing the save dialog, then
            ' confirms with message A292.
            objSaveSearch.SaveSearch(objSaveSearch.tbxSavesearch.Text.Trim)
            objSaveSearch.Dispose()
            XtraMessageBox.Show(Message("A292"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        ElseIf blnrefine = True And blnedit = False Then
            objSaveSearch = New frmSaveSearch(False, False)
            ' In refine mode the user names the search in the dialog, and confirmation appears
            ' only when it returns OK.
            If objSaveSearch.ShowDialog() = DialogResult.OK Then
                XtraMessageBox.Show(Message("A292"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
            objSaveSearch.Dispose()
        End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtSearchText_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSearchText.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter runs the same path as the search button, passing the KeyEventArgs through
                ' as the EventArgs argument.
                cmdSearch_Click(sender, e)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub txtFreeTextSearch_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFreeTextSearch.KeyUp
        Try
            ' Escape is handled on KeyUp, so the dialog closes once the key is released.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Nothing becomes an empty string, and each single quote is doubled, so O'Hara turns into
    ''' O''Hara and stays inside the surrounding quoted literal.
    ''' </summary>
    Private Shared Function QuoteLiteral(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function

    Private Sub MruEditPropVal_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MruEditPropVal.EditValueChanged
        Try
            Dim propval As DataTable
            ' TryCast yields Nothing when the data source is not a DataTable, and in that case the
            ' handler does nothing.
            propval = TryCast(lkpPropval.Properties.DataSource, DataTable)

            If propval IsNot Nothing Then
                Dim prvrow As DataRow
                prvrow = propval.NewRow
                ' Unlike ProcessNewValue, there is no blank check here, so an empty value adds an
                ' empty row. A Nothing EditValue throws at ToString and is caught and logged
                ' below.
                prvrow(0) = MruEditPropVal.EditValue.ToString.Trim
                prvrow(1) = MruEditPropVal.EditValue.ToString.Trim
                propval.Rows.Add(prvrow)
                propval.AcceptChanges()
                lkpPropval.EditValue = MruEditPropVal.EditValue.ToString.Trim
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
