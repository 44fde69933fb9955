' Code-behind for the cabinet wizard's security and audit pages, holding the rights grid and the
' template pickers. dtRight is the shared table of rights: column 0 holds a GUID, column 1 holds
' the user or group name, and columns 2 to 13 hold one right character each. The grid is bound to
' dsFileright.Tables(0). CreateTableSecurity must run before any filler, because
' DefaultRightAssign and FillGridRightCabinet clear that table and refill it from the database.
' FillAdminOwner then appends the Administrators row. The Add, Edit and Remove buttons change the
' same rows through FrmSecurity or by deleting them. The template checkboxes switch between manual
' editing and rows that come only from a chosen security or audit template.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub gvProfile_RowCellStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvProfile.RowCellStyle
        ' A read-only profile grid paints every cell Gainsboro, so the user can see that it can't
        ' be edited.
        If Not gvProfile.OptionsBehavior.Editable Then
            e.Appearance.BackColor = Color.Gainsboro
        End If
    End Sub

    Private Sub chkFromTempSec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFromTempSec.CheckedChanged
        Try
            ' Ticking the box makes the grid reflect only the template. A chosen template reloads
            ' the rows at once, and the manual Add, Edit and Remove buttons are disabled.
            ' Unticking re-enables them but leaves the template rows in place for editing.
            If chkFromTempSec.Checked = True Then
                Me.lkupSecurityTemplate.Enabled = True
                If Not Me.lkupSecurityTemplate.EditValue = "" Then
                    FillGridRightCabinet()
                    FillAdminOwner()
                End If
                Call ShowTemplateList("Security")
                Me.cmdAdd.Enabled = False
                Me.cmdEdit.Enabled = False
                Me.cmdRemove.Enabled = False
            Else
                Me.lkupSecurityTemplate.Enabled = False
                Me.cmdAdd.Enabled = True
                Me.cmdEdit.Enabled = True
                Me.cmdRemove.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub lkupSecurityTemplate_Closed(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupSecurityTemplate.Closed
        ' If the lookup closes while it is disabled or has no value, the box is unticked, and its
        ' CheckedChanged handler then gives back the manual buttons.
        If Me.lkupSecurityTemplate.Enabled = False Or Me.lkupSecurityTemplate.EditValue = "" Then
            Me.chkFromTempSec.Checked = False
        End If
    End Sub

    Private Sub lkupSecurityTemplate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupSecurityTemplate.EditValueChanged
        ' Changing the template only reloads the grid while template mode is on. The reload clears
        ' the table first, so choosing another template replaces the rows rather than merging
        ' them.
        If Me.chkFromTempSec.Checked = True Then
            If Not Me.lkupSecurityTemplate.EditValue = "" Then
                FillGridRightCabinet()
                FillAdminOwner()
            End If
        End If
    End Sub
    Private Sub CreateTableSecurity()
        Try
            ' dtRight is first made as an empty table and then replaced by the table from
            ' MakeSecurityTable. After this method, dtRight is the same object as
            ' dsFileright.Tables(0), so the fillers that clear both are clearing one table.
            dsFileright = New DataSet
            dtRight = New DataTable("Fileright")
            dtRight = MakeSecurityTable()
            dsFileright.Tables.Add(dtRight)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            dsFileright.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with one row per group in groupmaster, each carrying that group's stored
    ''' rights. An outer Try wraps an inner Try, so an error in the inner Finally is still logged.
    ''' </summary>
    Private Sub DefaultRightAssign()
        Try
            Dim dr As DataRow
            Dim ds As DataSet
            Dim intCount, l As Integer
            Try
                ' Any earlier rows, from a template or from manual edits, are dropped before the
                ' groups are loaded.
                dtRight.Rows.Clear()
                dsFileright.Tables(0).Rows.Clear()
                ds = New DataSet
                objDB.cmdDataset("select * from groupmaster", ds, "RightTable")
                For intCount = 0 To ds.Tables("RightTable").Rows.Count - 1
                    dr = dtRight.NewRow
                    dr(0) = ds.Tables("RightTable").Rows(intCount).Item("GROUPID")
                    dr(1) = ds.Tables("RightTable").Rows(intCount).Item("GROUPNAME")
                    ' GROUPRIGHT is read one character per right. For example, a value starting
                    ' "YN" puts "Y" in column 2 and "N" in column 3. A value shorter than 12
                    ' characters makes Substring throw, and the inner Catch then logs the error.
                    For l = 0 To 11
                        dr(l + 2) = ds.Tables("RightTable").Rows(intCount).Item("GROUPRIGHT").ToString.Substring(l, 1)
                    Next
                    dtRight.Rows.Add(dr)

                Next intCount
                Me.gdRight.DataSource = dsFileright.Tables(0)
                ' The default order is by GUID and then by User. AcceptChanges marks the loaded
                ' rows as Unchanged, so a later RejectChanges after a cancelled edit goes back to
                ' this state.
                dtRight.DefaultView.Sort = "GUID,User"
                dtRight.AcceptChanges()
                SecurityGridSetting(Me.gvRight)
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            Finally
                objDB.sqlcmd.Dispose()
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Appends the Administrators group (GR0001) with all 12 rights set to "Y". The template path
    ''' calls it right after FillGridRightCabinet, so that group is always present however the
    ''' template was set up.
    ''' </summary>
    Private Sub FillAdminOwner()
        Try
            Dim dr As DataRow
            dr = dtRight.NewRow
            dr(0) = "GR0001"
            dr(1) = "Administrators"
            Dim k As Integer
            For k = 2 To 13
                dr(k) = "Y"
            Next

            dtRight.Rows.Add(dr)
            dtRight.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the rows from the security template chosen in the lookup. Each template entry gives
    ''' an ID and a rights string, and the display name is looked up separately for each row.
    ''' </summary>
    Private Sub FillGridRightCabinet()
        Try
            Dim intCount, l As Integer
            dtRight.Rows.Clear()
            dsFileright.Tables(0).Rows.Clear()
            Dim dr As DataRow
            Dim ds As New DataSet
            ' Single quotes in the template ID are doubled so that the value stays inside the SQL
            ' string literal.
            objDB.cmdDataset("select userid,urights from securitytemplate where securityid='" & Convert.ToString(Me.lkupSecurityTemplate.EditValue).Replace("'", "''") & "'", ds, "RightTable")

            For intCount = 0 To ds.Tables("RightTable").Rows.Count - 1
                dr = dtRight.NewRow
                dr(0) = ds.Tables("RightTable").Rows(intCount).Item("USERID")
                ' IDs starting with "UR" are looked up as users in USERMASTER, limited to
                ' delFlag='1'. Every other ID is looked up as a group in GROUPMASTER. The same
                ' "UR" prefix rule decides the icon in gvRight_CustomDrawCell and the checks in
                ' the Edit and Remove handlers.
                If ds.Tables("RightTable").Rows(intCount).Item("USERID").ToString.StartsWith("UR") Then
                    dr(1) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & ds.Tables(0).Rows(intCount).Item("USERID").ToString.Replace("'", "''") & "' and delFlag='1'", False)
                Else
                    dr(1) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & ds.Tables(0).Rows(intCount).Item("USERID").ToString.Replace("'", "''") & "'", False)
                End If

                For l = 0 To 11
                    ' Item(1) is the urights column from the query. Its first 12 characters fill
                    ' right columns 2 to 13 in order.
                    dr(l + 2) = ds.Tables("RightTable").Rows(intCount).Item(1).ToString.Substring(l, 1)
                Next
                dtRight.Rows.Add(dr)

            Next intCount
            dtRight.AcceptChanges()
            ds.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

    Private Sub gdRight_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRight.MouseUp
        ' Static variables keep their values between clicks. The first click on the User header
        ' sorts ascending and the next click sorts descending, alternating from then on.
        Static bFlag As Boolean = True
        Static grpSortNamebFlag As Boolean = True
        Try
            If e.Button = MouseButtons.Left Then
                'sort columns
                If gvRight.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then

                    ' Only the colUser header is handled here. Clicks on other columns leave the
                    ' current sort as it is.
                    If gvRight.CalcHitInfo(New Point(e.X, e.Y)).Column.Name = "colUser" Then
                        If bFlag Then
                            dtRight.DefaultView.Sort = "GUID,User"
                            bFlag = False
                        Else
                            dtRight.DefaultView.Sort = "GUID,User desc"
                            bFlag = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvRight_CustomDrawCell(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell

        Dim emailRect As RectangleF
        Try
            ' The text rectangle starts 16 pixels to the right so that the text sits beside the
            ' 16×16 icon drawn at the left of the cell.
            emailRect = New RectangleF(e.Bounds.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height)
            Using emailFormat As New StringFormat
            emailFormat.FormatFlags = StringFormatFlags.NoWrap
            emailFormat.Trimming = StringTrimming.EllipsisCharacter
            If e.Column.Name = "colUser" Then
                ' A user row (GUID starts with "UR") gets image 0 and a group row gets image 1.
                ' The text is kept on one line and shortened with an ellipsis if it is too long.
                If gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString.StartsWith("UR") Then
                    e.Graphics.DrawImage(imgUser.Images(0), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, emailRect, emailFormat)
                Else
                    e.Graphics.DrawImage(imgUser.Images(1), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, emailRect, emailFormat)
                End If
                ' Setting Handled stops the grid's own drawing, which would otherwise paint the
                ' text again over the icon. Cells in other columns keep the default drawing.
                e.Handled = True
            End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Try
            ' Three rows can't be edited: the signed-in user's own row (strUserId), the
            ' administrator user UR0001 and the Administrators group GR0001. The checks read the
            ' focused row.
            If gvRight.GetSelectedRows.Count > 0 Then
                If gvRight.GetFocusedRowCellValue("GUID").ToString.StartsWith("UR") Then
                    If gvRight.GetFocusedRowCellValue("GUID") = strUserId.Trim Then
                        XtraMessageBox.Show(Message("A261"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If gvRight.GetFocusedRowCellValue("GUID") = "UR0001" Then
                        '" Administrator User rights could not modified. "
                        XtraMessageBox.Show(Message("A262"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Else
                    If gvRight.GetFocusedRowCellValue("GUID") = "GR0001" Then
                        '" Administrator Group  rights could not modified. "
                        XtraMessageBox.Show(Message("A263"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                ' The row to edit is found by the GUID of the first selected row. FrmSecurity is
                ' opened in "E" mode with that live DataRow, so the dialog writes directly into
                ' dtRight.
                Dim dr() As DataRow = dtRight.Select("GUID = '" & Me.gvRight.GetRowCellValue(gvRight.GetSelectedRows(0), "GUID") & "'")
                Dim objSecurity As New FrmSecurity(Security.Newcabinet, dtRight, "E", dr(0), True)
                ' On OK the dialog's edits are committed and the default sort is set again. On any
                ' other result RejectChanges undoes them, restoring the values from the last
                ' AcceptChanges.
                If objSecurity.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    dtRight.AcceptChanges()
                    gvRight.RefreshData()
                    gdRight.DataSource = dsFileright.Tables(0)
                    dtRight.DefaultView.Sort = "GUID,User"
                Else
                    dtRight.RejectChanges()
                End If
                objSecurity.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub cmdRemove_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            Dim s As Integer() = gvRight.GetSelectedRows
            ' These are the same guards as Edit, applied to the focused row: a user can't remove
            ' themselves, UR0001 or GR0001. Once the guards pass, every selected row is deleted,
            ' not only the focused one.
            If gvRight.GetFocusedRowCellValue("GUID").ToString.StartsWith("UR") Then
                If gvRight.GetFocusedRowCellValue("GUID") = strUserId.Trim Then
                    '"You will not be able to remove yourself from Owner of Cabinet; an active user must be assigned as an Owner."
                    XtraMessageBox.Show(Message("A18"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If gvRight.GetFocusedRowCellValue("GUID") = "UR0001" Then
                    '"Administrator user cannot remove "
                    XtraMessageBox.Show(Message("A162"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                If gvRight.GetFocusedRowCellValue("GUID") = "GR0001" Then
                    '"Administrator Group can not removed from the cabinet owner list."
                    XtraMessageBox.Show(Message("A19"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            gvRight.DeleteSelectedRows()

            ' AcceptChanges right after the delete removes the deleted rows from dtRight
            ' completely, so a later RejectChanges during an edit can't bring them back.
            dtRight.AcceptChanges()
            gdRight.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Dim drNewAdd As DataRow
            ' NewRow creates a detached row with the table's columns. FrmSecurity fills it in "A"
            ' mode, and it is added to dtRight only when the dialog returns OK, so cancelling
            ' leaves no trace.
            drNewAdd = dtRight.NewRow
            Dim objSecurity As New FrmSecurity(Security.Newcabinet, dtRight, "A", drNewAdd, True)
            If objSecurity.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dtRight.Rows.Add(drNewAdd)
                dtRight.AcceptChanges()
                gvRight.RefreshData()
                gdRight.DataSource = dsFileright.Tables(0)
                dtRight.DefaultView.Sort = "GUID,User"
            End If
            objSecurity.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkFromTempAudit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFromTempAudit.CheckedChanged
        Try
            With Me
                ' With a template chosen, its audit settings are loaded, and every control in
                ' pnlAudit whose exact type is CheckEdit is disabled so that the template values
                ' can't be changed.
                If .chkFromTempAudit.Checked = True Then
                    .lkupAuditTemplate.Enabled = True
                    If Not .lkupAuditTemplate.EditValue = "" Then
                        AuditTemplateData(.lkupAuditTemplate.EditValue)

                        Dim ctrl As New Control
                        For Each ctrl In .pnlAudit.Controls
                            If ctrl.GetType Is GetType(DevExpress.XtraEditors.CheckEdit) Then
                                ctrl.Enabled = False
                            End If
                        Next
                        ' These controls are re-enabled because the loop above may have disabled
                        ' them if they are CheckEdits inside pnlAudit. Otherwise the user could
                        ' not leave template mode or adjust the subsettings.
                        .lkupAuditTemplate.Enabled = True
                        .chkFromTempAudit.Enabled = True
                        .chkSubsettings.Enabled = True

                    End If
                    Call ShowTemplateList("Audit")
                Else
                    ' Leaving template mode gives back all the audit checkboxes for manual choices
                    ' and disables the template lookup. The values loaded from the template stay
                    ' as they are.
                    Dim ctrl As New Control
                    For Each ctrl In .pnlAudit.Controls
                        If ctrl.GetType Is GetType(DevExpress.XtraEditors.CheckEdit) Then
                            ctrl.Enabled = True
                        End If
                    Next
                    .lkupAuditTemplate.Enabled = False
                    .chkFromTempAudit.Enabled = True
                End If
            End With
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupAuditTemplate_Closed(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupAuditTemplate.Closed
        ' Unlike the security lookup, closing the audit lookup with an empty value does not untick
        ' the box. It is unticked only when the lookup is disabled.
        If Me.lkupAuditTemplate.Enabled = False Then
            Me.chkFromTempAudit.Checked = False
        End If
    End Sub

    Private Sub lkupAuditTemplate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupAuditTemplate.EditValueChanged
        Try
            With Me
                If .chkFromTempAudit.Checked = True Then
                    ' This repeats the CheckedChanged path, so that picking a different audit
                    ' template while in template mode reloads its settings and keeps the
                    ' checkboxes locked.
                    If Not .lkupAuditTemplate.EditValue = "" Then
                        AuditTemplateData(.lkupAuditTemplate.EditValue)

                        Dim ctrl As New Control
                        For Each ctrl In .pnlAudit.Controls
                            If ctrl.GetType Is GetType(DevExpress.XtraEditors.CheckEdit) Then
                                ctrl.Enabled = False
                            End If
                        Next
                        .lkupAuditTemplate.Enabled = True
                        .chkFromTempAudit.Enabled = True
                        .chkSubsettings.Enabled = True
                    End If
                End If
            End With
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
