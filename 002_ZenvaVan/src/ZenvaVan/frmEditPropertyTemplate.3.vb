' Builds a grid of check boxes for choosing profiles, fills it from the profile table, and saves
' either a profile template or an audit template through stored procedures. CreateProfileTable has
' to run before ProfileData, because ProfileData leaves the grid empty when dtProfile has no
' columns and looks up grid columns by the names CreateProfileTable defines. Both save handlers
' check in the same order: empty name, then DuplicateCheck, then blnfrmEditMode to choose insert
' or update. Each passes parallel ArrayLists of parameter names, values, required flags, SQL types
' and sizes to objDB.storeProcedureNonQuery. Failures go to WriteLog and appear on screen only
' when show_error is set.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports EntityAccessLib
Imports System.Windows.Forms
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "       Declarations"

#End Region


#Region "       Design profile template grid"

    ''' <summary>
    ''' Sets up dtProfile with five string columns (Add, ProfileID, Profile Name, Description,
    ''' Default) and binds it to gdProfile. It then sets up check editors, captions, widths and
    ''' locked-down view options, so only the Add and Default cells take input.
    ''' </summary>
    Private Sub CreateProfileTable()
        Try
            ' The columns are created only on the first call, so calling this again rebinds and
            ' restyles the grid without adding the same column names twice.
            If dtProfile.Columns.Count = 0 Then
                Dim dcProfile(5) As DataColumn
                dcProfile(0) = New DataColumn("Add", System.Type.GetType("System.String"))
                dcProfile(1) = New DataColumn("ProfileID", System.Type.GetType("System.String"))
                dcProfile(2) = New DataColumn("Profile Name", System.Type.GetType("System.String"))
                dcProfile(3) = New DataColumn("Description", System.Type.GetType("System.String"))
                dcProfile(4) = New DataColumn("Default", System.Type.GetType("System.String"))
                dtProfile.Columns.AddRange(dcProfile)
            End If
            ' The view's columns are looked up below by the DataColumn names, so renaming a
            ' DataColumn means renaming every string lookup here and in the save handler.
            gdProfile.DataSource = dtProfile
            ' Checked maps to the string "1", unchecked to "0" and DBNull to grayed. This matches
            ' the string column type and the "1"/"0" values that ProfileData writes and
            ' btnProfTempSave_Click tests.
            rpiChkReq = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiChkReq.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns("Add").ColumnEdit = rpiChkReq
            gvProfile.Columns("Default").VisibleIndex = 4
            rpiDefault = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiDefault.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiDefault.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Standard
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns("Default").ColumnEdit = rpiDefault
            ' A visible index of -1 hides ProfileID from the user, but it stays in the data
            ' source, so GetRowCellValue can still read it when matching and saving.
            gvProfile.Columns("ProfileID").VisibleIndex = -1
            gvProfile.Columns("Profile Name").Caption = "Profile"
            gvProfile.Columns("Description").Caption = "Description"
            gvProfile.Columns("Add").Width = 40
            gvProfile.Columns("Profile Name").Width = 100
            gvProfile.Columns("Description").Width = 200
            gvProfile.Columns("Default").Width = 55
            gvProfile.Columns("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Default").OptionsColumn.AllowEdit = True
            gvProfile.Columns("Add").OptionsColumn.AllowEdit = True
            ' With focused-cell highlighting off, a click on a check box does not also paint the
            ' cell as focused.
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
            gvProfile.Columns("Add").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.Columns("Default").SortOrder = DevExpress.Data.ColumnSortOrder.None
            ' Grouping, the filter panel and the column and footer menus are all turned off. The
            ' loops that walk row handles 0 to RowCount-1 then see the plain data rows in their
            ' bound order.
            gvProfile.OptionsCustomization.AllowGroup = False
            gvProfile.OptionsView.ShowFilterPanel = False
            gvProfile.OptionsView.ShowGroupPanel = False
            gvProfile.OptionsMenu.EnableColumnMenu = False
            gvProfile.OptionsMenu.EnableFooterMenu = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowFocus = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowMove = False
            gvProfile.Columns("Description").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Add").OptionsColumn.AllowMove = False
            gvProfile.Columns("Default").OptionsColumn.AllowMove = False
        Catch ex As Exception
            ' An error is logged in full; the raw exception text is shown to the user only when
            ' show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "       Load profile data"

    ''' <summary>
    ''' Reloads dtProfile from the profile table. With no arguments, only a profile named GENERAL
    ''' starts out ticked for Add and Default. When blnProfileTemplet is True, every row is cleared
    ''' and then only the profiles stored for strProfileTemplateID are ticked, with Default taken
    ''' from their DEFAULTPROFILE flag.
    ''' </summary>
    Private Sub ProfileData(Optional ByVal blnProfileTemplet As Boolean = False, Optional ByVal strProfileTemplateID As String = Nothing)
        Dim dtrProfile As DataRow
        Dim dtgeneral As DataTable
        Dim c, i, j, k As Integer
        Try
            ' The old rows are cleared first, so repeated loads replace the list instead of
            ' appending to it.
            dtProfile.Rows.Clear()
            dtgeneral = objDB.cmdDataTable("Select profileid,profilename,profiledesc from profile")
            For c = 0 To dtgeneral.Rows.Count - 1
                dtrProfile = dtProfile.NewRow
                ' If CreateProfileTable has not defined the columns, the method leaves with an
                ' empty table; the Finally block still runs.
                If dtProfile.Columns.Count = 0 Then
                    Exit Sub
                End If
                ' The match ignores case, so "General" and "general" both count. For such a row
                ' Add and Default are set to 1, which the string column stores as "1".
                If dtgeneral.Rows(c)("PROFILENAME").ToString.ToUpper = "GENERAL" Then
                    dtrProfile(0) = 1
                    dtrProfile(4) = 1
                Else
                    dtrProfile(0) = 0
                    dtrProfile(4) = 0
                End If
                ' ProfileID is kept in column 1, which the template matching below and the
                ' PROFILEFLAG list in the save handler both read.
                dtrProfile(1) = dtgeneral.Rows(c)("PROFILEID")
                dtrProfile(2) = dtgeneral.Rows(c)("PROFILENAME")
                dtrProfile(3) = dtgeneral.Rows(c)("PROFILEDESC")
                dtProfile.Rows.Add(dtrProfile)
            Next
            dtgeneral.Dispose()
            If blnProfileTemplet Then
                ' Every Add and Default cell is reset through the view first, so the GENERAL
                ' default from the loop above does not survive unless the template itself includes
                ' that profile.
                For i = 0 To gvProfile.RowCount - 1
                    gvProfile.SetRowCellValue(i, gvProfile.Columns(0), "0")
                    gvProfile.SetRowCellValue(i, gvProfile.Columns(4), "0")
                Next
                ' Single quotes in the template ID are doubled so it stays inside the SQL string
                ' literal; for example O'K is sent as O''K.
                dtgeneral = objDB.cmdDataTable("select * from profiletemplate where PROFTEMPID ='" & Replace(strProfileTemplateID, "'", "''") & "'")
                For j = 0 To dtgeneral.Rows.Count - 1
                    ' Each template row is compared with every grid row by ProfileID. A template
                    ' profile that is missing from the grid is skipped, and a grid row that no
                    ' template row matches keeps "0" in both cells.
                    For k = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(k, gvProfile.Columns("ProfileID")) = dtgeneral.Rows(j)("PROFILEID") Then
                            gvProfile.SetRowCellValue(k, gvProfile.Columns(0), "1")
                            ' Default is ticked only when DEFAULTPROFILE is True; any other value
                            ' writes "0".
                            If dtgeneral.Rows(j)("DEFAULTPROFILE") = True Then
                                gvProfile.SetRowCellValue(k, gvProfile.Columns(4), "1")

                            Else
                                gvProfile.SetRowCellValue(k, gvProfile.Columns(4), "0")
                            End If
                        End If
                    Next
                Next
                dtgeneral.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' objDB.sqlcmd is disposed whether the load finished, returned early or failed.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

#End Region

#Region "       Save profile template data"

    ''' <summary>
    ''' Saves the profile template. In add mode it calls NEWPROFILETEMPLATE; in edit mode it calls
    ''' UPATEPROFILETEMPLATE for strTemplateID. It closes the dialog with OK only if the call raises
    ''' no exception.
    ''' </summary>
    Private Sub btnProfTempSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProfTempSave.Click
        Dim ColTypes As ArrayList
        Dim ColDataTypeSizes As ArrayList
        Dim ColIsRequired As ArrayList
        Dim strReturn As ArrayList
        Dim i As Integer
        Dim strProfileName, strDefProfile As String
        Dim ColTypesFT, ColDataTypeSizesFT, ColIsRequiredFT As ArrayList
        Dim strReturnFT As ArrayList
        Dim j As Integer
        Dim strProfileNameFT, strDefProfileFT As String
        Try
            ' A name of only spaces counts as empty and is rejected before any database work.
            If txtProfTemp.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("A223"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                txtProfTemp.Focus()
                Exit Sub
            ElseIf DuplicateCheck() Then
                XtraMessageBox.Show(Me, Message("A220"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                txtProfTemp.Focus()
                Exit Sub
            ElseIf blnfrmEditMode = False Then
                ' The five lists are kept parallel: entry n in each describes the same parameter.
                ' Any new parameter needs an entry at the same position in every list.
                arrParam = New ArrayList
                arrValue = New ArrayList
                ColIsRequired = New ArrayList
                strReturn = New ArrayList
                ColTypes = New ArrayList
                ColDataTypeSizes = New ArrayList
                arrParam.Add("PNAME")
                arrValue.Add(txtProfTemp.Text)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(250)
                arrParam.Add("PDESC")
                arrValue.Add(txtProfTempDesc.Text)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(250)
                arrParam.Add("USERTEMP")
                ' USERTEMP is always sent as 1 from this form, in both insert and update.
                arrValue.Add(1)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.Bit)
                ColDataTypeSizes.Add(1)
                arrParam.Add("TEMPLOCK")
                arrValue.Add(chkPreventEditProfile.Checked)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.Bit)
                ColDataTypeSizes.Add(1)
                strProfileName = ""
                strDefProfile = ""
                ' Builds two comma lists in step from the rows whose Add cell is "1": their
                ' ProfileIDs, and a 1 or 0 for each row's Default. For example, rows A (Add 1,
                ' Default 1), B (Add 0) and C (Add 1, Default 0) give PROFILEFLAG "A,C" and
                ' DEFAULTFLAG "1,0".
                For i = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(i, gvProfile.Columns(0)) = "1" Then
                        ' An empty strProfileName marks the first chosen row, which starts both
                        ' lists without a leading comma. If no row is chosen, both values stay
                        ' empty strings.
                        If strProfileName = "" Then
                            strProfileName = gvProfile.GetRowCellValue(i, gvProfile.Columns(1))
                            If gvProfile.GetRowCellValue(i, gvProfile.Columns(4)) = True Then
                                strDefProfile = "1"
                            Else
                                strDefProfile = "0"
                            End If
                        Else
                            If gvProfile.GetRowCellValue(i, gvProfile.Columns(4)) = True Then
                                strDefProfile = strDefProfile & ",1"
                            Else
                                strDefProfile = strDefProfile & ",0"
                            End If
                            strProfileName = strProfileName & "," & gvProfile.GetRowCellValue(i, gvProfile.Columns(1))
                        End If
                    End If
                Next
                arrParam.Add("PROFILEFLAG")
                arrValue.Add(strProfileName)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ' Both flag lists are sized at 1000 characters, which limits how many profile IDs
                ' one template can carry.
                ColDataTypeSizes.Add(1000)
                arrParam.Add("DEFAULTFLAG")
                arrValue.Add(strDefProfile)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(1000)
                arrParam.Add("UID")
                arrValue.Add(strUserId)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(6)
                arrParam.Add("PFTEMPID")
                ' PFTEMPID is the only parameter with required flag 2, and it is sent as DBNull in
                ' the insert call.
                arrValue.Add(DBNull.Value)
                ColIsRequired.Add(2)
                ColTypes.Add(SqlDbType.Char)
                ColDataTypeSizes.Add(10)
                objDB.storeProcedureNonQuery("NEWPROFILETEMPLATE", arrParam, arrValue, ColIsRequired, strReturn, ColTypes, ColDataTypeSizes)
            Else
                ' The update path builds the same parameters as the insert. It starts with
                ' PFTEMPID filled from strTemplateID with flag 1, and it has no DBNull parameter.
                arrParam = New ArrayList
                arrValue = New ArrayList
                ColIsRequiredFT = New ArrayList
                strReturnFT = New ArrayList
                ColTypesFT = New ArrayList
                ColDataTypeSizesFT = New ArrayList
                arrParam.Add("PFTEMPID")
                arrValue.Add(strTemplateID)
                ColIsRequiredFT.Add(1)
                ColTypesFT.Add(SqlDbType.Char)
                ColDataTypeSizesFT.Add(10)
                arrParam.Add("PNAME")
                arrValue.Add(txtProfTemp.Text)
                ColIsRequiredFT.Add(1)
                ColTypesFT.Add(SqlDbType.VarChar)
                ColDataTypeSizesFT.Add(250)
                arrParam.Add("PDESC")
                arrValue.Add(txtProfTempDesc.Text)
                ColIsRequiredFT.Add(1)
                ColTypesFT.Add(SqlDbType.VarChar)
                ColDataTypeSizesFT.Add(250)
                arrParam.Add("USERTEMP")
                arrValue.Add(1)
                ColIsRequiredFT.Add(1)
                ColTypesFT.Add(SqlDbType.Bit)
                ColDataTypeSizesFT.Add(1)
                arrParam.Add("TEMPLOCK")
                arrValue.Add(chkPreventEditProfile.Checked)
                ColIsRequiredFT.Add(1)
                ColTypesFT.Add(SqlDbType.Bit)
                ColDataTypeSizesFT.Add(1)

                strProfileNameFT = ""
                strDefProfileFT = ""
                ' The lists are built exactly as in the insert path, so any change to the comma
                ' format has to be made in both loops.
                For j = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(j, gvProfile.Columns(0)) = "1" Then
                        If strProfileNameFT = "" Then
                            strProfileNameFT = gvProfile.GetRowCellValue(j, gvProfile.Columns(1))
                            If gvProfile.GetRowCellValue(j, gvProfile.Columns(4)) = True Then
                                strDefProfileFT = "1"
                            Else
                                strDefProfileFT = "0"
                            End If
                        Else
                            If gvProfile.GetRowCellValue(j, gvProfile.Columns(4)) = True Then
                                strDefProfileFT = strDefProfileFT & ",1"
                            Else
                                strDefProfileFT = strDefProfileFT & ",0"
                            End If
                            strProfileNameFT = strProfileNameFT & "," & gvProfile.GetRowCellValue(j, gvProfile.Columns(1))
                        End If
                    End If
                Next
                arrParam.Add("PROFILEFLAG")
                arrValue.Add(strProfileNameFT)
                ColIsRequiredFT.Add(1)
                ColTypesFT.Add(SqlDbType.VarChar)
                ColDataTypeSizesFT.Add(1000)
                arrParam.Add("DEFAULTFLAG")
                arrValue.Add(strDefProfileFT)
                ColIsRequiredFT.Add(1)
                ColTypesFT.Add(SqlDbType.VarChar)
                ColDataTypeSizesFT.Add(1000)
                arrParam.Add("UID")
                arrValue.Add(strUserId)
                ColIsRequiredFT.Add(1)
                ColTypesFT.Add(SqlDbType.VarChar)
                ColDataTypeSizesFT.Add(6)
                objDB.storeProcedureNonQuery("UPATEPROFILETEMPLATE", arrParam, arrValue, ColIsRequiredFT, strReturnFT, ColTypesFT, ColDataTypeSizesFT)
            End If
            ' arrParam and arrValue are form-level lists, so they are cleared once the call
            ' returns; the other lists are local.
            arrParam.Clear()
            arrValue.Clear()
            ' Setting DialogResult closes a modal form and tells the caller to refresh. An
            ' exception skips this line, so the form stays open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "       Save audit template data"

    ''' <summary>
    ''' Saves the audit template. It runs the same empty-name and duplicate checks as the profile
    ''' save, and also needs blnAlertSettingCheck to be True before it writes anything. The audit
    ''' flag string comes from getAuditflags.
    ''' </summary>
    Private Sub btnAuditTempSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuditTempSave.Click
        Try
            If txtAuditTemplate.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("A225"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                txtAuditTemplate.Focus()
                Exit Sub
            ElseIf DuplicateCheck() Then
                XtraMessageBox.Show(Me, Message("A220"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                txtAuditTemplate.Focus()
                Exit Sub
            ElseIf blnAlertSettingCheck = False Then
                XtraMessageBox.Show(Me, Message("A293"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                txtAuditTemplate.Focus()
                Exit Sub
            ElseIf blnfrmEditMode = False Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                Dim ColIsRequired As New ArrayList
                Dim ColTypes, strReturn, ColDataTypeSizes As ArrayList
                Dim strAuditFlags As String
                strReturn = New ArrayList
                ColTypes = New ArrayList
                ColDataTypeSizes = New ArrayList
                arrParam.Add("ANAME")
                arrValue.Add(txtAuditTemplate.Text)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(250)
                arrParam.Add("ADESC")
                arrValue.Add(txtAuditTempDesc.Text)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(250)
                arrParam.Add("USERTEMP")
                arrValue.Add(1)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.Bit)
                ColDataTypeSizes.Add(1)
                arrParam.Add("TEMPLOCK")
                arrValue.Add(chkPreventEditAudit.Checked)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.Bit)
                ColDataTypeSizes.Add(1)
                ' getAuditflags supplies the whole AUDITFLAG value as one string of up to 1000
                ' characters.
                strAuditFlags = getAuditflags()
                arrParam.Add("AUDITFLAG")
                arrValue.Add(strAuditFlags)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(1000)
                arrParam.Add("UID")
                arrValue.Add(strUserId)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(6)
                ' ATTEMPID is sent as DBNull with required flag 2, the same pattern the profile
                ' insert uses for PFTEMPID.
                arrParam.Add("ATTEMPID")
                arrValue.Add(DBNull.Value)
                ColIsRequired.Add(2)
                ColTypes.Add(SqlDbType.Char)
                ColDataTypeSizes.Add(10)
                objDB.storeProcedureNonQuery("NEWAUDITTEMPLATE", arrParam, arrValue, ColIsRequired, strReturn, ColTypes, ColDataTypeSizes)
            Else
                ' The update sends only ATTEMPID, AUDITFLAG, ANAME, ADESC and TEMPLOCK. Unlike the
                ' insert, it sends no USERTEMP or UID, and it trims the name and description.
                arrParam = New ArrayList
                arrValue = New ArrayList
                Dim ColIsRequired As New ArrayList
                Dim ColTypes, strReturn, ColDataTypeSizes As ArrayList
                Dim strAuditFlags As String
                strReturn = New ArrayList
                ColTypes = New ArrayList
                ColDataTypeSizes = New ArrayList
                arrParam.Add("ATTEMPID")
                arrValue.Add(strTemplateID)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.Char)
                ColDataTypeSizes.Add(10)
                strAuditFlags = getAuditflags()
                arrParam.Add("AUDITFLAG")
                arrValue.Add(strAuditFlags)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(1000)
                arrParam.Add("ANAME")
                arrValue.Add(txtAuditTemplate.Text.Trim)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ColDataTypeSizes.Add(250)
                arrParam.Add("ADESC")
                arrValue.Add(txtAuditTempDesc.Text.Trim)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.VarChar)
                ' ADESC is sized at 500 characters here, but at 250 in the insert path.
                ColDataTypeSizes.Add(500)
                arrParam.Add("TEMPLOCK")
                arrValue.Add(chkPreventEditAudit.Checked)
                ColIsRequired.Add(1)
                ColTypes.Add(SqlDbType.Bit)
                ColDataTypeSizes.Add(1)
                objDB.storeProcedureNonQuery("UPDATEAUDITTEMPLATE", arrParam, arrValue, ColIsRequired, strReturn, ColTypes, ColDataTypeSizes)
            End If
            ' The form-level parameter lists are emptied after either call, and the dialog then
            ' closes with OK.
            arrParam.Clear()
            arrValue.Clear()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ' As in the profile save, a failure leaves DialogResult unset, so the user can correct
            ' the input and try again.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
