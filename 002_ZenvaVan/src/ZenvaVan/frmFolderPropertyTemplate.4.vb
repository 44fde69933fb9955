' Implements part of a template form that manages four kinds of templates: folder, profile,
' security and audit. For a security template, CreateTableSecurity builds the shared
' dsFileright/dtRight pair. FillGridRight then reads that template's rights rows from the database
' into dtRight and binds the grid, and gvRight_CustomDrawCell paints a user or group icon beside
' each name. For an audit template, AuditTrailData turns the stored flag string into checkbox
' states, and ClearAuditTrail resets them. The tab-change, focus-enter and double-click handlers
' keep the four template buttons highlighted in step with the selected tab and send grid
' double-clicks to the matching edit command.
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Has one member for each of the four template kinds whose buttons, grids and tabs this file
    ''' handles.
    ''' </summary>
    Public Enum OtherTemplate
        Folder
        Profile
        Security
        Audit
    End Enum

    'Methods
    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Try
            ' The text area starts 16 pixels right of the cell and is 16 pixels narrower, leaving
            ' room for the 16x16 icon. For example, a cell at X=100 with width 120 draws its text
            ' from X=116 with width 104.
            Dim r As New RectangleF(e.Bounds.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height)
            Using sf As New StringFormat
            ' Keeps the name on one line and ends it with an ellipsis when it does not fit.
            sf.FormatFlags = StringFormatFlags.NoWrap
            sf.Trimming = StringTrimming.EllipsisCharacter
            ' Only the user column is drawn by hand. Other columns keep Handled false, so the grid
            ' draws them itself.
            If e.Column.Name = "colUser" Then
                ' IDs starting with "UR" get the first image and all others get the second.
                ' FillGridRight uses the same prefix test to choose between a user name and a
                ' group name.
                If gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString().StartsWith("UR") Then
                    e.Graphics.DrawImage(imgUser.Images(0), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, r, sf)
                Else
                    e.Graphics.DrawImage(imgUser.Images(1), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, r, sf)
                End If
                ' Marks the cell as painted so the grid does not draw its default text over the
                ' icon and name.
                e.Handled = True
            End If
            End Using
        Catch ex As Exception
            ' Every handler in this file logs the full exception and shows it in a message box
            ' only when show_error is set.
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one row to dtRight for each user or group on the focused security template, then binds
    ''' the grid. CreateTableSecurity must have run first so that dtRight and dsFileright exist.
    ''' </summary>
    Private Sub FillGridRight(Optional ByVal blnRefresh As Boolean = False)
        Dim dsDataset As New DataSet
        Try
            Dim Line As DataRow
            Dim intRow, intCol As Integer
            ' Single quotes in the template ID are doubled to keep the SQL literal intact. The
            ' dataset is new, so Tables(0) and Tables("RightTable") below refer to the same table.
            objDB.cmdDataset("select securitytemplate.userid,securitytemplate.Urights from securitytemplate where securityid = '" & _
                             Convert.ToString(gvSecurityTemplate.GetRowCellValue(gvSecurityTemplate.FocusedRowHandle, "TEMPLATEID")).Replace("'", "''") & "'", dsDataset, "RightTable")
            For intRow = 0 To dsDataset.Tables(0).Rows.Count - 1
                Line = dtRight.NewRow()
                ' Column 0 holds the raw user or group ID, which the draw handler later reads
                ' through the GUID column to pick an icon.
                Line(0) = dsDataset.Tables("RightTable").Rows(intRow)("USERID")
                If dsDataset.Tables("RightTable").Rows(intRow)("USERID").ToString().StartsWith("UR") Then
                    ' User IDs are looked up in USERMASTER only among rows with delFlag='1'. All
                    ' other IDs are treated as groups and looked up in GROUPMASTER.
                    Line(1) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & Convert.ToString(dsDataset.Tables(0).Rows(intRow)("USERID")).Replace("'", "''") & "' and delFlag='1'", False)
                Else
                    Line(1) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & Convert.ToString(dsDataset.Tables(0).Rows(intRow)("USERID")).Replace("'", "''") & "'", False)
                End If
                ' Splits the first 12 characters of Urights into columns 2 to 13, one character
                ' per column. For example, "110000000000" puts "1" in columns 2 and 3 and "0" in
                ' the rest. A shorter string makes Substring throw, which stops the loop with only
                ' the earlier rows added.
                For intCol = 0 To 11
                    Line(intCol + 2) = dsDataset.Tables("RightTable").Rows(intRow).Item(1).ToString().Substring(intCol, 1)
                Next
                dtRight.Rows.Add(Line)
            Next
            ' The grid shows the first table of dsFileright, which CreateTableSecurity set to
            ' dtRight, so it shows the rows added above.
            gdRight.DataSource = dsFileright.Tables.Item(0)
            ' Sorting by GUID first groups IDs by their prefix, so "UR" users sit together, then
            ' orders by name within each ID.
            dtRight.DefaultView.Sort = "GUID,User"
            SecurityGridSetting(gvRight)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        Finally
            ' Disposes the database helper's command after all the lookups, whether they succeeded
            ' or failed.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces dsFileright with a new dataset that holds the table built by MakeSecurityTable, and
    ''' keeps that same table in dtRight for FillGridRight to fill.
    ''' </summary>
    Private Sub CreateTableSecurity()
        Try
            dsFileright = New DataSet
            dtRight = New DataTable("Fileright")
            dtRight = MakeSecurityTable()
            dsFileright.Tables.Add(dtRight)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        Finally
            dsFileright.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Each change of focus reloads the audit checkboxes for the newly focused template.
    ''' </summary>
    Private Sub gvAuditTemplate_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvAuditTemplate.FocusedRowChanged
        Try
            AuditTrailData(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless called with True, so the default call leaves the checkboxes unchanged.
    ''' </summary>
    Private Sub AuditTrailData(Optional ByVal blnAuditTemplate As Boolean = False)
        Try
            If blnAuditTemplate = True Then
                Dim dtaudittemplate As New DataTable
                dtaudittemplate = objDB.cmdDataTable("select AUDITFLG from audittemplate where AUDITTEMPID ='" & Convert.ToString(gvAuditTemplate.GetRowCellValue(gvAuditTemplate.FocusedRowHandle, "TEMPLATEID")).Replace("'", "''") & "'")
                ' When no template row matches, the checkboxes keep whatever state they already
                ' had.
                If dtaudittemplate.Rows.Count > 0 Then
                    ' Position 0 of AUDITFLG is never read. Positions 1 to 21 each set one
                    ' checkbox, and any nonzero digit counts as checked. For example, a flag
                    ' starting "0110" checks View and Add but not Copy. A non-digit character
                    ' throws a FormatException. A string shorter than 22 characters throws at the
                    ' first missing position, leaving the earlier boxes updated and the later ones
                    ' unchanged.
                    chkView.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(1, 1)))
                    chkAdd.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(2, 1)))
                    chkCopy.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(3, 1)))
                    chkRoute.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(4, 1)))
                    chkRename.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(5, 1)))
                    chkMove.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(6, 1)))
                    chkCheckedin.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(7, 1)))
                    chkCheckedout.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(8, 1)))
                    chkVersion.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(9, 1)))
                    ChkAudit.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(10, 1)))
                    chkProfile.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(11, 1)))
                    chkSecurity.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(12, 1)))
                    chkChangedOwner.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(13, 1)))
                    chkMoved2Trash.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(14, 1)))
                    chkRestore.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(15, 1)))
                    chkPerDeleted.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(16, 1)))
                    chkExport.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(17, 1)))
                    chkScanned.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(18, 1)))
                    chkOverwrite.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(19, 1)))
                    chkPrint.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(20, 1)))
                    chkNotes.Checked = Convert.ToBoolean(Convert.ToInt32(dtaudittemplate.Rows(0).Item("AUDITFLG").ToString().Substring(21, 1)))
                End If
                dtaudittemplate.Dispose()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every audit checkbox so that no earlier template's flags remain.
    ''' </summary>
    Private Sub ClearAuditTrail()
        Try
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
            ' Unlike the other boxes, View is also disabled here, and nothing in this file enables
            ' it again.
            chkView.Enabled = False
            chkExport.Checked = False
            chkScanned.Checked = False
            chkOverwrite.Checked = False
            chkPrint.Checked = False
            chkNotes.Checked = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets all four template buttons to flat, then raises the one whose letter (F, P, S or A)
    ''' matches the new tab's Tag. Any other Tag leaves all four flat, and a missing Tag throws,
    ''' which is logged.
    ''' </summary>
    Private Sub tbTemplate_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tbTemplate.SelectedPageChanged
        Try
            cmdFolderTemplate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
            cmdProfileTemplate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
            cmdSecurityTemplate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
            cmdAuditTemplate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
            Dim Str As String = e.Page.Tag.ToString
            If Str = "F" Then
                cmdFolderTemplate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
            ElseIf Str = "P" Then
                cmdProfileTemplate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
            ElseIf Str = "S" Then
                cmdSecurityTemplate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
            ElseIf Str = "A" Then
                cmdAuditTemplate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Entering a template button, by Tab or by mouse, runs its click handler, so moving focus onto
    ''' it has the same effect as clicking it.
    ''' </summary>
    Private Sub cmdFolderTemplate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFolderTemplate.Enter
        cmdFolderTemplate_Click(sender, e)
    End Sub
    Private Sub cmdProfileTemplate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProfileTemplate.Enter
        cmdProfileTemplate_Click(sender, e)
    End Sub
    Private Sub cmdSecurityTemplate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSecurityTemplate.Enter
        cmdSecurityTemplate_Click(sender, e)
    End Sub
    Private Sub cmdAuditTemplate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAuditTemplate.Enter
        cmdAuditTemplate_Click(sender, e)
    End Sub

    'DoubleClick
    Private Sub gdFolderTemplate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdFolderTemplate.DoubleClick
        Try
            ' A double-click on the grid runs the edit command. It passes Nothing as both sender
            ' and arguments, so the edit handlers must not depend on either.
            cmdEditFolderTemp_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub GrdProfileTemplate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrdProfileTemplate.DoubleClick
        Try
            cmdEditProfTemp_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub grdAuditTemplate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdAuditTemplate.DoubleClick
        Try
            cmdEditAuditTemp_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub grdSecruityTemplate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSecruityTemplate.DoubleClick
        Try
            cmdEditSecTemp_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

End Class
End Namespace
