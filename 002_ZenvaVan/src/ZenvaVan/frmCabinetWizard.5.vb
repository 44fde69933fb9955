' Drives two banks of per-action checkboxes on the cabinet wizard, one for audit logging and one
' for e-mail alerts, plus the alert-schedule pickers and the file-property grids. Each bank maps
' to a 22-character string of "0"/"1" digits, where positions 1 to 21 follow a fixed checkbox
' order. AuditTemplateData decodes a stored audit string into the boxes, and getAuditflags and
' getEmailAlertflags encode the boxes back, so the position order must match in all three. In each
' bank, the "all" checkbox and the shared handler for the single boxes drive each other, and the
' shared handler also keeps an any-box-checked flag up to date. FillFields loads the available
' properties from the database and fills the assigned-column grid with eight fixed default
' columns.
Imports DevExpress.XtraGrid.Views.Base
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Loads one audit template row and copies the digits of its AUDITFLG string into the audit
    ''' checkboxes. It is the reverse of getAuditflags, which writes the same positions. Any failure
    ''' is logged and, when ModMain.show_error is set, shown in a message box, and the boxes already
    ''' set keep their new values.
    ''' </summary>
    Private Sub AuditTemplateData(Optional ByVal strAuditTemplate As String = Nothing)
        Dim ds As New DataSet
        Try

            ' With no template ID the boxes keep whatever state they already have.
            If strAuditTemplate IsNot Nothing Then
                ' Single quotes in the ID are doubled so the value can sit inside the quoted SQL
                ' literal.
                objDB.cmdDataset("select * from audittemplate where AUDITTEMPID ='" & strAuditTemplate.Replace("'", "''") & "'", ds, "AuditSetting")
                ' When no row matches, nothing changes.
                If ds.Tables(0).Rows.Count > 0 Then
                    ' Each box reads one character of AUDITFLG, turns it into an integer and then
                    ' into a Boolean, so "0" gives False and any other digit gives True. Position
                    ' 0 is never read. For example, for "0110000000000000000000", chkView is set
                    ' from index 1 ("1") and becomes checked, chkAdd from index 2 is checked, and
                    ' chkCopy from index 3 ("0") is unchecked.
                    chkView.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(1, 1)))
                    chkAdd.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(2, 1)))
                    chkCopy.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(3, 1)))
                    chkRoute.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(4, 1)))
                    chkRename.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(5, 1)))
                    chkMove.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(6, 1)))
                    chkCheckedin.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(7, 1)))
                    chkCheckedout.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(8, 1)))
                    chkVersion.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(9, 1)))
                    ChkAudit.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(10, 1)))
                    chkProfile.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(11, 1)))
                    chkSecurity.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(12, 1)))
                    chkChangedOwner.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(13, 1)))
                    chkMoved2Trash.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(14, 1)))
                    chkRestore.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(15, 1)))
                    chkPerDeleted.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(16, 1)))
                    chkExport.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(17, 1)))
                    chkScanned.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(18, 1)))
                    chkOverWrite.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(19, 1)))
                    chkPrint.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(20, 1)))
                    ' Index 21 is the last one read, so AUDITFLG needs at least 22 characters. A
                    ' shorter string makes Substring throw partway through the list, and a
                    ' non-digit character makes Convert.ToInt32 throw. Either way the exception
                    ' goes to the Catch below.
                    chkNotes.Checked = Convert.ToBoolean(Convert.ToInt32(ds.Tables("AuditSetting").Rows(0).Item("AUDITFLG").ToString.Substring(21, 1)))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' The DataSet is disposed on every path, including the early exits when no ID is given
            ' or no row is found.
            ds.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the 22-character audit flag string from the audit checkboxes, using the same
    ''' positions AuditTemplateData reads. Returns Nothing if anything throws.
    ''' </summary>
    Private Function getAuditflags() As String
        Dim Auditflag As String = Nothing
        Try
            ' New String(21) makes 22 elements, indices 0 to 21, one per character of the result.
            Dim i As String() = New String(21) {}
            ' Position 0 is always "0" for audit flags. The decoder skips it, so it only pads the
            ' string so that index 1 is the first box.
            i(0) = "0"
            ' Convert.ToInt32 turns True into 1 and False into 0, so each box adds exactly one
            ' digit.
            i(1) = Convert.ToInt32(chkView.Checked).ToString
            i(2) = Convert.ToInt32(chkAdd.Checked).ToString
            i(3) = Convert.ToInt32(chkCopy.Checked).ToString
            i(4) = Convert.ToInt32(chkRoute.Checked).ToString
            i(5) = Convert.ToInt32(chkRename.Checked).ToString
            i(6) = Convert.ToInt32(chkMove.Checked).ToString
            i(7) = Convert.ToInt32(chkCheckedin.Checked).ToString
            i(8) = Convert.ToInt32(chkCheckedout.Checked).ToString
            i(9) = Convert.ToInt32(chkVersion.Checked).ToString
            i(10) = Convert.ToInt32(ChkAudit.Checked).ToString
            i(11) = Convert.ToInt32(chkProfile.Checked).ToString
            i(12) = Convert.ToInt32(chkSecurity.Checked).ToString
            i(13) = Convert.ToInt32(chkChangedOwner.Checked).ToString
            i(14) = Convert.ToInt32(chkMoved2Trash.Checked).ToString
            i(15) = Convert.ToInt32(chkRestore.Checked).ToString
            i(16) = Convert.ToInt32(chkPerDeleted.Checked).ToString
            i(17) = Convert.ToInt32(chkExport.Checked).ToString
            i(18) = Convert.ToInt32(chkScanned.Checked).ToString
            i(19) = Convert.ToInt32(chkOverWrite.Checked).ToString
            i(20) = Convert.ToInt32(chkPrint.Checked).ToString
            i(21) = Convert.ToInt32(chkNotes.Checked).ToString
            ' Concatenating the 22 one-character strings gives, for example,
            ' "0100000000000000000001" when only chkView and chkNotes are checked.
            Auditflag = String.Concat(i)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
        Return Auditflag
    End Function
    ''' <summary>
    ''' Handler for the audit "all" box. Checking it checks every audit box. Unchecking it clears
    ''' the bank only when all the guarded boxes are still checked, meaning the user unchecked "all"
    ''' directly rather than the shared handler unchecking it after one box was cleared.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Try
            ' Setting each box raises chkAdd_CheckedChanged. That handler sets chkAll back to
            ' False while some boxes are still unchecked, which re-enters this method through the
            ' Else branch. There the guards return early, so the loop is not undone. Once the last
            ' box in the shared handler's test is set, chkAll is set True again.
            If chkAll.Checked Then
                chkAdd.Checked = True
                chkScanned.Checked = True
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
                chkSecurity.Checked = True
                chkVersion.Checked = True
                chkView.Checked = True
                ChkAudit.Checked = True
                chkExport.Checked = True
                chkOverWrite.Checked = True
                chkPrint.Checked = True
                chkNotes.Checked = True
            Else
                If chkAdd.Checked And ChkAudit.Checked And chkCheckedin.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkCheckedout.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkCopy.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkMove.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkMoved2Trash.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkPerDeleted.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkProfile.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkRename.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkRestore.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkVersion.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkView.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkSecurity.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkChangedOwner.Checked Then
                Else
                    Return
                End If

                If chkAdd.Checked And ChkAudit.Checked And chkRoute.Checked Then
                Else
                    Return
                End If
                If chkAdd.Checked And ChkAudit.Checked And chkExport.Checked Then
                Else
                    Return
                End If
                If chkAdd.Checked And ChkAudit.Checked And chkOverWrite.Checked Then
                Else
                    Return
                End If
                If chkAdd.Checked And ChkAudit.Checked And chkPrint.Checked Then
                Else
                    Return
                End If
                If chkAdd.Checked And ChkAudit.Checked And chkNotes.Checked Then
                Else
                    Return
                End If
                ' Reached only when every guarded box was still checked, so unchecking "all"
                ' clears the whole bank, chkScanned included.
                chkAdd.Checked = False
                chkScanned.Checked = False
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
                chkSecurity.Checked = False
                chkVersion.Checked = False
                chkView.Checked = False
                ChkAudit.Checked = False
                ' This is the only statement in the audit-bank handlers that sets Enabled. It
                ' makes sure chkView is enabled after the bank is cleared.
                chkView.Enabled = True
                chkExport.Checked = False
                chkOverWrite.Checked = False
                chkPrint.Checked = False
                chkNotes.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for twenty of the audit boxes. chkScanned is not one of them, so changing it
    ''' alone does not update chkAll or the flag. Setting chkAll here can re-enter
    ''' chkAll_CheckedChanged, whose guards decide whether that change clears the bank.
    ''' </summary>
    Private Sub chkAdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdd.CheckedChanged, chkChangedOwner.CheckedChanged, chkCheckedin.CheckedChanged, chkCheckedout.CheckedChanged, chkCopy.CheckedChanged, chkMove.CheckedChanged, chkMoved2Trash.CheckedChanged, chkPerDeleted.CheckedChanged, chkProfile.CheckedChanged, chkRename.CheckedChanged, chkRestore.CheckedChanged, chkVersion.CheckedChanged, chkView.CheckedChanged, chkSecurity.CheckedChanged, ChkAudit.CheckedChanged, chkRoute.CheckedChanged, chkExport.CheckedChanged, chkOverWrite.CheckedChanged, chkPrint.CheckedChanged, chkNotes.CheckedChanged
        Try
            ' chkAll is checked only when every box in this test is checked. chkScanned is not
            ' part of the test, so chkAll can be checked while chkScanned is clear.
            If chkAdd.Checked And ChkAudit.Checked And chkCheckedin.Checked And chkCheckedout.Checked And chkCopy.Checked And chkMove.Checked And chkMoved2Trash.Checked And chkPerDeleted.Checked And chkPerDeleted.Checked And chkProfile.Checked And chkRename.Checked And chkRestore.Checked And chkVersion.Checked And chkView.Checked And chkSecurity.Checked And chkChangedOwner.Checked And chkRoute.Checked And chkExport.Checked And chkOverWrite.Checked And chkPrint.Checked And chkNotes.Checked Then
                chkAll.Checked = True
            Else
                chkAll.Checked = False
            End If

            ' blnAuditSettingCheck records whether at least one of these boxes is checked. It is
            ' False when all are clear.
            If chkAdd.Checked Or ChkAudit.Checked Or chkCheckedin.Checked Or chkCheckedout.Checked Or chkCopy.Checked Or chkMove.Checked Or chkMoved2Trash.Checked Or chkPerDeleted.Checked Or chkPerDeleted.Checked Or chkProfile.Checked Or chkRename.Checked Or chkRestore.Checked Or chkVersion.Checked Or chkView.Checked Or chkSecurity.Checked Or chkChangedOwner.Checked Or chkRoute.Checked Or chkExport.Checked Or chkOverWrite.Checked Or chkPrint.Checked Or chkNotes.Checked Then
                blnAuditSettingCheck = True
            Else
                blnAuditSettingCheck = False
            End If
            ' When the box that raised the event has Properties.Tag set to "I", chkScanned is made
            ' to follow chkAdd. This keeps those two positions of the flag string equal for that
            ' change.
            If CType(sender, DevExpress.XtraEditors.CheckEdit).Properties.Tag = "I" Then
                chkScanned.Checked = chkAdd.Checked
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the 22-character e-mail alert flag string in the same position order as the audit
    ''' string. Returns Nothing if anything throws.
    ''' </summary>
    Private Function getEmailAlertflags() As String
        Dim Auditflag As String = Nothing
        Try
            Dim i As String() = New String(21) {}
            ' Unlike the audit string, position 0 here comes from chkSubsettingsE, which neither
            ' the e-mail "all" box nor the e-mail shared handler touches.
            i(0) = Convert.ToInt32(chkSubsettingsE.Checked).ToString
            i(1) = Convert.ToInt32(chkViewE.Checked).ToString
            i(2) = Convert.ToInt32(chkAddE.Checked).ToString
            i(3) = Convert.ToInt32(chkCopyE.Checked).ToString
            i(4) = Convert.ToInt32(chkRouteE.Checked).ToString
            i(5) = Convert.ToInt32(chkRenameE.Checked).ToString
            i(6) = Convert.ToInt32(chkMoveE.Checked).ToString
            i(7) = Convert.ToInt32(chkCheckedInE.Checked).ToString
            i(8) = Convert.ToInt32(chkCheckedoutE.Checked).ToString
            i(9) = Convert.ToInt32(chkVersionE.Checked).ToString
            i(10) = Convert.ToInt32(chkAuditE.Checked).ToString
            i(11) = Convert.ToInt32(chkProfileE.Checked).ToString
            i(12) = Convert.ToInt32(chkSecurityE.Checked).ToString
            i(13) = Convert.ToInt32(chkChangedOwnerE.Checked).ToString
            i(14) = Convert.ToInt32(chkMoved2TrashE.Checked).ToString
            i(15) = Convert.ToInt32(chkRestoreE.Checked).ToString
            i(16) = Convert.ToInt32(chkPerDeletedE.Checked).ToString
            i(17) = Convert.ToInt32(chkExportE.Checked).ToString
            i(18) = Convert.ToInt32(chkScannedE.Checked).ToString
            i(19) = Convert.ToInt32(chkOverwriteE.Checked).ToString
            i(20) = Convert.ToInt32(chkPrintE.Checked).ToString
            i(21) = Convert.ToInt32(chkNotesE.Checked).ToString
            Auditflag = String.Concat(i)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
        Return Auditflag
    End Function

    ''' <summary>
    ''' E-mail counterpart of chkAll_CheckedChanged, with the same re-entrancy between it and
    ''' chkAddE_CheckedChanged and the same guard logic.
    ''' </summary>
    Private Sub chkAllE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllE.CheckedChanged
        Try
            ' Each assignment raises chkAddE_CheckedChanged, which can uncheck chkAllE until the
            ' last tested box is set. The guards in the Else branch stop that temporary uncheck
            ' from clearing the bank.
            If chkAllE.Checked Then
                chkAddE.Checked = True
                chkChangedOwnerE.Checked = True
                chkCheckedInE.Checked = True
                chkCheckedoutE.Checked = True
                chkCopyE.Checked = True
                chkMoveE.Checked = True
                chkMoved2TrashE.Checked = True
                chkPerDeletedE.Checked = True
                chkProfileE.Checked = True
                chkRenameE.Checked = True
                chkRestoreE.Checked = True
                chkRouteE.Checked = True
                chkScannedE.Checked = True
                chkSecurityE.Checked = True
                chkVersionE.Checked = True
                chkViewE.Checked = True
                chkAuditE.Checked = True
                chkExportE.Checked = True
                chkScannedE.Checked = True
                chkOverwriteE.Checked = True
                chkPrintE.Checked = True
                chkNotesE.Checked = True
            Else
                ' Together these guards require chkAddE, chkAuditE and the eighteen other named
                ' e-mail boxes to be checked before anything is cleared. chkScannedE is not
                ' tested.
                If chkAddE.Checked And chkAuditE.Checked And chkCheckedInE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkCheckedoutE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkCopyE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkMoveE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkMoved2TrashE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkPerDeletedE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkProfileE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkRenameE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkRestoreE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkVersionE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkViewE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkSecurityE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkChangedOwnerE.Checked Then
                Else
                    Return
                End If

                If chkAddE.Checked And chkAuditE.Checked And chkRouteE.Checked Then
                Else
                    Return
                End If
                If chkAddE.Checked And chkAuditE.Checked And chkExportE.Checked Then
                Else
                    Return
                End If
                If chkAddE.Checked And chkAuditE.Checked And chkOverwriteE.Checked Then
                Else
                    Return
                End If
                If chkAddE.Checked And chkAuditE.Checked And chkPrintE.Checked Then
                Else
                    Return
                End If
                If chkAddE.Checked And chkAuditE.Checked And chkNotesE.Checked Then
                Else
                    Return
                End If
                ' Reached only when the user unchecks "all" while every guarded box is checked, so
                ' the whole e-mail bank is cleared.
                chkAddE.Checked = False
                chkChangedOwnerE.Checked = False
                chkCheckedInE.Checked = False
                chkCheckedoutE.Checked = False
                chkCopyE.Checked = False
                chkMoveE.Checked = False
                chkMoved2TrashE.Checked = False
                chkPerDeletedE.Checked = False
                chkProfileE.Checked = False
                chkRenameE.Checked = False
                chkRestoreE.Checked = False
                chkRouteE.Checked = False
                chkScannedE.Checked = False
                chkSecurityE.Checked = False
                chkVersionE.Checked = False
                chkViewE.Checked = False
                ' This is the only statement in the e-mail-bank handlers that sets Enabled. It
                ' makes sure chkViewE is enabled after the bank is cleared.
                chkViewE.Enabled = True
                chkAuditE.Checked = False
                chkExportE.Checked = False
                chkScannedE.Checked = False
                chkOverwriteE.Checked = False
                chkPrintE.Checked = False
                chkNotesE.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for twenty of the e-mail boxes. It keeps chkAllE and
    ''' blnEmailAlertSettingCheck in line with them. chkScannedE and chkSubsettingsE are not among
    ''' the boxes it handles.
    ''' </summary>
    Private Sub chkAddE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddE.CheckedChanged, chkChangedOwnerE.CheckedChanged, chkCheckedInE.CheckedChanged, chkCheckedoutE.CheckedChanged, chkCopyE.CheckedChanged, chkMoveE.CheckedChanged, chkMoved2TrashE.CheckedChanged, chkPerDeletedE.CheckedChanged, chkProfileE.CheckedChanged, chkRenameE.CheckedChanged, chkRestoreE.CheckedChanged, chkVersionE.CheckedChanged, chkViewE.CheckedChanged, chkSecurityE.CheckedChanged, chkAuditE.CheckedChanged, chkRouteE.CheckedChanged, chkExportE.CheckedChanged, chkOverwriteE.CheckedChanged, chkPrintE.CheckedChanged, chkNotesE.CheckedChanged
        Try
            ' chkAllE is checked only when every box in this test is checked. chkScannedE is left
            ' out of the test.
            If chkAddE.Checked And chkAuditE.Checked And chkCheckedInE.Checked And chkCheckedoutE.Checked And chkCopyE.Checked And chkMoveE.Checked And chkMoved2TrashE.Checked And chkPerDeletedE.Checked And chkPerDeletedE.Checked And chkProfileE.Checked And chkRenameE.Checked And chkRestoreE.Checked And chkVersionE.Checked And chkViewE.Checked And chkSecurityE.Checked And chkChangedOwnerE.Checked And chkRouteE.Checked And chkExportE.Checked And chkOverwriteE.Checked And chkPrintE.Checked And chkNotesE.Checked Then
                chkAllE.Checked = True
            Else
                chkAllE.Checked = False
            End If

            ' blnEmailAlertSettingCheck is True when at least one of these e-mail boxes is
            ' checked.
            If chkAddE.Checked Or chkAuditE.Checked Or chkCheckedInE.Checked Or chkCheckedoutE.Checked Or chkCopyE.Checked Or chkMoveE.Checked Or chkMoved2TrashE.Checked Or chkPerDeletedE.Checked Or chkPerDeletedE.Checked Or chkProfileE.Checked Or chkRenameE.Checked Or chkRestoreE.Checked Or chkVersionE.Checked Or chkViewE.Checked Or chkSecurityE.Checked Or chkChangedOwnerE.Checked Or chkRouteE.Checked Or chkExportE.Checked Or chkOverwriteE.Checked Or chkPrintE.Checked Or chkNotesE.Checked Then
                blnEmailAlertSettingCheck = True
            Else
                blnEmailAlertSettingCheck = False
            End If
            ' A sender whose Properties.Tag is "I" makes chkScannedE follow chkAddE.
            If CType(sender, DevExpress.XtraEditors.CheckEdit).Properties.Tag = "I" Then
                chkScannedE.Checked = chkAddE.Checked
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the day picker, the "at" label and the time picker to suit the notification
    ''' type chosen in cmbNotifyType. Any text other than the four listed cases leaves the controls
    ''' as they are.
    ''' </summary>
    Private Sub cmbNotifyTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNotifyType.SelectedIndexChanged
        Dim i As Integer
        Select Case cmbNotifyType.Text
            ' Immediate alerts need neither a day nor a time, so all three controls are hidden.
            Case "Immediate"
                cmbDay.Visible = False
                lblAt.Visible = False
                cmbAlertTime.Visible = False
            ' Daily needs only a time. The day list is hidden but keeps its existing items.
            Case "Daily"
                cmbDay.Visible = False
                lblAt.Visible = True
                cmbAlertTime.Visible = True
            Case "Weekly"
                ' The day list is rebuilt each time the type is chosen, so switching between
                ' Weekly and Monthly replaces the old entries and resets the selection to the
                ' first one, "Sun" here.
                cmbDay.Properties.Items.Clear()
                cmbDay.Properties.Items.AddRange(New String() {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"})

                cmbDay.SelectedIndex = 0
                cmbDay.Visible = True
                lblAt.Visible = True
                cmbAlertTime.Visible = True
            Case "Monthly"
                cmbDay.Properties.Items.Clear()

                ' Every month gets days 1 to 31, and the selection is reset to "1".
                For i = 1 To 31
                    cmbDay.Properties.Items.Add(i.ToString)
                Next
                cmbDay.SelectedIndex = 0
                cmbDay.Visible = True
                lblAt.Visible = True
                cmbAlertTime.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Fills the available-properties grid from the PROPERTIES table and rebuilds the assigned and
    ''' default column grids from scratch. The assigned grid gets eight fixed rows and the default
    ''' grid starts empty. Errors are logged and shown only when ModMain.show_error is set.
    ''' </summary>
    Private Sub FillFields()
        Try
            ' Columns are cleared before each grid is bound. The index-based column settings that
            ' follow assume the grid's columns follow the bound table's column order: id first,
            ' then name, then order.
            gvAvailProp.Columns.Clear()
            ' The property name is aliased to "Other File Properties", which becomes the header of
            ' the visible column.
            dsAvailProp = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME as ""Other File Properties"" FROM PROPERTIES ORDER BY PROPERTYNAME")
            ' The OrderID column is added with no type, so it is a String column here, unlike the
            ' Double OrderID in the DefCol tables.
            dsAvailProp.Tables(0).Columns.Add("OrderID")
            gdAvailProp.DataSource = dsAvailProp.Tables(0)
            gvAvailProp.Columns(0).Visible = False
            gvAvailProp.Columns(1).Width = 500

            ' These DataSets are reused across calls. Their tables are cleared before the two
            ' "DefCol" tables are added again, because adding a second table with the same name to
            ' a DataSet throws.
            gvAssgProp.Columns.Clear()
            gvDefCol.Columns.Clear()
            dsAssgProp.Tables.Clear()
            dsDefProp.Tables.Clear()

            Dim dt1 As DataTable
            Dim dr1 As DataRow
            ' Table for the assigned columns, with columns for id, display name and a numeric
            ' order.
            dt1 = New DataTable
            dt1.TableName = "DefCol"
            dt1.Columns.Add("propertyid")
            dt1.Columns.Add("File Attributes")
            dt1.Columns.Add("OrderID", Type.GetType("System.Double"))
            dsAssgProp.Tables.Add(dt1)
            dt1.Clear()

            ' A second table with the same schema and name, held in dsDefProp and left empty, is
            ' bound to gdDefCol.
            dt1 = New DataTable
            dt1.TableName = "DefCol"
            dt1.Columns.Add("propertyid")
            dt1.Columns.Add("File Attributes")
            dt1.Columns.Add("OrderID", Type.GetType("System.Double"))
            dsDefProp.Tables.Add(dt1)

            gdDefCol.DataSource = dsDefProp.Tables("DefCol")
            ' Only the "File Attributes" column shows. The id and OrderID columns are hidden.
            gvDefCol.Columns(0).Visible = False
            gvDefCol.Columns(1).Width = 500
            gvDefCol.Columns(2).Visible = False

            ' The loop runs x from 0 to 8, but case 0 has no branch, so exactly eight rows are
            ' added. They get ids DC0001 to DC0008 and OrderID values 1 to 8.
            For x = 0 To 8
                Select Case x
                    Case 1
                        dr1 = dsAssgProp.Tables("DefCol").NewRow
                        dr1(0) = "DC0001"
                        dr1(1) = "Description"
                        dr1(2) = 1
                        dsAssgProp.Tables("DefCol").Rows.Add(dr1)
                    Case 2
                        dr1 = dsAssgProp.Tables("DefCol").NewRow
                        dr1(0) = "DC0002"
                        dr1(1) = "Size"
                        dr1(2) = 2
                        dsAssgProp.Tables("DefCol").Rows.Add(dr1)
                    Case 3
                        dr1 = dsAssgProp.Tables("DefCol").NewRow
                        dr1(0) = "DC0003"
                        dr1(1) = "Version"
                        dr1(2) = 3
                        dsAssgProp.Tables("DefCol").Rows.Add(dr1)

                    Case 4
                        dr1 = dsAssgProp.Tables("DefCol").NewRow
                        dr1(0) = "DC0004"
                        dr1(1) = "Out By"
                        dr1(2) = 4
                        dsAssgProp.Tables("DefCol").Rows.Add(dr1)
                    Case 5
                        dr1 = dsAssgProp.Tables("DefCol").NewRow
                        dr1(0) = "DC0005"
                        dr1(1) = "Pages"
                        dr1(2) = 5
                        dsAssgProp.Tables("DefCol").Rows.Add(dr1)
                    Case 6
                        dr1 = dsAssgProp.Tables("DefCol").NewRow
                        dr1(0) = "DC0006"
                        dr1(1) = "Modified Date"
                        dr1(2) = 6
                        dsAssgProp.Tables("DefCol").Rows.Add(dr1)
                    Case 7
                        dr1 = dsAssgProp.Tables("DefCol").NewRow
                        dr1(0) = "DC0007"
                        dr1(1) = "Created Date"
                        dr1(2) = 7
                        dsAssgProp.Tables("DefCol").Rows.Add(dr1)

                    Case 8
                        dr1 = dsAssgProp.Tables("DefCol").NewRow
                        dr1(0) = "DC0008"
                        dr1(1) = "Accessed Date"
                        dr1(2) = 8
                        dsAssgProp.Tables("DefCol").Rows.Add(dr1)
                End Select
            Next
            ' Bound only after all eight rows are added, with the same layout as the default grid:
            ' id and order hidden, and the name column 500 wide.
            gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
            gvAssgProp.Columns(0).Visible = False
            gvAssgProp.Columns(1).Width = 500
            gvAssgProp.Columns(2).Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
