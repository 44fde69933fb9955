' Runs the security and audit sections of the folder-template form. In each section a radio choice
' locks the controls (index 0), unlocks them (index 1) or opens a template list (index 2). Picking
' from a lookup stores the template id in a picture box's Tag and its name in Text, and the
' lookup's Closed handler then calls the matching TextChanged routine, which either restores the
' radio group or locks the section to show that template. Audit flags travel as a string of 22
' digits that AuditTemplateData reads and getAuditflags builds in the same order. ExitEvent marks
' batches of checkbox writes made in code, and in Edit mode outside template filling, each change
' sets ApplyChange on the focused tree node.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Switches the security section between locked, editable and template-based permissions,
    ''' clearing the right-hand grid each time so no rows from the previous mode remain.
    ''' </summary>
    Private Sub rdoSecurityOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoSecurityOption.SelectedIndexChanged
        Try
            ' blnShowLookUp works as a one-shot suppressor: when it is False, this change is
            ' ignored and the flag is rearmed, so only the next change is handled.
            If blnShowLookUp = False Then
                blnShowLookUp = True
                Return
            End If
            ' Index 0 disables every editing command and empties the grid, then clears the stored
            ' template so the section carries no template id.
            If rdoSecurityOption.SelectedIndex = 0 Then
                cmdAdd.Enabled = False
                cmdRemove.Enabled = False
                cmdEdit.Enabled = False
                gdRight.Enabled = False
                FillGridRight(Nothing)
                rdoSecurityOption.BringToFront()
                pbxDeleteST.Tag = ""
                pbxDeleteST.Text = ""
            ElseIf rdoSecurityOption.SelectedIndex = 1 Then
                cmdEdit.Enabled = True
                cmdAdd.Enabled = True
                cmdRemove.Enabled = True
                gdRight.Enabled = True
                rdoSecurityOption.BringToFront()
                FillGridRight(Nothing)
            ElseIf rdoSecurityOption.SelectedIndex = 2 Then
                ' Index 2 hands off to ShowTemplateList; the chosen template then arrives through
                ' lkupSecurityTemplate_EditValueChanged and lkupSecurityTemplate_Closed.
                ShowTemplateList("Security")
                FillGridRight(Nothing)
            End If
            ' Marks the focused folder node as changed, but only for user edits in Edit mode;
            ' while blnFillTemplate is True the form is loading values itself, and those writes
            ' must not count as changes.
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("ApplyChange") = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause and is reached here through lkupSecurityTemplate_Closed.
    ''' pbxDeleteST.Text is treated as the switch between "a security template is applied" and "no
    ''' template".
    ''' </summary>
    Private Sub pbxDeleteST_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Empty text means no template: the radio group comes back and is forced to index 0,
            ' which, if the index changes, runs rdoSecurityOption_SelectedIndexChanged and locks
            ' the section.
            If pbxDeleteST.Text = "" Then
                pbxDeleteST.Tag = Nothing
                lblSTTitle.Visible = False
                pbxDeleteST.Visible = False
                pbxDeleteST.Visible = False
                rdoSecurityOption.Visible = True
                rdoSecurityOption.SelectedIndex = 0
            Else
                ' A template name is present: the radio group and lookup are hidden, and the grid
                ' is filled from the template id held in Tag but left read-only, with add, edit
                ' and remove disabled.
                lkupSecurityTemplate.Visible = False
                rdoSecurityOption.Visible = False
                lblSTTitle.Visible = True
                gdRight.Enabled = False
                pbxDeleteST.Visible = True

                pbxDeleteST.ToolTip = pbxDeleteST.Text
                FillGridRight(pbxDeleteST.Tag)
                cmdEdit.Enabled = False
                cmdRemove.Enabled = False
                cmdAdd.Enabled = False
            End If
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("ApplyChange") = True
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the lookup applies whatever EditValueChanged stored; if nothing was chosen and Text
    ''' is still empty, the TextChanged routine takes its reset path instead.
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
    ''' Must run before Closed reads the values: Tag keeps the template key for FillGridRight and
    ''' Text keeps the display name used for the title and tooltip.
    ''' </summary>
    Private Sub lkupSecurityTemplate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupSecurityTemplate.EditValueChanged
        Try
            pbxDeleteST.Tag = lkupSecurityTemplate.EditValue
            pbxDeleteST.Text = lkupSecurityTemplate.Text
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one audit template row and copies its AUDITFLG digit string onto the audit checkboxes,
    ''' one character per box. When the id is Nothing, nothing is queried and the boxes keep their
    ''' values.
    ''' </summary>
    Private Sub AuditTemplateData(Optional ByVal strAuditTemplate As String = Nothing)
        Dim DsTreeData As New DataSet
        Try
            If Not strAuditTemplate Is Nothing Then
                ' Single quotes in the id are doubled so the value stays inside the SQL string
                ' literal.
                objDB.cmdDataset("select * from audittemplate where AUDITTEMPID ='" & strAuditTemplate.Replace("'", "''") & "'", DsTreeData, "AuditSetting")
                If DsTreeData.Tables(0).Rows.Count > 0 Then
                    ' ExitEvent is raised for the batch so chkAdd_CheckedChanged treats these
                    ' writes as programmatic and skips its chkSubsettings reset.
                    ExitEvent = True
                    ' Each character is parsed as an integer and converted to Boolean, so "0"
                    ' gives False and any other digit gives True. For example,
                    ' "1000000000000000000001" checks only chkSubsettings and chkNotes. Fewer than
                    ' 22 characters, or a non-digit, throws here; the exception is logged, and the
                    ' boxes not yet set keep their previous state.
                    chkSubsettings.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(0, 1)))
                    chkView.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(1, 1)))
                    chkAdd.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(2, 1)))
                    chkCopy.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(3, 1)))
                    chkRoute.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(4, 1)))
                    chkRename.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(5, 1)))
                    chkMove.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(6, 1)))
                    chkCheckedin.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(7, 1)))
                    chkCheckedout.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(8, 1)))
                    chkVersion.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(9, 1)))
                    ChkAudit.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(10, 1)))
                    chkProfile.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(11, 1)))
                    chkSecurity.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(12, 1)))
                    chkChangedOwner.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(13, 1)))
                    chkMoved2Trash.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(14, 1)))
                    chkRestore.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(15, 1)))
                    chkPerDeleted.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(16, 1)))
                    chkExport.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(17, 1)))
                    chkScanned.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(18, 1)))
                    chkOverWrite.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(19, 1)))
                    chkPrint.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(20, 1)))
                    chkNotes.Checked = Convert.ToBoolean(Convert.ToInt32(DsTreeData.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(21, 1)))
                    ExitEvent = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' The DataSet is disposed whether or not the query or parsing failed.
            DsTreeData.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the 22-character audit flag string in the same character order that AuditTemplateData
    ''' reads, so a saved string loads back onto the same boxes.
    ''' </summary>
    Private Function getAuditflags() As String
        Try
            ' Convert.ToInt32 turns True into 1 and False into 0, and + joins the digit strings.
            ' For example, everything checked except chkView gives "1011111111111111111111". If an
            ' exception is caught, the function returns Nothing.
            getAuditflags = Convert.ToInt32(chkSubsettings.Checked).ToString + Convert.ToInt32(chkView.Checked).ToString + Convert.ToInt32(chkAdd.Checked).ToString + Convert.ToInt32(chkCopy.Checked).ToString + Convert.ToInt32(chkRoute.Checked).ToString + Convert.ToInt32(chkRename.Checked).ToString + Convert.ToInt32(chkMove.Checked).ToString + Convert.ToInt32(chkCheckedin.Checked).ToString + Convert.ToInt32(chkCheckedout.Checked).ToString + Convert.ToInt32(chkVersion.Checked).ToString + Convert.ToInt32(ChkAudit.Checked).ToString + Convert.ToInt32(chkProfile.Checked).ToString + Convert.ToInt32(chkSecurity.Checked).ToString + Convert.ToInt32(chkChangedOwner.Checked).ToString + Convert.ToInt32(chkMoved2Trash.Checked).ToString + Convert.ToInt32(chkRestore.Checked).ToString + Convert.ToInt32(chkPerDeleted.Checked).ToString + Convert.ToInt32(chkExport.Checked).ToString + Convert.ToInt32(chkScanned.Checked).ToString + Convert.ToInt32(chkOverWrite.Checked).ToString + Convert.ToInt32(chkPrint.Checked).ToString + Convert.ToInt32(chkNotes.Checked).ToString
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Keeps chkAll in step with the individual audit boxes; chkSubsettings is neither set nor
    ''' cleared here.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Try
            ' Checking chkAll ticks every flag. Each write raises chkAdd_CheckedChanged, which
            ' sets chkAll again from the current boxes; once the last box is on, that call finds
            ' all checked, so chkAll ends checked.
            If chkAll.Checked Then
                ExitEvent = True
                chkAdd.Checked = True
                chkChangedOwner.Checked = True
                chkCheckedin.Checked = True
                chkCheckedout.Checked = True
                chkCopy.Checked = True
                chkMove.Checked = True
                chkMoved2Trash.Checked = True
                chkPerDeleted.Checked = True
                chkProfile.Checked = True
                chkRename.Checked = True
                chkRestore.Checked = True
                chkRoute.Checked = True
                chkScanned.Checked = True
                chkSecurity.Checked = True
                chkVersion.Checked = True
                chkView.Checked = True
                ChkAudit.Checked = True
                chkExport.Checked = True
                chkScanned.Checked = True
                chkOverWrite.Checked = True
                chkPrint.Checked = True
                chkNotes.Checked = True
                ExitEvent = False
                Return
            End If
            ' When chkAll is cleared because one individual box was unchecked, the others are
            ' still set partly and this test fails, so the other boxes are left alone. Only when
            ' every box is still checked, meaning the user cleared chkAll directly, does the code
            ' go on to clear them all.
            If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True And chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True And chkProfile.Checked = True And chkRename.Checked = True And chkRestore.Checked = True And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True And chkChangedOwner.Checked = True And chkRoute.Checked = True And chkExport.Checked = True And chkOverWrite.Checked = True And chkPrint.Checked = True And chkNotes.Checked = True Then
            Else
                Return
            End If
            ' Clears every flag as one programmatic batch under ExitEvent, re-enabling chkView on
            ' the way.
            ExitEvent = True
            chkAdd.Checked = False
            chkChangedOwner.Checked = False
            chkCheckedin.Checked = False
            chkCheckedout.Checked = False
            chkCopy.Checked = False
            chkMove.Checked = False
            chkMoved2Trash.Checked = False
            chkPerDeleted.Checked = False
            chkProfile.Checked = False
            chkRename.Checked = False
            chkRestore.Checked = False
            chkRoute.Checked = False
            chkScanned.Checked = False
            chkSecurity.Checked = False
            chkVersion.Checked = False
            chkView.Checked = False
            ChkAudit.Checked = False
            chkView.Enabled = True
            chkExport.Checked = False
            chkScanned.Checked = False
            chkOverWrite.Checked = False
            chkPrint.Checked = False
            chkNotes.Checked = False
            ExitEvent = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same three-way pattern as the security option, applied to the controls inside
    ''' pnlAuditSetting.
    ''' </summary>
    Private Sub rdoAuditOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoAuditOption.SelectedIndexChanged
        Try
            If blnShowLookUp = False Then
                blnShowLookUp = True
                Return
            End If
            ' Only direct children of pnlAuditSetting whose type is exactly CheckEdit or
            ' PanelControl are affected, because GetType Is does not match subclasses.
            If rdoAuditOption.SelectedIndex = 0 Then
                Dim ctrl As New Control
                For Each ctrl In pnlAuditSetting.Controls
                    If ctrl.GetType Is GetType(CheckEdit) Or ctrl.GetType Is GetType(PanelControl) Then
                        ctrl.Enabled = False
                    End If
                Next
                ' chkSubsettings is enabled again after the loop, so it remains usable even while
                ' the other flags are locked.
                chkSubsettings.Enabled = True
                rdoAuditOption.BringToFront()
            ElseIf rdoAuditOption.SelectedIndex = 1 Then
                Dim ctrl As New Control
                For Each ctrl In pnlAuditSetting.Controls
                    If ctrl.GetType Is GetType(CheckEdit) Or ctrl.GetType Is GetType(PanelControl) Then
                        ctrl.Enabled = True
                    End If
                Next
                chkSubsettings.Enabled = True
                rdoAuditOption.BringToFront()
            ElseIf rdoAuditOption.SelectedIndex = 2 Then
                ' The template chosen from this list comes back through
                ' lkupAuditTemplate_EditValueChanged and lkupAuditTemplate_Closed.
                ShowTemplateList("Audit")
            End If
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("ApplyChange") = True
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause and is reached through lkupAuditTemplate_Closed; non-empty
    ''' pbxDeleteAT.Text means an audit template is applied.
    ''' </summary>
    Private Sub pbxDeleteAT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If pbxDeleteAT.Text = "" Then
                pbxDeleteAT.Tag = Nothing
                lblATTitle.Visible = False
                pbxDeleteAT.Visible = False
                pbxDeleteAT.Visible = False
                rdoAuditOption.Visible = True
                ' Resetting to index 0 runs rdoAuditOption_SelectedIndexChanged if the index
                ' changes, which locks the flag controls.
                rdoAuditOption.SelectedIndex = 0
            Else
                lkupAuditTemplate.Visible = False
                rdoAuditOption.Visible = False
                lblATTitle.Visible = True
                pbxDeleteAT.Visible = True

                ' Loads the template's flags from the id in Tag, then locks the flag controls so
                ' they show the template read-only, leaving only chkSubsettings editable.
                AuditTemplateData(pbxDeleteAT.Tag)
                Dim ctrl As New Control
                For Each ctrl In pnlAuditSetting.Controls
                    If ctrl.GetType Is GetType(CheckEdit) Or ctrl.GetType Is GetType(PanelControl) Then
                        ctrl.Enabled = False
                    End If
                Next
                chkSubsettings.Enabled = True
                pbxDeleteAT.ToolTip = pbxDeleteAT.Text
            End If
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("ApplyChange") = True
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the lookup hides it and applies the stored template, or resets the section if no
    ''' name was stored.
    ''' </summary>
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
    ''' Stores the template key in Tag and its display name in Text for pbxDeleteAT_TextChanged to
    ''' use when the lookup closes.
    ''' </summary>
    Private Sub lkupAuditTemplate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupAuditTemplate.EditValueChanged
        Try
            pbxDeleteAT.Tag = lkupAuditTemplate.EditValue
            pbxDeleteAT.Text = lkupAuditTemplate.Text
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for all individual audit flags except chkScanned and chkSubsettings. It keeps
    ''' chkAll in step, mirrors chkAdd onto chkScanned for a tagged sender, and clears
    ''' chkSubsettings after a user edit.
    ''' </summary>
    Private Sub chkAdd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAudit.CheckedChanged, chkVersion.CheckedChanged, chkView.CheckedChanged, chkRoute.CheckedChanged, chkRestore.CheckedChanged, chkRename.CheckedChanged, chkPerDeleted.CheckedChanged, chkProfile.CheckedChanged, chkMoved2Trash.CheckedChanged, chkCheckedout.CheckedChanged, chkMove.CheckedChanged, chkCopy.CheckedChanged, chkCheckedin.CheckedChanged, chkChangedOwner.CheckedChanged, chkSecurity.CheckedChanged, chkAdd.CheckedChanged, chkExport.CheckedChanged, chkNotes.CheckedChanged, chkPrint.CheckedChanged, chkOverWrite.CheckedChanged
        Try
            ' Reads ExitEvent before any writes below raise nested events, so this call knows
            ' whether it is running inside a batch started by AuditTemplateData or
            ' chkAll_CheckedChanged.
            Dim blnInBatch As Boolean = ExitEvent
            ' chkScanned is not part of this test; setting chkAll to False here does not clear the
            ' other boxes, because chkAll_CheckedChanged returns early unless every box is still
            ' checked.
            If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True And chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True And chkPerDeleted.Checked = True And chkProfile.Checked = True And chkRename.Checked = True And chkRestore.Checked = True And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True And chkChangedOwner.Checked = True And chkRoute.Checked = True And chkExport.Checked = True And chkOverWrite.Checked = True And chkPrint.Checked = True And chkNotes.Checked = True Then
                chkAll.Checked = True
            Else
                chkAll.Checked = False
            End If
            ' When the sender's repository item has the Tag "I", chkScanned is set to match
            ' chkAdd, which keeps chkScanned tied to chkAdd instead of being tested with the other
            ' boxes.
            If CType(CType(sender, CheckEdit).Properties, DevExpress.XtraEditors.Repository.RepositoryItem).Tag = "I" Then
                chkScanned.Checked = chkAdd.Checked
            End If
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("ApplyChange") = True
                End If
            End If
            ' When ExitEvent was True on entry, this skips the chkSubsettings reset and leaves
            ' the flag as it is, so every change raised inside the batch is skipped.
            If blnInBatch Then
                Return
            End If
            ' Outside a batch, any single flag change clears chkSubsettings. ExitEvent is raised
            ' around the write so the change is marked as programmatic for any handler that checks
            ' it.
            ExitEvent = True
            chkSubsettings.Checked = False
            ExitEvent = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
