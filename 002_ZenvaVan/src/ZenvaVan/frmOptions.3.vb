' Moves checkout and checkin option values between the form's controls and a settings store
' reached through getXml and editXml, and fills and maintains two DevExpress grids of profiles and
' properties from the database. CheckoutOptionDisp loads the stored values into the controls and
' records the loaded checkout path in strCheckoutPathChange. UpdateCheckoutCheckin later compares
' the text box against that recorded path to decide whether to copy to a new folder and remove the
' old one, so it relies on that baseline being set first. The profile and property loaders bind
' query results and set up columns and button states, while the add, edit and delete handlers open
' dialog forms or run a stored procedure and then requery or adjust the grid. Each method catches
' any exception, passes it to WriteLog, and shows it only when show_error is set.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Writes each checkout and checkin control to the store as the string "True" or "False",
    ''' always passing False as the third editXml argument, and relocates the checkout folder when
    ''' the path box differs from the recorded baseline.
    ''' </summary>
    Private Sub UpdateCheckoutCheckin()
        Try
            If chkOpenFile.Checked = True Then
                editXml("checkoutfileopen", "True", False)
            Else
                editXml("checkoutfileopen", "False", False)
            End If
            ' Only index 0 counts as "True"; index 1, or -1 with nothing selected, stores "False".
            ' CheckoutOptionDisp reverses this, mapping "True" to 0 and any other value to 1.
            If rbtnOpen.SelectedIndex = 0 Then
                editXml("DefaultApplication", "True", False)
            Else
                editXml("DefaultApplication", "False", False)
            End If
            If chkInclFlder.Checked = True Then
                editXml("SubFolderFileCheckout", "True", False)
            Else
                editXml("SubFolderFileCheckout", "False", False)
            End If
            If chkShowDlg.Checked = True Then
                editXml("ShowCheckoutForm", "True", False)
            Else
                editXml("ShowCheckoutForm", "False", False)
            End If
            ' This setting has three states: "" when the checkbox is off, "False" for option 0 and
            ' "True" for option 1. If the checkbox is on but rdoOption has no selection (-1),
            ' nothing is written and the earlier value stays.
            If chkDblClickCheckout.Checked = True Then
                If rdoOption.SelectedIndex = 1 Then
                    editXml("ondblclickcheckoutfile", "True", False)
                ElseIf rdoOption.SelectedIndex = 0 Then
                    editXml("ondblclickcheckoutfile", "False", False)

                End If
            Else
                editXml("ondblclickcheckoutfile", "", False)
            End If
            ' An empty baseline means nothing was loaded, so no folder is moved: a non-blank box
            ' is saved as it is and becomes the baseline. For example, baseline "" and box
            ' "D:\Work" stores CheckoutPath "D:\Work" and sets the baseline to "D:\Work".
            ' strCheckoutFilePath is not changed on this branch.
            If strCheckoutPathChange.Trim() = "" Then
                If txtChkFld.Text.Trim() <> "" Then
                    editXml("CheckoutPath", txtChkFld.Text, False)
                End If
                strCheckoutPathChange = txtChkFld.Text.Trim()
            ElseIf strCheckoutPathChange.Trim <> txtChkFld.Text.Trim Then
                If strCheckoutPathChange.Trim <> txtChkFld.Text.Trim Then
                    ' InStr returns 0 only when the old path does not occur in the new text. With
                    ' old "C:\Out" and new "C:\Out\Sub", InStr gives 1, so the code shows message
                    ' A172 instead of copying a folder into itself.
                    If InStr(txtChkFld.Text, strCheckoutPathChange.Trim) = 0 Then
                        ' When the target folder already exists, the old folder's contents are
                        ' copied into it only if the old folder is still on disk. The new path is
                        ' saved either way.
                        If IO.Directory.Exists(txtChkFld.Text.Trim) Then
                            If IO.Directory.Exists(strCheckoutPathChange.Trim) Then
                                copyDirectory(strCheckoutPathChange.Trim, txtChkFld.Text.Trim)
                            End If

                            editXml("CheckoutPath", txtChkFld.Text, False)
                            ' The shared checkout path variable is kept equal to the trimmed value
                            ' just stored, so later code in the session uses the new folder.
                            strCheckoutFilePath = txtChkFld.Text.Trim()
                        Else
                            If Not IO.Directory.Exists(txtChkFld.Text.ToString) Then

                                ' A missing target folder is created before the copy so that
                                ' copyDirectory has a destination.
                                IO.Directory.CreateDirectory(txtChkFld.Text.ToString)

                                If IO.Directory.Exists(strCheckoutPathChange.Trim) Then
                                    copyDirectory(strCheckoutPathChange.Trim, txtChkFld.Text.ToString)
                                End If


                                editXml("CheckoutPath", txtChkFld.Text, False)
                                strCheckoutFilePath = txtChkFld.Text.Trim()

                            End If

                        End If


                        ' The old folder is removed only after its contents went to the new
                        ' location, and only if it still exists. A trailing separator of the stored
                        ' path is dropped before the call; for example, "C:\Out\" is passed as
                        ' "C:\Out".
                        If IO.Directory.Exists(strCheckoutPathChange.Trim) Then
                            DeleteFolderRep(strCheckoutPathChange.Trim.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar))
                        End If
                        ' Making the new path the baseline stops a second save in the same session
                        ' from moving the folder again.
                        strCheckoutPathChange = txtChkFld.Text.Trim()
                    Else
                        ' Nothing is written on this branch and the baseline is left as it was, so
                        ' the next save makes the same comparison again.
                        XtraMessageBox.Show(Message("A172"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
            ' The checkin settings below are saved whatever happened with the checkout path.
            If chkCheckinSub.Checked = True Then
                editXml("SubFolderFileCheckin", "True", False)
            Else
                editXml("SubFolderFileCheckin", "False", False)
            End If

            If chkNewVer.Checked = True Then
                editXml("NewVersion", "True", False)
            Else
                editXml("NewVersion", "False", False)
            End If
            If chkDelFilesChkFold.Checked = True Then
                editXml("DelCheckinFile", "True", False)
            Else
                editXml("DelCheckinFile", "False", False)
            End If
            If chkKeepFilesChkOut.Checked = True Then
                editXml("KeepCheckout", "True", False)
            Else
                editXml("KeepCheckout", "False", False)
            End If
            If chkpdfeditor.Checked = True Then
                editXml("useDVPDFeditor", "True", False)
            Else
                editXml("useDVPDFeditor", "False", False)
            End If
            ' The in-memory flag is set to match the value just stored, so code that reads
            ' useDVPDFeditor sees the change without rereading the store.
            useDVPDFeditor = chkpdfeditor.Checked

        Catch ex As Exception
            ' An exception partway through leaves the settings written before it in the store and
            ' skips the rest.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Does the reverse of UpdateCheckoutCheckin, turning the stored strings into control states.
    ''' CBool accepts "True" and "False", but an empty or other string throws InvalidCastException,
    ''' which jumps to the catch and leaves the remaining controls unloaded.
    ''' </summary>
    Private Sub CheckoutOptionDisp()
        Try

            chkOpenFile.Checked = CBool(getXml("checkoutfileopen"))

            chkInclFlder.Checked = CBool(getXml("SubFolderFileCheckout"))

            chkShowDlg.Checked = CBool(getXml("ShowCheckoutForm"))
            chkpdfeditor.Checked = CBool(getXml("useDVPDFeditor"))
            ' Any non-empty value ticks the checkbox. Only the exact string "False" selects option
            ' 0, and every other non-empty value selects option 1.
            If getXml("ondblclickcheckoutfile") <> "" Then
                chkDblClickCheckout.Checked = True
                If getXml("ondblclickcheckoutfile") = "False" Then
                    rdoOption.SelectedIndex = 0
                Else
                    rdoOption.SelectedIndex = 1
                End If

            Else
                chkDblClickCheckout.Checked = False
                ' Index -1 clears the radio group so that no double-click option is shown while
                ' the checkbox is off.
                rdoOption.SelectedIndex = -1
            End If


            txtChkFld.Text = getXml("CheckoutPath")
            ' The baseline holds the raw, untrimmed text. UpdateCheckoutCheckin trims both sides
            ' before comparing.
            strCheckoutPathChange = txtChkFld.Text

            If getXml("DefaultApplication") = "True" Then
                rbtnOpen.SelectedIndex = 0
            Else
                rbtnOpen.SelectedIndex = 1
            End If

            ' Any value of strDefView other than "GridView" selects index 0. UpdateCheckoutCheckin
            ' does not write this view choice back.
            If strDefView = "GridView" Then rdoView.SelectedIndex = 1 Else rdoView.SelectedIndex = 0

            chkCheckinSub.Checked = CBool(getXml("SubFolderFileCheckin"))

            chkNewVer.Checked = CBool(getXml("NewVersion"))

            chkDelFilesChkFold.Checked = CBool(getXml("DelCheckinFile"))

            chkKeepFilesChkOut.Checked = CBool(getXml("KeepCheckout"))
            ' This routine only disables the open-with choice when opening after checkout is off;
            ' it never enables it.
            If chkOpenFile.Checked = False Then
                rbtnOpen.Enabled = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new DataSet on each call and binds the PROFILE table. Columns are looked up by the
    ''' selected field names, so renaming a field in the query breaks these lookups.
    ''' </summary>
    Private Sub Load_ProfileData()
        Try
            dsProfile = New DataSet
            objDB.cmdDataset("Select PROFILEID,PROFILENAME,PROFILEDESC from PROFILE", dsProfile, "PROFILE")
            gdProfile.DataSource = dsProfile.Tables("PROFILE")
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False

            ' VisibleIndex -1 hides the ID column but keeps it in the view, where the handlers
            ' read it as Columns(0).
            gvProfile.Columns("PROFILEID").VisibleIndex = -1
            gvProfile.Columns("PROFILENAME").Caption = "Name"

            gvProfile.Columns("PROFILEDESC").Caption = "Description"

            gvProfile.Columns("PROFILENAME").Width = 125

            gvProfile.Columns("PROFILENAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            gvProfile.Columns("PROFILEDESC").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProfile.OptionsSelection.MultiSelect = False
            gvProfile.Columns("PROFILENAME").OptionsColumn.AllowMove = False
            gvProfile.Columns("PROFILEDESC").OptionsColumn.AllowMove = False
            gvProfile.Columns("PROFILENAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("PROFILEDESC").OptionsColumn.AllowEdit = False
            cmdAddProf.Focus()

            ' Sets the buttons from the row count, but the selection check below runs afterwards
            ' and decides the final state. For example, 3 rows with no selected row first enables
            ' the buttons and then disables them.
            If gvProfile.RowCount > 0 Then
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True


            Else
                cmdEditProf.Enabled = False
                cmdDeleteProf.Enabled = False
            End If

            If gvProfile.SelectedRowsCount > 0 Then

                gvProfile.MoveFirst()
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True

            Else
                cmdEditProf.Enabled = False
                cmdDeleteProf.Enabled = False

            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads PROPERTIES into its grid in the same way as the profiles, with narrow fixed widths for
    ''' the type (30) and name (50) columns.
    ''' </summary>
    Private Sub Load_PropertyData()
        Try
            dsProperty = New DataSet
            objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE from PROPERTIES", dsProperty, "PROPERTIES")
            gdProperty.DataSource = dsProperty.Tables("PROPERTIES")

            gvProperty.Columns("PROPERTYID").VisibleIndex = -1
            gvProperty.Columns("PROPERTYNAME").Caption = "Name"

            gvProperty.Columns("PROPERTYDESC").Caption = "Description"
            gvProperty.Columns("DATATYPE").Caption = "Type"

            gvProperty.Columns("DATATYPE").Width = 30
            gvProperty.Columns("PROPERTYNAME").Width = 50
            gvProperty.OptionsSelection.EnableAppearanceFocusedCell = False
            gvProperty.OptionsSelection.MultiSelect = False

            gvProperty.Columns("PROPERTYNAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            gvProperty.Columns("PROPERTYDESC").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProperty.Columns("DATATYPE").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProperty.Columns("PROPERTYNAME").OptionsColumn.AllowMove = False
            gvProperty.Columns("PROPERTYDESC").OptionsColumn.AllowMove = False
            gvProperty.Columns("DATATYPE").OptionsColumn.AllowMove = False


            If gvProperty.RowCount > 0 Then
                cmdEditProp.Enabled = True
                cmdDelProp.Enabled = True
            Else
                cmdEditProp.Enabled = False
                cmdDelProp.Enabled = False


            End If
            ' As with the profile grid, this selection check overrides the row-count result just
            ' above.
            If gvProperty.SelectedRowsCount > 0 Then
                gvProperty.MoveFirst()
                cmdEditProp.Enabled = True
                cmdDelProp.Enabled = True


            Else
                cmdEditProp.Enabled = False
                cmdDelProp.Enabled = False

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it and returns Cancel to the caller of
    ''' ShowDialog.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the create dialog modally and disposes it once it closes, then requeries and rebinds
    ''' whether the user saved or cancelled. The query names no table, so the first table of the
    ''' result is bound.
    ''' </summary>
    Private Sub cmdAddProf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddProf.Click
        Try
            frmobjProfile = New frmAddProfile
            frmobjProfile.Text = strDVTitleClient & " - Create Profile"
            frmobjProfile.ShowDialog()
            frmobjProfile.Dispose()
            dsProfile = New DataSet
            dsProfile = objDB.cmdDataset("Select PROFILEID,PROFILENAME, PROFILEDESC from PROFILE")
            gdProfile.DataSource = dsProfile.Tables(0)
            gvProfile.RefreshData()
            gdProfile.Focus()
            gvProfile.MoveFirst()
            ' The buttons are only enabled here, never disabled, so an empty result leaves them in
            ' their earlier state.
            If gvProfile.SelectedRowsCount > 0 Then
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the create-index dialog modally, disposes it, then requeries the properties and
    ''' rebinds them to the grid.
    ''' </summary>
    Private Sub cmdAddProp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddProp.Click
        Try
            frmobjProperty = New frmAddProperties
            frmobjProperty.Text = strDVTitleClient & " - Create Index"
            frmobjProperty.ShowDialog()
            frmobjProperty.Dispose()
            dsProperty = New DataSet
            dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE from PROPERTIES")
            gdProperty.DataSource = dsProperty.Tables(0)
            gvProfile.RefreshData()
            gdProperty.Focus()


            If gvProperty.SelectedRowsCount > 0 Then
                cmdEditProp.Enabled = True
                cmdDelProp.Enabled = True

            End If
            gvProperty.MoveFirst()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the focused row handle before the dialog and passes 1 with the profile ID (first
    ''' column) to the edit form. After the requery and the sort by name, SelectRow picks whichever
    ''' row now sits at that position.
    ''' </summary>
    Private Sub cmdEditProf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditProf.Click
        Try

            If gvProfile.SelectedRowsCount > 0 Then
                intRowhandle = gvProfile.FocusedRowHandle
                frmobjProfile = New frmAddProfile(1, gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(0)))
                frmobjProfile.Text = strDVTitleClient & " - Edit Profile"
                frmobjProfile.ShowDialog()
                frmobjProfile.Dispose()
                dsProfile = New DataSet
                dsProfile = objDB.cmdDataset("Select PROFILEID,PROFILENAME,PROFILEDESC from PROFILE")
                gdProfile.DataSource = dsProfile.Tables(0)
                gvProfile.RefreshData()
                gvProfile.SelectRow(intRowhandle)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses the profile whose ID is "PF0001", then counts how often the profile is referenced in
    ''' FOLDERSTRUCTURE, CONTAINER and PROFILETEMPLATE to choose which confirmation to show. Both
    ''' confirmed paths run DELPROFNEW and remove the grid row locally instead of requerying.
    ''' </summary>
    Private Sub cmdDeleteProf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDeleteProf.Click
        Try

            If gvProfile.SelectedRowsCount > 0 Then
                strProfID = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(0))
                If strProfID = "PF0001" Then
                    XtraMessageBox.Show("Cannot Delete " & gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(1)) & " Profile", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                Dim intFlCount As Integer
                Dim intfdrcount As Integer
                Dim intCount As Integer
                ' Single quotes are doubled before the ID is put into the SQL text, so O'Brien
                ' becomes O''Brien and the literal stays closed.
                Dim strSafeProfID As String = Replace(strProfID, "'", "''")
                intFlCount = objDB.cmdExecuteScalar("Select count(PROFID) from FOLDERSTRUCTURE where PROFID='" & strSafeProfID & "'", False)
                intfdrcount = objDB.cmdExecuteScalar("Select count(PROFID) from CONTAINER where PROFID='" & strSafeProfID & "'", False)
                intCount = objDB.cmdExecuteScalar("Select count(PROFTEMPID) from PROFILETEMPLATE where PROFILEID='" & strSafeProfID & "'", False)
                'Profile assigned to existing folder/file or used as template profile
                If intFlCount = 0 And intfdrcount = 0 And intCount = 0 Then
                    ' With no references, a plain confirmation is shown whose default button is No
                    ' (Button2). Any nonzero count goes to the A15 prompt instead.
                    If XtraMessageBox.Show(Message("A14") & " Profile?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Dim arrparam As New ArrayList
                        Dim arrParamValues As ArrayList
                        arrparam.Add("FLCNT")
                        arrparam.Add("FDRCNT")
                        arrparam.Add("PRFID")
                        arrParamValues = New ArrayList
                        ' The stored procedure pairs these values with the names in arrparam by
                        ' position.
                        arrParamValues.Add(intfdrcount)
                        arrParamValues.Add(intFlCount)
                        arrParamValues.Add(strProfID)

                        objDB.storeProcedureNonQuery("DELPROFNEW", arrparam, arrParamValues)
                        ' Only the grid's bound data loses the row. If any rows remain, the first
                        ' one is selected.
                        gvProfile.DeleteRow(gvProfile.FocusedRowHandle)
                        If gvProfile.RowCount > 0 Then
                            gvProfile.SelectRow(0)

                        End If
                    End If

                Else
                    If XtraMessageBox.Show(Message("A15"), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        Dim arrparam As New ArrayList
                        Dim arrParamValues As ArrayList
                        arrparam.Add("FLCNT")
                        arrparam.Add("FDRCNT")
                        arrparam.Add("PRFID")
                        arrParamValues = New ArrayList
                        arrParamValues.Add(intfdrcount)
                        arrParamValues.Add(intFlCount)
                        arrParamValues.Add(strProfID)

                        objDB.storeProcedureNonQuery("DELPROFNEW", arrparam, arrParamValues)
                        gvProfile.DeleteRow(gvProfile.FocusedRowHandle)
                        If gvProfile.RowCount > 0 Then
                            gvProfile.SelectRow(0)

                        End If
                    End If

                End If
            End If
            ' Runs after every outcome, including a refusal or a cancel, so the buttons always
            ' match the number of remaining rows.
            If gvProfile.RowCount > 0 Then
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True


            Else
                cmdEditProf.Enabled = False
                cmdDeleteProf.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses a local form instance, unlike the shared one used for adding. After the requery it
    ''' restores position by setting FocusedRowHandle to the saved handle, which points to whatever
    ''' row now holds that position.
    ''' </summary>
    Private Sub cmdEditProp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditProp.Click
        Try
            If gvProperty.SelectedRowsCount > 0 Then
                intRowhandle = gvProperty.FocusedRowHandle
                Dim frmEditProp As New frmAddProperties(1, gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(0)))
                frmEditProp.Text = strDVTitleClient & " - Edit Index"
                frmEditProp.ShowDialog()
                frmEditProp.Dispose()
                dsProperty = New DataSet
                dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE from PROPERTIES")
                gdProperty.DataSource = dsProperty.Tables(0)
                gvProfile.RefreshData()
                gdProperty.Focus()

                gvProperty.FocusedRowHandle = intRowhandle

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
