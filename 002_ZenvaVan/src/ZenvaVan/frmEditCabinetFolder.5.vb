' Manages the tab pages, security template and audit-trail template handling of the cabinet/folder
' edit form. In multiple-item mode, a click on a small box in a tab header turns that page's
' settings on or off: it enables or disables the page's controls and clears the page's change
' flag. Changing tabs applies the user's file/folder and application rights by locking editors.
' The security and audit radio options, template lookups and the pbxDeleteST/pbxDeleteAT boxes
' work as a chain: a lookup stores the chosen template key in the box's Tag, and its Closed
' handler calls the matching TextChanged routine, which either applies the template or resets the
' radio option. Option handlers share the blnShowLookUp flag, which makes them skip one change,
' and they mark blnSecurity or blnAudittrail and enable CmdApply.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' In multiple-item mode each tab header carries an image that acts as a checkbox, and this
    ''' handler turns it on or off when the user releases the mouse over it.
    ''' </summary>
    Private Sub tabctrlNew_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabctrlNew.MouseUp
        Try
            If IsMultiple = False Then Exit Sub

            Dim tctrl As XtraTabControl
            Dim hiXtra As XtraTabHitInfo
            tctrl = CType(sender, DevExpress.XtraTab.XtraTabControl)
            If tctrl Is Nothing Then
                Exit Sub
            End If

            ' The hit test must land on a page header, so clicks on page bodies or empty strip
            ' space do nothing.
            hiXtra = tctrl.CalcHitInfo(New Point(e.X, e.Y))
            If Not hiXtra.Page Is Nothing AndAlso hiXtra.HitTest = XtraTabHitTest.PageHeader Then
                ' ViewInfo is not public on XtraTabControl, so reflection is the only way to read
                ' header geometry; if the property cannot be found, pi is Nothing and the
                ' resulting exception is logged by the Catch.
                Dim pi As System.Reflection.PropertyInfo = GetType(XtraTabControl).GetProperty("ViewInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

                Dim tci As BaseTabControlViewInfo = TryCast(pi.GetValue(tabctrlNew, Nothing), BaseTabControlViewInfo)
                ' The bounds come from the currently selected page, not from hiXtra.Page, so the
                ' box tested is the one on the selected header.
                Dim R As Rectangle = tci.HeaderInfo.AllPages((tabctrlNew.SelectedTabPage)).Bounds
                ' The box is 14x14 pixels, offset 8 right and 5 down from the header corner; a
                ' header at X=100, Y=20 gives a hot area from 108 to 122 across and 25 to 39 down.
                Dim myCheck As New Rectangle(R.X + 8, R.Y + 5, 14, 14)

                If myCheck.Contains(hiXtra.HitPoint) Then
                    Dim ctrlTemp As New Control
                    ' ImageIndex 0 means the page's settings are included. Switching to 1 disables
                    ' every direct child control and clears that page's change flag, so Apply
                    ' ignores it.
                    If tctrl.SelectedTabPage.ImageIndex = 0 Then
                        tctrl.SelectedTabPage.ImageIndex = 1
                        For Each ctrlTemp In tctrl.SelectedTabPage.Controls
                            ctrlTemp.Enabled = False
                        Next
                        ' Tag identifies the page (0 General, 1 Profile, 2 Property, 3 Security),
                        ' and each case resets only the state that belongs to that page.
                        Select Case tctrl.SelectedTabPage.Tag
                            Case 0
                                blnGeneral = False
                                blnAssgineSecChange = False
                                txtDescr.Text = ""
                            Case 1
                                blnProfile = False
                                ' Unticks every profile row and clears all default marks before
                                ' the profile option is moved to index 1.
                                SelectAllProfile(0)
                                rdoProfileOption.SelectedIndex = 1
                            Case 2
                                blnProperty = False
                            Case 3
                                blnSecurity = False
                                rdoSecurityOption.SelectedIndex = 1 'None
                                lblOwnerName.Text = "None"
                        End Select
                    Else
                        tctrl.SelectedTabPage.ImageIndex = 0
                        For Each ctrlTemp In tctrl.SelectedTabPage.Controls
                            ctrlTemp.Enabled = True
                        Next
                        ' Re-including the profile page, found here by position rather than by
                        ' Tag, ticks every profile again and marks row 0 as the default.
                        If tctrl.SelectedTabPageIndex = 1 Then
                            SelectAllProfile(1)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets colAdd on every row of gvProfile to bln. Row 0 is made default, but bln = 0 then clears
    ''' colDefault on every row, row 0 included. With three rows and bln = 1, all three get colAdd 1
    ''' and only row 0 is set to default. Errors are swallowed without logging.
    ''' </summary>
    Private Sub SelectAllProfile(ByVal bln As Int16)
        Try
            Dim k As Int32
            For k = 0 To gvProfile.RowCount - 1
                gvProfile.SetRowCellValue(k, "colAdd", bln)
                If k = 0 Then
                    gvProfile.SetRowCellValue(k, "colDefault", 1)
                End If
                If bln = 0 Then
                    gvProfile.SetRowCellValue(k, "colDefault", 0)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Applies rights each time a tab is shown. Most branches only lock editors; the audit and
    ''' section pages set enabled both ways, and the security option is re-enabled when the right is
    ''' held.
    ''' </summary>
    Private Sub tabbctrlNew_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlNew.SelectedPageChanged

        Try
            ' Shortcut (.LNK) items skip every rights check; ToUpper makes the extension test
            ' case-insensitive.
            If System.IO.Path.GetExtension(drObj("Name")).ToUpper = ".LNK" Then Exit Sub
            Select Case tabctrlNew.SelectedTabPage.Tag
                Case 0 'General
                    If IsMultiple = False Then
                        ' Without the create-version right, name and description become read-only,
                        ' and the version stays editable only for the user who owns the version,
                        ' compared after trimming.
                        If FileFolderRight(SecurityTid, strOwnID, RIGHT.CREATEVERSION, Nothing, Nothing) = False Then
                            txtName.Properties.ReadOnly = True
                            txtDescr.Properties.ReadOnly = True
                            If strVersionOwner.Trim = strUserId.Trim Then
                                txtVer.Properties.ReadOnly = False
                            Else
                                txtVer.Properties.ReadOnly = True
                            End If
                        End If
                        ' blnOwnerChange is only ever raised here, never cleared, so a value from
                        ' an earlier tab visit persists.
                        If FileFolderRight(SecurityTid, strOwnID, RIGHT.CHANGEOWNER, Nothing, Nothing) = True Then
                            blnOwnerChange = True
                        End If
                    End If
                Case 1 'Profile Tab
                    If IsMultiple = False Then
                        ' IDs starting with "FD" are checked against the set-available-profile
                        ' right, IDs starting with "FL" against overwrite-and-delete; other
                        ' prefixes leave the grid as it is.
                        If strFileFolderID.StartsWith("FD") Then
                            If FileFolderRight(SecurityTid, strOwnID, RIGHT.SETAVAILABLEPROFILE, Nothing, Nothing) = False Then
                                gvProfile.Columns(0).OptionsColumn.AllowEdit = False
                                gvProfile.Columns(1).OptionsColumn.AllowEdit = False
                                gvProfile.Columns(2).OptionsColumn.AllowEdit = False
                                gvProfile.Columns(3).OptionsColumn.AllowEdit = False
                                gvProfile.Columns(4).OptionsColumn.AllowEdit = False
                                gvProfile.OptionsBehavior.Editable = False
                                chkSubsettingProfile.Enabled = False
                                pbxDeletePT.Enabled = False
                                rdoProfileOption.Enabled = False
                            End If
                        ElseIf strFileFolderID.StartsWith("FL") Then
                            If FileFolderRight(SecurityTid, strOwnID, RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) = False Then
                                gvProfile.Columns(0).OptionsColumn.AllowEdit = False
                                gvProfile.Columns(1).OptionsColumn.AllowEdit = False
                                gvProfile.Columns(2).OptionsColumn.AllowEdit = False
                                gvProfile.Columns(3).OptionsColumn.AllowEdit = False
                                gvProfile.Columns(4).OptionsColumn.AllowEdit = False
                                gvProfile.OptionsBehavior.Editable = False
                                chkSubsettingProfile.Enabled = False
                                ProfileProperties1.Enabled = False
                            End If
                        End If
                    End If
                Case 2 'Property
                    If IsMultiple = False Then
                        If FileFolderRight(SecurityTid, strOwnID, RIGHT.CREATEVERSION, Nothing, Nothing) = False Then
                            ProfileProperties1.Enabled = False
                        End If
                    End If
                Case 3 'Security Tab
                    ' "FL" items lose the sub-setting and ownership controls in every mode.
                    ' Substring throws on an ID shorter than two characters, and the Catch logs
                    ' it.
                    If strFileFolderID.Substring(0, 2) = "FL" Then
                        chkSubsettingSecurity.Enabled = False
                        HypChangeOwnership.Enabled = False
                    End If
                    If IsMultiple = False Then
                        If FileFolderRight(SecurityTid, strOwnID, RIGHT.CHANGESECURITY, Nothing, Nothing) = True Then
                            rdoSecurityOption.Enabled = True
                        Else
                            ' blnRight is set before EnableDisableSetting(False) runs, so that
                            ' call can see the rights-based lock.
                            blnRight = True
                            EnableDisableSetting(False)
                            chkSubsettingSecurity.Enabled = False
                            rdoSecurityOption.Enabled = False
                        End If
                    End If
                Case 4 'Audit trail
                    ' Audit controls follow the application-level audit right in both directions,
                    ' whatever the single/multiple mode.
                    If Applicationright(APPRIGHT.SETAUDITSETTINGS) = False Then
                        pnlAuditSetting.Enabled = False
                        chkSubsettingsAudit.Enabled = False
                        rdoAuditOption.Enabled = False
                    Else
                        pnlAuditSetting.Enabled = True
                        chkSubsettingsAudit.Enabled = True
                        rdoAuditOption.Enabled = True
                    End If
                Case 5 'Index
                Case 6 'Assigned status
                Case 7 'Section
                    ' Section editing buttons follow the create-sections right; the audit
                    ' sub-settings box is tied to the same branch.
                    If Applicationright(APPRIGHT.CREATESECTIONS) = True Then
                        cmdAddSection.Enabled = True
                        cmdRemoveSection.Enabled = True
                        cmdEditSection.Enabled = True
                        cmdUpSec.Enabled = True
                        cmdDownSec.Enabled = True
                        RdoSectype.Enabled = True
                        ' The audit sub-settings checkbox is enabled here only when the
                        ' audit-settings right is also held.
                        chkSubsettingsAudit.Enabled = Applicationright(APPRIGHT.SETAUDITSETTINGS)
                    Else
                        cmdAddSection.Enabled = False
                        cmdRemoveSection.Enabled = False
                        cmdEditSection.Enabled = False
                        cmdUpSec.Enabled = False
                        cmdDownSec.Enabled = False
                        RdoSectype.Enabled = False
                        chkSubsettingsAudit.Enabled = False
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes this form from hstfrmedit under its item ID, so another editor for the same item can
    ''' be opened, and releases the lookup dataset.
    ''' </summary>
    Private Sub frmEditCabinetFolder_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            hstfrmedit.Remove(strFileFolderID)
            dslkp.Dispose()
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub rdoSecurityOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSecurityOption.SelectedIndexChanged
        Try
            ' blnShowLookUp = False makes the handler skip exactly one change and re-arm itself,
            ' which lets code set SelectedIndex without running the option logic.
            If blnShowLookUp = False Then
                blnShowLookUp = True
                Exit Sub
            End If
            If rdoSecurityOption.SelectedIndex = 0 Then 'Inherit from parent
                EnableDisableSetting(False)
                ' Inheriting replaces the working security template ID with the parent's and
                ' reloads the rights grid from it.
                SecurityTid = ParentSecTID
                FillGridRight()
            ElseIf rdoSecurityOption.SelectedIndex = 1 Then 'overwrite
                EnableDisableSetting(True)
            ElseIf rdoSecurityOption.SelectedIndex = 2 Then 'Use Template
                ShowTemplateList("Security")
                EnableDisableSetting(False)
            End If
            ' Any handled option change marks the security page dirty and enables Apply.
            blnSecurity = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a full-rights Administrator row to dtRight and binds the grid sorted by GUID then User.
    ''' </summary>
    Private Sub FillAdminOwner()
        Try
            Dim dr As DataRow = dtRight.NewRow
            dr(0) = "GR0001"
            dr(1) = "Administrator"
            Dim i As Integer
            ' Columns 2 to 13, twelve in all, receive "Y", so the row holds every right column the
            ' loop covers.
            For i = 2 To 13
                dr(i) = "Y"
            Next
            dtRight.Rows.Add(dr)
            ' The grid is bound to the first table of dsFileright, while the sort is set on
            ' dtRight's default view.
            gdRight.DataSource = dsFileright.Tables(0)
            dtRight.DefaultView.Sort = "GUID,User"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


#Region "Security Tab"

    ''' <summary>
    ''' Stores the chosen template key in the box's Tag and its display name in Text; the key is
    ''' what later becomes SecurityTid.
    ''' </summary>
    Private Sub lkupSecurityTemplate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupSecurityTemplate.EditValueChanged
        Try
            pbxDeleteST.Tag = lkupSecurityTemplate.EditValue
            pbxDeleteST.Text = lkupSecurityTemplate.Text
            lkupSecurityTemplate.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the dropdown hides it and runs the apply-or-reset routine, whether or not a value
    ''' was picked.
    ''' </summary>
    Private Sub lkupSecurityTemplate_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupSecurityTemplate.Closed
        Try
            lkupSecurityTemplate.Visible = False
            pbxDeleteST_TextChanged(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This routine has no Handles clause; in this file it runs from lkupSecurityTemplate_Closed.
    ''' </summary>
    Private Sub pbxDeleteST_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Tag is compared as a string, and in Visual Basic Nothing equals "", so an unset Tag
            ' also takes the reset branch.
            If pbxDeleteST.Tag = "" Then
                If blnfolder Then
                    ' Folders fall back to inheriting from the parent and files to overwrite;
                    ' setting SelectedIndex raises rdoSecurityOption_SelectedIndexChanged when the
                    ' index actually changes.
                    rdoSecurityOption.SelectedIndex = 0
                    EnableDisableSetting(False)
                Else
                    rdoSecurityOption.SelectedIndex = 1
                    EnableDisableSetting(True)
                End If
                pbxDeleteST.Tag = Nothing
                lblSTTitle.Visible = False
                pbxDeleteST.Visible = False
                rdoSecurityOption.Visible = True
            Else
                ' A chosen template becomes the working security ID; the option buttons are hidden
                ' and the title and template box shown before the grid reloads from that ID.
                SecurityTid = pbxDeleteST.Tag
                rdoSecurityOption.Visible = False
                lblSTTitle.Visible = True
                pbxDeleteST.Visible = True
                FillGridRight()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub pbxShowAT_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ShowTemplateList("Audit")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Audit Trail"

    ''' <summary>
    ''' Mirrors the security option handler for the audit page, with the same one-shot blnShowLookUp
    ''' skip.
    ''' </summary>
    Private Sub rdoAuditOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoAuditOption.SelectedIndexChanged
        Try
            If blnShowLookUp = False Then
                blnShowLookUp = True
                Exit Sub
            End If
            If rdoAuditOption.SelectedIndex = 0 Then 'Inherit from parent
                Dim ctrlTemp As New Control
                For Each ctrlTemp In pnlAuditSetting.Controls
                    ' The type test is exact, so only direct children of pnlAuditSetting that are
                    ' exactly CheckEdit or PanelControl are switched; derived editors and nested
                    ' controls are left alone.
                    If ctrlTemp.GetType = GetType(DevExpress.XtraEditors.CheckEdit) Or ctrlTemp.GetType = GetType(DevExpress.XtraEditors.PanelControl) Then
                        ctrlTemp.Enabled = False
                    End If
                Next
            ElseIf rdoAuditOption.SelectedIndex = 1 Then 'overwrite
                Dim ctrlTemp As New Control
                For Each ctrlTemp In pnlAuditSetting.Controls
                    If ctrlTemp.GetType = GetType(DevExpress.XtraEditors.CheckEdit) Or ctrlTemp.GetType = GetType(DevExpress.XtraEditors.PanelControl) Then
                        ctrlTemp.Enabled = True
                    End If
                Next
            ElseIf rdoAuditOption.SelectedIndex = 2 Then 'Use Template
                ' Template mode only opens the template list; the audit controls keep their
                ' current enabled state until a template is applied.
                ShowTemplateList("Audit")
            End If
            blnAudittrail = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub lkupAuditTemplate_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupAuditTemplate.Closed
        Try
            lkupAuditTemplate.Visible = False
            pbxDeleteAT_TextChanged(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the security routine, this one decides on the box's Text rather than its Tag.
    ''' </summary>
    Private Sub pbxDeleteAT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If pbxDeleteAT.Text = "" Then
                pbxDeleteAT.Tag = Nothing
                lblATTitle.Visible = False
                pbxDeleteAT.Visible = False
                pbxDeleteAT.Visible = False
                rdoAuditOption.Visible = True
                ' Resetting the option raises rdoAuditOption_SelectedIndexChanged when the index
                ' changes, which re-enables or disables the audit controls to match.
                If blnfolder Then
                    rdoAuditOption.SelectedIndex = 0
                Else
                    rdoAuditOption.SelectedIndex = 1
                End If
            Else
                pbxDeleteAT.Visible = True
                ' The template key becomes AuditTid and its settings are loaded. The audit
                ' checkboxes are then locked, because a template, not the user, defines them.
                AuditTid = pbxDeleteAT.Tag
                AuditTemplateData(pbxDeleteAT.Tag)
                Dim ctrlTemp As New Control
                For Each ctrlTemp In pnlAuditSetting.Controls
                    If ctrlTemp.GetType = GetType(DevExpress.XtraEditors.CheckEdit) Or ctrlTemp.GetType = GetType(DevExpress.XtraEditors.PanelControl) Then
                        ctrlTemp.Enabled = False
                    End If
                Next
                rdoAuditOption.Visible = False
                lblATTitle.Visible = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the chosen audit template key in the box's Tag and its name in Text; the apply step
    ''' happens when the dropdown closes.
    ''' </summary>
    Private Sub lkupAuditTemplate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupAuditTemplate.EditValueChanged
        Try
            pbxDeleteAT.Tag = lkupAuditTemplate.EditValue
            pbxDeleteAT.Text = lkupAuditTemplate.Text
            lkupAuditTemplate.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
End Class
End Namespace
