' Keeps the checkout and check-in settings in step with the settings file, and maintains the
' profile and property lists shown in two grids. CheckoutOptionDisp fills the controls through
' getXml and records the loaded checkout path in strCheckoutPathChange. UpdateCheckoutCheckin
' later writes every option back through editXml and compares the text box against that recorded
' path to decide whether folder contents must be moved. The grids are loaded by query. The add and
' edit buttons open a modal dialog, then query the database again and rebind the grid. Profile
' deletion runs a stored procedure and removes the grid row locally.
Imports System.IO
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.Data
Namespace DranoLia
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Writes every checkout and check-in option to the settings file as "True" or "False". If the
    ''' checkout folder changed, its contents are copied to the new "ZenvaVan" folder and the
    ''' old folder is removed. Errors are logged and shown only when Show_Error is set.
    ''' </summary>
    Private Sub UpdateCheckoutCheckin()
        Try
            ' Each save begins with blnAccess set to True. The checks after each copy read it to
            ' choose between recording the new path and showing A160. If anything clears it during
            ' the copy, the new path is not saved and the old folder is not deleted.
            blnAccess = True
            If chkOpenFile.Checked = True Then
                editXml("checkoutfileopen", "True", False)
            Else
                editXml("checkoutfileopen", "False", False)
            End If
            ' Index 0 of the radio group is stored as "True" and any other index as "False".
            ' CheckoutOptionDisp maps the value back the same way.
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

            If chkDblClickCheckout.Checked = True Then
                editXml("ondblclickcheckoutfile", "True", False)
            Else
                editXml("ondblclickcheckoutfile", "False", False)
            End If

            ' An empty baseline means no checkout path was loaded. The path is written with
            ' "ZenvaVan\" appended, and nothing is copied or deleted.
            If strCheckoutPathChange.Trim = "" Then
                ' "ZenvaVan\" is appended with no separator added, so "C:\Out\" becomes
                ' "C:\Out\ZenvaVan\". The text is appended untrimmed here, but trimmed when it
                ' becomes the baseline below.
                If txtChkFld.Text.Trim <> "" Then
                    editXml("CheckoutPath", txtChkFld.Text + "ZenvaVan\", False)
                End If
                If txtChkFld.Text.Trim <> "" Then
                    ' Updating the baseline means a second save in the same session compares
                    ' against the path just written. Without it, that save would try to move the
                    ' folder again.
                    strCheckoutPathChange = txtChkFld.Text.Trim + "ZenvaVan\"
                End If
            Else
                ' The stored path ends in "ZenvaVan\", but the text box may hold either that
                ' full path or only its parent folder. Both forms count as no change, so saving
                ' without editing the path copies nothing.
                If strCheckoutPathChange.Trim <> txtChkFld.Text.Trim AndAlso strCheckoutPathChange.Trim <> txtChkFld.Text.Trim + "ZenvaVan\" Then
                    ' The move is refused with A172 when the new path contains the old one, for
                    ' example old "C:\Out\ZenvaVan\" and new "C:\Out\ZenvaVan\Sub\".
                    ' Copying into a folder inside the source and then deleting the source would
                    ' remove the copied files too.
                    If InStr(txtChkFld.Text, strCheckoutPathChange.Trim) = 0 Then
                        ' When the target "ZenvaVan" folder already exists, files are copied into
                        ' it. Otherwise the branch below creates it first. Either way, the path is
                        ' recorded only while blnAccess is still True.
                        If Directory.Exists(txtChkFld.Text.Trim + "ZenvaVan\") Then
                            If Directory.Exists(strCheckoutPathChange.Trim) Then
                                ' The copy is skipped if the old folder no longer exists on disk.
                                ' The new path is still recorded in that case.
                                copyDirectory(strCheckoutPathChange.Trim, txtChkFld.Text.Trim + "ZenvaVan\")
                            End If
                            If blnAccess Then
                                editXml("CheckoutPath", txtChkFld.Text + "ZenvaVan\", False)
                            Else
                                XtraMessageBox.Show(Message("A160"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            If Not (Directory.Exists(txtChkFld.Text.Trim + "ZenvaVan\")) Then
                                Directory.CreateDirectory(txtChkFld.Text.Trim + "ZenvaVan\")
                                If Directory.Exists(strCheckoutPathChange.Trim) Then
                                    copyDirectory(strCheckoutPathChange.Trim, txtChkFld.Text.Trim + "ZenvaVan\")
                                End If
                                If blnAccess Then
                                    editXml("CheckoutPath", txtChkFld.Text + "ZenvaVan\", False)
                                Else

                                    XtraMessageBox.Show(Message("A160"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                        ' The old folder is deleted and the baseline moved only after a copy
                        ' attempt that left blnAccess True. When blnAccess is False, both the old
                        ' folder and the old baseline stay as they were.
                        If blnAccess Then
                            If Directory.Exists((strCheckoutPathChange.Trim)) Then
                                ' Substring drops the last character, which is the trailing
                                ' backslash. For example, "C:\Out\ZenvaVan\" becomes
                                ' "C:\Out\ZenvaVan".
                                DeleteFolderRep(strCheckoutPathChange.Trim.ToString.Substring(0, strCheckoutPathChange.ToString.Length - 1))
                            End If
                            ' Moving the baseline to the new path makes an immediate second save
                            ' see no change. That save then copies and deletes nothing.
                            strCheckoutPathChange = txtChkFld.Text.Trim + "ZenvaVan\"
                        End If
                    Else
                        XtraMessageBox.Show(Message("A172"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If


            ' The check-in options are written whether the folder move succeeded, was refused with
            ' A172, or was not needed.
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
            ' The in-memory flag is updated together with the file, so the PDF editor choice
            ' applies without reloading the settings.
            useDVPDFeditor = chkpdfeditor.Checked

        Catch ex As Exception
            ' One handler covers every step. An exception partway through leaves the options
            ' already passed to editXml written and the later ones unchanged.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each getXml result is assigned straight to a Boolean Checked property, so Visual Basic
    ''' converts the stored "True"/"False" text. A value that can't be converted raises
    ''' InvalidCastException.
    ''' </summary>
    Private Sub CheckoutOptionDisp()
        Try
            chkOpenFile.Checked = getXml("checkoutfileopen")
            chkInclFlder.Checked = getXml("SubFolderFileCheckout")
            chkShowDlg.Checked = getXml("ShowCheckoutForm")
            chkpdfeditor.Checked = getXml("useDVPDFeditor")
            ' This setting has its own handler so that a value that can't be converted does not
            ' abort the rest of the load. Exceptions other than InvalidCastException are swallowed
            ' here without logging.
            Try
                chkDblClickCheckout.Checked = getXml("ondblclickcheckoutfile")
            Catch ex As Exception
                ' The exception is matched by the start of its text rather than by its type. The
                ' check box keeps its designer state in this case.
                If ex.ToString.StartsWith("System.InvalidCastException") Then
                    doc = New System.Xml.XmlDocument
                    doc.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Docsvault\ZenvaVan.xml")

                    addXml("ondblclickcheckoutfile", False, Nothing)

                    doc.Save(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Docsvault\ZenvaVan.xml")
                End If
            End Try


            txtChkFld.Text = getXml("CheckoutPath")
            ' This remembers the path as loaded, including its "ZenvaVan\" ending.
            ' UpdateCheckoutCheckin compares against it to decide whether files must be moved.
            strCheckoutPathChange = txtChkFld.Text

            ' This is a string comparison. Any stored value other than exactly "True", including
            ' an empty one, selects index 1.
            If getXml("DefaultApplication") = "True" Then
                rbtnOpen.SelectedIndex = 0
            Else
                rbtnOpen.SelectedIndex = 1
            End If
            chkCheckinSub.Checked = getXml("SubFolderFileCheckin") 'yes it is correct coz there is no folder check when checking in
            chkNewVer.Checked = getXml("NewVersion")
            chkDelFilesChkFold.Checked = getXml("DelCheckinFile")
            chkKeepFilesChkOut.Checked = getXml("KeepCheckout")
            ' Here the radio group is only ever disabled. When the open-file option is checked,
            ' its enabled state is left as it was.
            If chkOpenFile.Checked = False Then
                rbtnOpen.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The PROFILE table is filled into a named DataTable and bound to the grid. PROFILEID is
    ''' hidden with VisibleIndex -1 but stays Columns(0). The edit and delete handlers rely on that
    ''' to read the id of the focused row.
    ''' </summary>
    Private Sub Load_ProfileData()
        Try
            dsProfile = New DataSet()
            objDB.cmdDataset("Select PROFILEID,PROFILENAME,PROFILEDESC from PROFILE", dsProfile, "PROFILE")
            gdProfile.DataSource = dsProfile.Tables("PROFILE")
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
            gvProfile.Columns.Item("PROFILEID").VisibleIndex = -1
            gvProfile.Columns.Item("PROFILENAME").Caption = "Name"
            gvProfile.Columns.Item("PROFILEDESC").Caption = "Description"
            gvProfile.Columns.Item("PROFILENAME").Width = 125
            gvProfile.Columns.Item("PROFILENAME").SortOrder = ColumnSortOrder.Ascending
            gvProfile.Columns.Item("PROFILEDESC").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProfile.OptionsSelection.MultiSelect = False
            gvProfile.Columns.Item("PROFILENAME").OptionsColumn.AllowMove = False
            gvProfile.Columns.Item("PROFILEDESC").OptionsColumn.AllowMove = False
            gvProfile.Columns.Item("PROFILENAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns.Item("PROFILEDESC").OptionsColumn.AllowEdit = False
            cmdAddProf.Focus()
            ' This block is overridden by the one below. For example, with three rows and none
            ' selected, this enables both buttons and the next block disables them again.
            If gvProfile.RowCount > 0 Then
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True
            Else
                cmdEditProf.Enabled = False
                cmdDeleteProf.Enabled = False
            End If
            ' The final state of the edit and delete buttons depends only on whether a row is
            ' selected. MoveFirst runs only when a selection already exists.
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
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The same loading pattern as Load_ProfileData, for PROPERTIES. PROPERTYID is hidden but kept
    ''' as Columns(0) for cmdEditProp_Click, and DATATYPE is shown as a narrow "Type" column.
    ''' </summary>
    Private Sub Load_PropertyData()
        Try
            dsProperty = New DataSet()
            objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE from PROPERTIES", dsProperty, "PROPERTIES")
            gdProperty.DataSource = dsProperty.Tables("PROPERTIES")
            gvProperty.Columns.Item("PROPERTYID").VisibleIndex = -1
            gvProperty.Columns.Item("PROPERTYNAME").Caption = "Name"

            gvProperty.Columns.Item("PROPERTYDESC").Caption = "Description"
            gvProperty.Columns.Item("DATATYPE").Caption = "Type"
            gvProperty.Columns.Item("DATATYPE").Width = 30
            gvProperty.Columns.Item("PROPERTYNAME").Width = 50
            gvProperty.OptionsSelection.EnableAppearanceFocusedCell = False

            gvProperty.OptionsSelection.MultiSelect = False
            gvProperty.Columns.Item("PROPERTYNAME").SortOrder = ColumnSortOrder.Ascending

            gvProperty.Columns.Item("PROPERTYDESC").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProperty.Columns.Item("DATATYPE").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProperty.Columns.Item("PROPERTYNAME").OptionsColumn.AllowMove = False
            gvProperty.Columns.Item("PROPERTYDESC").OptionsColumn.AllowMove = False
            gvProperty.Columns.Item("DATATYPE").OptionsColumn.AllowMove = False
            If gvProperty.RowCount > 0 Then
                cmdEditProp.Enabled = True
                cmdDelProp.Enabled = True
            Else
                cmdEditProp.Enabled = False
                cmdDelProp.Enabled = False
            End If
            ' As with profiles, this selection check decides the final button state and overrides
            ' the row-count block above.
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
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The create dialog is modal, so the grid is refreshed only after it closes. The rebind uses
    ''' the cmdDataset overload that returns a DataSet and binds its first table, not the named
    ''' table used by Load_ProfileData.
    ''' </summary>
    Private Sub cmdAddProf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProf.Click
        Try
            frmobjProfile = New frmAddProfile()
            frmobjProfile.Text = strDVTitle + " - Create Profile"
            frmobjProfile.ShowDialog()
            frmobjProfile.Dispose()
            dsProfile = New DataSet()
            dsProfile = objDB.cmdDataset("Select PROFILEID,PROFILENAME, PROFILEDESC from PROFILE")
            gdProfile.DataSource = dsProfile.Tables(0)
            gvProfile.RefreshData()

            gdProfile.Focus()
            ' MoveFirst runs before the selection check. The buttons can only be enabled here,
            ' never disabled.
            gvProfile.MoveFirst()
            If gvProfile.SelectedRowsCount > 0 Then
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as cmdAddProf_Click, but the selection check runs before MoveFirst. The edit and
    ''' delete buttons are enabled only if a selection survives the rebind.
    ''' </summary>
    Private Sub cmdAddProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProp.Click
        Try
            frmobjProperty = New frmAddProperties()
            frmobjProperty.Text = strDVTitle + " - Create Property"
            frmobjProperty.ShowDialog()
            frmobjProperty.Dispose()
            dsProperty = New DataSet()
            dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE from PROPERTIES")
            gdProperty.DataSource = dsProperty.Tables(0)
            gvProperty.RefreshData()
            gdProperty.Focus()
            If gvProperty.SelectedRowsCount > 0 Then
                cmdEditProp.Enabled = True
                cmdDelProp.Enabled = True
            End If
            gvProperty.MoveFirst()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Editing needs a selected row. The profile id is taken from Columns(0), which is PROFILEID in
    ''' the query, and passed to the dialog with the leading argument 1.
    ''' </summary>
    Private Sub cmdEditProf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProf.Click

        Try
            If gvProfile.SelectedRowsCount > 0 Then
                ' The row handle is saved before the dialog opens and reused after rebinding. The
                ' selection returns to the same position, which holds the same profile only if the
                ' edit did not move it in the name sort.
                intRowhandle = gvProfile.FocusedRowHandle
                frmobjProfile = New frmAddProfile(1, gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(0)))
                frmobjProfile.Text = strDVTitle + " - Edit Profile"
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
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' PF0001 can never be deleted. For any other profile, the folder and file links are counted
    ''' first, and the count decides which confirmation is shown. A confirmed delete calls
    ''' DELPROFNEW and removes the focused row without querying again.
    ''' </summary>
    Private Sub cmdDeleteProf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteProf.Click

        Try
            If gvProfile.SelectedRowsCount > 0 Then
                strProfID = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(0))
                If strProfID = "PF0001" Then
                    XtraMessageBox.Show("Cannot Delete " & gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(1)) & " Profile", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' Exit Sub skips the button-state block at the end of the method. The buttons
                    ' keep their current state.
                    Exit Sub
                Else
                    Dim intChldFLCNT, intChldFolCNT As Integer
                    Dim arrPname, arrPValue As ArrayList
                    ' Quotes in the id are doubled so it stays inside the SQL string literal. For
                    ' example, "A'B" becomes 'A''B'. The scalar result is converted to Integer on
                    ' assignment.
                    intChldFolCNT = objDB.cmdExecuteScalar("Select count(profileid) from FOLDERPROFILE where profileid='" + Replace(strProfID, "'", "''") + "'", False)
                    intChldFLCNT = objDB.cmdExecuteScalar("Select count(profileid) from FILEPROFILE where profileid='" + Replace(strProfID, "'", "''") + "'", False)
                    ' For example, 0 folder links and 2 file links go to the A15 branch. Only 0
                    ' and 0 gives the Yes/No prompt, whose default button is No.
                    If intChldFolCNT = 0 And intChldFLCNT = 0 Then
                        If XtraMessageBox.Show(Message("A14") + " Profile?", strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            arrPname = New ArrayList
                            arrPname.Add("FLCNT")
                            arrPname.Add("FDRCNT")
                            arrPname.Add("PRFID")
                            arrPValue = New ArrayList
                            arrPValue.Add(intChldFLCNT)
                            arrPValue.Add(intChldFolCNT)
                            arrPValue.Add(strProfID)
                            ' The two lists are parallel, so the name at each index pairs with the
                            ' value at the same index. FLCNT carries the file count, FDRCNT the
                            ' folder count and PRFID the id.
                            objDB.storeProcedureNonQuery("DELPROFNEW", arrPname, arrPValue)
                            gvProfile.DeleteRow(gvProfile.FocusedRowHandle)
                            If gvProfile.RowCount > 0 Then
                                gvProfile.SelectRow(0)
                            End If
                        End If
                    Else
                        ' Both branches run the same procedure with the same values. The only
                        ' difference is the prompt: A15 with OK/Cancel when links exist.
                        If XtraMessageBox.Show(Message("A15"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                            arrPname = New ArrayList
                            arrPname.Add("FLCNT")
                            arrPname.Add("FDRCNT")
                            arrPname.Add("PRFID")
                            arrPValue = New ArrayList
                            arrPValue.Add(intChldFLCNT)
                            arrPValue.Add(intChldFolCNT)
                            arrPValue.Add(strProfID)
                            objDB.storeProcedureNonQuery("DELPROFNEW", arrPname, arrPValue)
                            gvProfile.DeleteRow(gvProfile.FocusedRowHandle)
                            If gvProfile.RowCount > 0 Then
                                gvProfile.SelectRow(0)
                            End If
                        End If

                    End If
                End If
            End If
            ' After any outcome other than the protected profile, the buttons follow the row
            ' count. Deleting the last profile disables them.
            If gvProfile.RowCount > 0 Then
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True
            Else
                cmdEditProf.Enabled = False
                cmdDeleteProf.Enabled = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This handler declares its own local frmobjProperty. The dialog receives the PROPERTYID read
    ''' from Columns(0), along with the leading argument 1.
    ''' </summary>
    Private Sub cmdEditProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProp.Click
        Try
            If gvProperty.SelectedRowsCount > 0 Then
                intRowhandle = gvProperty.FocusedRowHandle
                Dim frmobjProperty As frmAddProperties = New frmAddProperties(1, gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(0)))
                frmobjProperty.Text = strDVTitle + " - Edit Property"
                frmobjProperty.ShowDialog()
                frmobjProperty.Dispose()
                dsProperty = New DataSet
                dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE from PROPERTIES")
                gdProperty.DataSource = dsProperty.Tables(0)
                gvProperty.RefreshData()
                gdProperty.Focus()
                ' The saved handle is restored as the focused row, not selected as in
                ' cmdEditProf_Click. It points to the same position after the rebind, not
                ' necessarily the same property.
                gvProperty.FocusedRowHandle = intRowhandle
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
