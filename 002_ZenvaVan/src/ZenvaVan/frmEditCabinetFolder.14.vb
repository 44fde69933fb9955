' Reads and writes the audit-trail and e-mail alert settings on this part of the edit form. Each
' set is stored as a 22-character string of "0" and "1" digits: position 0 is a sub-folder flag
' and positions 1 to 21 each belong to one checkbox. SetAuditSettings and SetEmailAlertSettings
' query the database for the current file or folder, which is chosen by the ID's two-character
' prefix, and tick the boxes from that string. getAuditflags and getEmailAlertflags rebuild the
' string from the boxes in the same positions. The checkbox, profile and radio handlers keep the
' select-all box in step, set shared change flags such as blnAudittrail, blnProperty and
' blnGeneral, and enable Apply. Errors are logged and are shown only when show_error is True.
#Region "   Imports..."

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports GalbeRio
#End Region

Namespace ZenvaVan
    Partial Public Class frmEditCabinetFolder
        Inherits DevExpress.XtraEditors.XtraForm

#Region "   Private Variables..."
#End Region

#Region "   Private Function..."

        ''' <summary>
        ''' Builds the e-mail alert flag string from the checkboxes ending in E, one character per
        ''' box. Convert.ToInt32 turns True into 1 and False into 0, and Join with an empty
        ''' separator puts the 22 digits together. Position 0 is the apply-to-sub-folders box, and
        ''' positions 1 to 21 follow the order that SetEmailAlertSettings reads back. For example,
        ''' with only chkViewE and chkAddE ticked the result is "0110000000000000000000". If
        ''' anything throws, the error is logged and the function falls off its end, returning
        ''' Nothing.
        ''' </summary>
        Private Function getEmailAlertflags() As String
            Try
                ' An upper bound of 21 gives 22 elements, indexes 0 to 21. This array and the
                ' matching Substring reads in SetEmailAlertSettings have to grow together, or the
                ' positions stop lining up.
                Dim strAuditFlags(21) As String

                strAuditFlags(0) = Convert.ToInt32(chkSubsettingsEmail.Checked).ToString
                strAuditFlags(1) = Convert.ToInt32(chkViewE.Checked).ToString
                strAuditFlags(2) = Convert.ToInt32(chkAddE.Checked).ToString
                strAuditFlags(3) = Convert.ToInt32(chkCopyE.Checked).ToString
                strAuditFlags(4) = Convert.ToInt32(chkRouteE.Checked).ToString
                strAuditFlags(5) = Convert.ToInt32(chkRenameE.Checked).ToString
                strAuditFlags(6) = Convert.ToInt32(chkMoveE.Checked).ToString
                strAuditFlags(7) = Convert.ToInt32(chkCheckedInE.Checked).ToString
                strAuditFlags(8) = Convert.ToInt32(chkCheckedoutE.Checked).ToString
                strAuditFlags(9) = Convert.ToInt32(chkVersionE.Checked).ToString
                strAuditFlags(10) = Convert.ToInt32(chkAuditE.Checked).ToString
                strAuditFlags(11) = Convert.ToInt32(chkProfileE.Checked).ToString
                strAuditFlags(12) = Convert.ToInt32(chkSecurityE.Checked).ToString
                strAuditFlags(13) = Convert.ToInt32(chkChangedOwnerE.Checked).ToString
                strAuditFlags(14) = Convert.ToInt32(chkMoved2TrashE.Checked).ToString
                strAuditFlags(15) = Convert.ToInt32(chkRestoreE.Checked).ToString
                strAuditFlags(16) = Convert.ToInt32(chkPerDeletedE.Checked).ToString
                strAuditFlags(17) = Convert.ToInt32(chkExportE.Checked).ToString
                strAuditFlags(18) = Convert.ToInt32(chkScannedE.Checked).ToString
                strAuditFlags(19) = Convert.ToInt32(chkOverwriteE.Checked).ToString
                strAuditFlags(20) = Convert.ToInt32(chkPrintE.Checked).ToString
                strAuditFlags(21) = Convert.ToInt32(chkNotesE.Checked).ToString
                Return Join(strAuditFlags, "")
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Function

        ''' <summary>
        ''' Loads the current user's e-mail alert for this file or folder and shows it. The notify
        ''' type and alert time get defaults first, so they keep those values when no alert row
        ''' exists. When a row is found, ALERTFLG positions 1 to 21 drive the E checkboxes, the
        ''' name, frequency and time fields are filled, and the alert panels are locked while the
        ''' edit and delete buttons are enabled. Only the first row returned is used.
        ''' </summary>
        Private Sub SetEmailAlertSettings()
            Try
                Dim rsAuditTemplate As New DataSet
                cmbNotifyType.SelectedIndex = 1
                cmbAlertTime.EditValue = "07:00 PM"
                ' Joins the settings and frequency tables on EMAILALERTID and filters by user and
                ' file or folder ID. Each single quote in the IDs is doubled so the value stays
                ' inside its SQL string literal. The query text goes into the shared sqlStr.
                sqlStr = "select ALERTFLG,EMAILALERTSETTINGS.EMAILALERTID,EMAILALERTNAME,FREQUENCYTYPE,FREQUENCYDAY,FREQUENCYTIME,APPLYSUBFDFLG from EMAILALERTSETTINGS,EMAILALERTFREQUENCY where EMAILALERTSETTINGS.EMAILALERTID=EMAILALERTFREQUENCY.EMAILALERTID  and EMAILALERTSETTINGS.userid= '" & Replace(strUserId, "'", "''") & "' and filefolderid= '" & Replace(strFileFolderID, "'", "''") & "'"
                objDB.cmdDataset(sqlStr, rsAuditTemplate, "AuditSetting")
                If rsAuditTemplate.Tables("AuditSetting").Rows.Count > 0 Then
                    ' Each box reads one character of ALERTFLG. Substring(i, 1) gives "0" or "1",
                    ' Convert.ToInt32 makes it a number, and Convert.ToBoolean maps 0 to False and
                    ' any other number to True. A flag string shorter than 22 characters throws
                    ' ArgumentOutOfRangeException, and a non-digit throws FormatException. Either
                    ' is caught below and leaves the later boxes unset. Position 0 is not read
                    ' here.
                    chkViewE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(1, 1)))
                    chkAddE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(2, 1)))
                    chkCopyE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(3, 1)))
                    chkRouteE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(4, 1)))
                    chkRenameE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(5, 1)))
                    chkMoveE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(6, 1)))
                    chkCheckedInE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(7, 1)))
                    chkCheckedoutE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(8, 1)))
                    chkVersionE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(9, 1)))
                    chkAuditE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(10, 1)))
                    chkProfileE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(11, 1)))
                    chkSecurityE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(12, 1)))
                    chkChangedOwnerE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(13, 1)))
                    chkMoved2TrashE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(14, 1)))
                    chkRestoreE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(15, 1)))
                    chkPerDeletedE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(16, 1)))
                    chkExportE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(17, 1)))
                    chkScannedE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(18, 1)))
                    chkOverwriteE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(19, 1)))
                    chkPrintE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(20, 1)))
                    chkNotesE.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("ALERTFLG").ToString.Substring(21, 1)))
                    ' Only IDs starting with "FD", the folder case, carry the sub-folder option,
                    ' and it comes from the APPLYSUBFDFLG column rather than from position 0 of
                    ' the flag string. For other IDs the box is hidden. An ID shorter than two
                    ' characters makes Substring throw.
                    If strFileFolderID.Substring(0, 2) = "FD" Then
                        chkSubsettingsEmail.Checked = CBool(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("APPLYSUBFDFLG"))
                        ' The raw column value is also kept in Tag, separate from Checked, so the
                        ' loaded value stays available after the user toggles the box.
                        chkSubsettingsEmail.Tag = rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("APPLYSUBFDFLG")
                    Else
                        chkSubsettingsEmail.Visible = False
                    End If
                    txtEmailAlertName.Text = CStr(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("EMAILALERTNAME"))
                    ' EMAILALERTID is stored in the name box's Tag, and APPLYSUBFDFLG again on the
                    ' delete button's Tag, which ties the displayed alert to its database row.
                    txtEmailAlertName.Tag = rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("EMAILALERTID")
                    cmbNotifyType.Text = CStr(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("FREQUENCYTYPE"))
                    cmbDay.Text = CStr(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("FREQUENCYDAY"))
                    cmbAlertTime.EditValue = rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("FREQUENCYTIME")
                    cmdDelAlert.Tag = rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("APPLYSUBFDFLG")
                    ' An existing alert is shown read-only: both panels and the name box are
                    ' disabled, while delete and edit become available.
                    cmdDelAlert.Enabled = True
                    btnEditAlert.Enabled = True
                    pnlAlert.Enabled = False
                    pnlAlert1.Enabled = False
                    txtEmailAlertName.Enabled = False
                End If
                ' Dispose is reached only on the success path, because an exception jumps straight
                ' to the Catch.
                rsAuditTemplate.Dispose()
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Select-all handler for the audit checkboxes. Checking it ticks every audit box.
        ''' Unchecking it clears them only when every listed box is still ticked, which is the case
        ''' when the user clears chkAll directly. When the per-box handler clears chkAll because one
        ''' box went off, that box is already unchecked, so the condition fails and the other boxes
        ''' keep their state.
        ''' </summary>
        Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
            ' Marks the audit section as changed before anything else, so the flag is set even if
            ' setting a box throws.
            blnAudittrail = True
            Try
                If chkAll.Checked Then
                    ' Each assignment that changes a box raises chkAdd_CheckedChanged, which
                    ' recomputes chkAll after every change. chkAll can therefore flip while this
                    ' runs and re-enter this handler. It settles once the last box is set and all
                    ' of them are ticked.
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
                    chkOverWrite.Checked = True
                    chkPrint.Checked = True
                    chkNotes.Checked = True
                Else
                    ' Testing the full list here tells a direct uncheck of chkAll apart from one
                    ' triggered by a single box being cleared.
                    If chkAdd.Checked And _
                       ChkAudit.Checked And _
                       chkCheckedin.Checked And _
                       chkCheckedout.Checked And _
                       chkCopy.Checked And _
                       chkMove.Checked And _
                       chkMoved2Trash.Checked And _
                       chkPerDeleted.Checked And _
                       chkProfile.Checked And _
                       chkRename.Checked And _
                       chkRestore.Checked And _
                       chkVersion.Checked And _
                       chkView.Checked And _
                       chkSecurity.Checked And _
                       chkChangedOwner.Checked And _
                       chkRoute.Checked And _
                       chkExport.Checked And _
                       chkOverWrite.Checked And _
                       chkPrint.Checked And _
                       chkNotes.Checked = True Then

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
                        ' View is the only box whose Enabled state this handler touches, and
                        ' clearing all the boxes turns it back on.
                        chkView.Enabled = True
                        chkExport.Checked = False
                        chkOverWrite.Checked = False
                        chkPrint.Checked = False
                        chkNotes.Checked = False
                    End If
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Shared CheckedChanged handler for the individual audit boxes and chkSubsettingsAudit. It
        ''' ticks chkAll only when every box in the list is ticked and clears it otherwise, which in
        ''' turn raises chkAll_CheckedChanged. Every change, including those made while
        ''' SetAuditSettings fills the boxes, enables Apply and sets blnAudittrail.
        ''' </summary>
        Private Sub chkAdd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkView.CheckedChanged, chkProfile.CheckedChanged, ChkAudit.CheckedChanged, chkRoute.CheckedChanged, chkAdd.CheckedChanged, chkCopy.CheckedChanged, chkMove.CheckedChanged, chkRename.CheckedChanged, chkCheckedin.CheckedChanged, chkCheckedout.CheckedChanged, chkSecurity.CheckedChanged, chkRestore.CheckedChanged, chkPerDeleted.CheckedChanged, chkVersion.CheckedChanged, chkChangedOwner.CheckedChanged, chkMoved2Trash.CheckedChanged, chkExport.CheckedChanged, chkOverWrite.CheckedChanged, chkSubsettingsAudit.CheckedChanged, chkPrint.CheckedChanged, chkNotes.CheckedChanged
            Try
                If chkAdd.Checked And _
                      ChkAudit.Checked And _
                      chkCheckedin.Checked And _
                      chkCheckedout.Checked And _
                      chkCopy.Checked And _
                      chkMove.Checked And _
                      chkMoved2Trash.Checked And _
                      chkPerDeleted.Checked And _
                      chkProfile.Checked And _
                      chkRename.Checked And _
                      chkRestore.Checked And _
                      chkVersion.Checked And _
                      chkView.Checked And _
                      chkSecurity.Checked And _
                      chkChangedOwner.Checked And _
                      chkRoute.Checked And _
                      chkExport.Checked And _
                      chkOverWrite.Checked And _
                      chkPrint.Checked And _
                      chkNotes.Checked = True Then

                    chkAll.Checked = True
                Else
                    chkAll.Checked = False
                End If
                ' A sender whose Properties.Tag is "I" copies chkAdd's state into chkScanned,
                ' keeping those two boxes in step. Senders with any other Tag leave chkScanned
                ' alone.
                If DirectCast(sender, DevExpress.XtraEditors.CheckEdit).Properties.Tag = "I" Then
                    chkScanned.Checked = chkAdd.Checked
                End If
                Me.CmdApply.Enabled = True
                blnAudittrail = True
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Loads the audit template attached to this file or folder and ticks the audit boxes from
        ''' its AUDITFLG string, using the same positions that getAuditflags writes.
        ''' </summary>
        Private Sub SetAuditSettings()
            ' blnAudittrail is set here and cleared at the end of the load, so changes the per-box
            ' handler flags while this method fills the boxes are not left marked as user edits.
            ' If an exception occurs, the reset below is skipped and the flag stays True.
            blnAudittrail = True
            Try
                Dim rsAuditTemplate As New DataSet
                sqlStr = "select AUDITFLG "
                ' The two-character prefix chooses the source. "FD" reads the folder's template
                ' through FOLDERSTRUCTURE.AUDITID and also fetches AUDITINHERIT, while "FL" reads
                ' a file's template through Container.AuditID.
                If strFileFolderID.Substring(0, 2) = "FD" Then
                    sqlStr = "select AUDITFLG,AUDITINHERIT from AuditTemplate,FOLDERSTRUCTURE where " _
                   & "FOLDERSTRUCTURE.AUDITID = AuditTemplate.AUDITTEMPID and FOLDERSTRUCTURE.FOLDERID = '" _
                   & Replace(strFileFolderID, "'", "''") & "'"
                ElseIf strFileFolderID.Substring(0, 2) = "FL" Then
                    sqlStr = "select AUDITFLG  from AuditTemplate,container " _
                   & " where Container.AuditID = AuditTemplate.AUDITTEMPID and Container.fileid = '" _
                   & Replace(strFileFolderID, "'", "''") & "'"
                End If

                objDB.cmdDataset(sqlStr, rsAuditTemplate, "AuditSetting")

                If rsAuditTemplate.Tables("AuditSetting").Rows.Count > 0 Then
                    ' Decoding works as for the e-mail alerts: character i of AUDITFLG, for i from
                    ' 1 to 21, sets one box, and "1" means ticked. Position 0 is skipped. For
                    ' folders the sub-folder box comes from AUDITINHERIT instead.
                    chkView.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(1, 1)))
                    chkAdd.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(2, 1)))
                    chkCopy.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(3, 1)))
                    chkRoute.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(4, 1)))
                    chkRename.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(5, 1)))
                    chkMove.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(6, 1)))
                    chkCheckedin.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(7, 1)))
                    chkCheckedout.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(8, 1)))
                    chkVersion.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(9, 1)))
                    ChkAudit.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(10, 1)))
                    chkProfile.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(11, 1)))
                    chkSecurity.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(12, 1)))
                    chkChangedOwner.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(13, 1)))
                    chkMoved2Trash.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(14, 1)))
                    chkRestore.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(15, 1)))
                    chkPerDeleted.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(16, 1)))
                    chkExport.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(17, 1)))
                    chkScanned.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(18, 1)))
                    chkOverWrite.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(19, 1)))
                    chkPrint.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(20, 1)))
                    chkNotes.Checked = Convert.ToBoolean(Convert.ToInt32(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(21, 1)))
                    If strFileFolderID.Substring(0, 2) = "FD" Then
                        ' CBool on the AUDITINHERIT value sets the inherit box for folders. Files
                        ' hide the box, since their query returns no such column.
                        chkSubsettingsAudit.Checked = CBool(rsAuditTemplate.Tables("AuditSetting").Rows(0).Item("AUDITINHERIT"))
                    Else
                        chkSubsettingsAudit.Visible = False
                    End If
                End If
                rsAuditTemplate.Dispose()
                objDB.sqlcmd.Dispose()
                blnAudittrail = False
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Builds the audit flag string that SetAuditSettings decodes. Position 0 comes from
        ''' chkSubsettingsAudit and positions 1 to 21 from the audit boxes in the same order, each
        ''' as "1" or "0". For example, every event box ticked with the sub-folder box clear gives
        ''' "0" followed by 21 "1" characters. On an exception the error is logged and the function
        ''' returns Nothing, so callers get no string.
        ''' </summary>
        Private Function getAuditflags() As String
            Try
                Dim strAuditFlags(21) As String
                strAuditFlags(0) = Convert.ToInt32(chkSubsettingsAudit.Checked).ToString
                strAuditFlags(1) = Convert.ToInt32(chkView.Checked).ToString
                strAuditFlags(2) = Convert.ToInt32(chkAdd.Checked).ToString
                strAuditFlags(3) = Convert.ToInt32(chkCopy.Checked).ToString
                strAuditFlags(4) = Convert.ToInt32(chkRoute.Checked).ToString
                strAuditFlags(5) = Convert.ToInt32(chkRename.Checked).ToString
                strAuditFlags(6) = Convert.ToInt32(chkMove.Checked).ToString
                strAuditFlags(7) = Convert.ToInt32(chkCheckedin.Checked).ToString
                strAuditFlags(8) = Convert.ToInt32(chkCheckedout.Checked).ToString
                strAuditFlags(9) = Convert.ToInt32(chkVersion.Checked).ToString
                strAuditFlags(10) = Convert.ToInt32(ChkAudit.Checked).ToString
                strAuditFlags(11) = Convert.ToInt32(chkProfile.Checked).ToString
                strAuditFlags(12) = Convert.ToInt32(chkSecurity.Checked).ToString
                strAuditFlags(13) = Convert.ToInt32(chkChangedOwner.Checked).ToString
                strAuditFlags(14) = Convert.ToInt32(chkMoved2Trash.Checked).ToString
                strAuditFlags(15) = Convert.ToInt32(chkRestore.Checked).ToString
                strAuditFlags(16) = Convert.ToInt32(chkPerDeleted.Checked).ToString
                strAuditFlags(17) = Convert.ToInt32(chkExport.Checked).ToString
                strAuditFlags(18) = Convert.ToInt32(chkScanned.Checked).ToString
                strAuditFlags(19) = Convert.ToInt32(chkOverWrite.Checked).ToString
                strAuditFlags(20) = Convert.ToInt32(chkPrint.Checked).ToString
                strAuditFlags(21) = Convert.ToInt32(chkNotes.Checked).ToString
                Return Join(strAuditFlags, "")
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Function

        ''' <summary>
        ''' Any change in the profile control marks the property section as changed and enables
        ''' Apply; the new value itself is not used here.
        ''' </summary>
        Private Sub ProfileProperties1_ProfileChanged(ByVal value As Object) Handles ProfileProperties1.ProfileChanged
            blnProperty = True
            Me.CmdApply.Enabled = True
        End Sub

        ''' <summary>
        ''' An edited property cell has the same effect. The row, column and value are ignored, and
        ''' only the flag and the Apply button change.
        ''' </summary>
        Private Sub ProfileProperties1_PropValChanged(ByVal irow As Integer, ByVal col As GridColumn, ByVal value As Object) Handles ProfileProperties1.PropValChanged
            blnProperty = True
            Me.CmdApply.Enabled = True
        End Sub

        ''' <summary>
        ''' Clears the profile lookup first so values from an earlier load do not remain. It then
        ''' loads lookup data for LinkFileId when that is non-empty, otherwise for the current file
        ''' or folder ID, and finally allows editing.
        ''' </summary>
        Private Sub FillProperty()
            Try
                Me.ProfileProperties1.clear_lkpProfile()

                If LinkFileId <> "" Then
                    Me.ProfileProperties1.GetLookupData(LinkFileId, True)
                Else
                    Me.ProfileProperties1.GetLookupData(strFileFolderID, True)
                End If

                Me.ProfileProperties1.AllowEdit = True
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Version text edits count as changes only for IDs starting with "FL": they set both the
        ''' version-note and general flags and enable Apply. For any other ID, blnVersionNote is
        ''' cleared and Apply is left as it was.
        ''' </summary>
        Private Sub txtVer_EditValueChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVer.EditValueChanged
            Try
                If strFileFolderID.ToString.Substring(0, 2) = "FL" Then
                    blnVersionNote = True
                    blnGeneral = True
                    Me.CmdApply.Enabled = True
                Else
                    blnVersionNote = False
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Changing the security type radio group sets both security flags and enables Apply.
        ''' </summary>
        Private Sub RdoSectype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoSectype.SelectedIndexChanged
            blnSecRadioChange = True
            blnSectionChange = True
            Me.CmdApply.Enabled = True
        End Sub

        ''' <summary>
        ''' Runs when the alert name box loses focus. A non-blank name is checked against
        ''' SMTPSettings, testing EnableEmailAlerts first and then ClientSideAlert. The first one
        ''' that is False shows its warning and calls ResetFlags. e.Cancel is never set, so focus
        ''' still moves on after the warning, and a blank name skips both checks.
        ''' </summary>
        Private Sub txtEmailAlertName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEmailAlertName.Validating
            Try
                If txtEmailAlertName.Text.Trim <> "" Then
                    If SMTPSettings.EnableEmailAlerts = False Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A269"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ResetFlags()
                        Exit Sub
                    ElseIf SMTPSettings.ClientSideAlert = False Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A270"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ResetFlags()
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Sub

#End Region

    End Class
End Namespace
