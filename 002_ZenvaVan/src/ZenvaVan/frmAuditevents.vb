Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Public Class frmAuditevents

    Inherits DevExpress.XtraEditors.XtraForm

    Dim mode As Short

    Dim dsEvents As DataSet
    Dim sqlStr, path, FileID As String
    Dim strFileId As String

    ''' <summary>
    ''' flag 0 shows the trail of the single file or folder whose ID is FID; flag 1 is the search
    ''' view driven by the filters. FID is read only in mode 0.
    ''' </summary>
    Sub New(ByVal flag As Short, Optional ByVal FID As String = "")
        MyBase.New()

        Me.mode = flag
        Me.FileID = FID
        '
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        '
        Me.InitializeComponent()
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        ' Close Option
        Me.Close()
    End Sub

    Private Sub frmAuditevents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & "Event Viewer"
            ' Default values for the date controls.
            dtpTrailFrom.DateTime = Today
            dtpTrailto.DateTime = Today
            ' Set the textbox to read only.
            txtDocsLocation.Properties.ReadOnly = True

            ' If mode is another file is opened from the document screen.
            If mode = 0 Then
                ' Mode 0 hides the filters, purge link and Print, and fills the grid at once. Any
                ' other mode leaves the grid empty until Show Audit Trail is clicked.
                pnShowaudit.Visible = False
                pnlSpaceser.Visible = False
                cmdPrint.Visible = False
                ' Fills the grid with audit events of the current document.
                Fill_Data()
            Else
                FillUsers()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Mode 0 queries one item by FileID. Mode 1 rebuilds the dataset from the live and permanently
    ''' deleted trails. Any other mode leaves the grid as it is.
    ''' </summary>
    Private Sub Fill_Data()
        ' Fills the grid based on the selected option.
        Dim strUser As String = ""
        Dim strEvents As String = ""

        Try
            If mode = 0 Then
                ' In mode 0 the filter panel is hidden, so both combos are empty here. The pattern
                ' becomes '%%' and no event clause is added, so every event of the item is listed.
                strUser = " u.username like '%" & Replace(cmbUserName.Text, "'", "''") & "%' "
                ' Gives the selected event.
                If Not cmbEvents.Text = "" Then
                    ' Maps the combo index to the stored event code. Index 1 "Viewed" gives 2 and
                    ' index 11 gives 12. From index 12 on, +3 skips codes 13 and 14, which have no
                    ' combo entry, so "Move To Recyclebin" (12) gives 15 and "Document Notes
                    ' Changed" (19) gives 22. Inserting or reordering combo items shifts every
                    ' code after them.
                    If cmbEvents.SelectedIndex >= 12 Then
                        strEvents = " and e.event ='" & CStr(cmbEvents.SelectedIndex + 3) & "' "
                    Else
                        strEvents = " and e.event ='" & CStr(cmbEvents.SelectedIndex + 1) & "' "
                    End If

                End If
                ' Query retreives AuditDetails
                sqlStr = "select isnull(c.filename, f.foldername ) FILEFOLDERNAME,u.username, e.eventtime," _
               & "case e.event when '2' then 'Viewed'" _
               & "when '3' then 'Created'" _
               & "when '4' then 'Copied'" _
               & "when '5' then 'Routed'" _
               & "when '6' then 'Renamed'" _
               & "when '7' then 'Moved'" _
               & "when '8' then 'Checked In'" _
               & "when '9' then 'Checked Out'" _
               & "when '10' then 'Version Changed'" _
               & "when '11' then 'Changed AuditTrail'" _
               & "when '12' then 'Profile or Index Value Changed'" _
               & "when '13' then 'Changed Security'" _
               & "when '14' then 'Changed Owner'" _
               & "when '15' then 'Moved to Recyclebin'" _
               & "when '16' then 'Restored' " _
               & "when '17' then 'Permanent Deleted'" _
               & "when '18' then 'Exported'" _
               & "when '19' then 'Create(Scanned)'" _
               & "when '20' then 'Overwritten' " _
               & "when '21' then 'Printed from Preview' " _
               & "when '22' then 'Document Note Changed' " _
               & "end Event,dbo.NAMEPATH(e.fileid, 'N') as FilePath from  auditEvent e " _
               & "left outer join container c on (c.fileid = e.fileid) " _
               & "left outer join folderstructure f on (f.folderid = e.fileid) " _
               & "inner join usermaster u on (u.userid =e.userid) where e.fileid= '" _
               & Replace(FileID, "'", "''") & "' and " & strUser & strEvents & " or c.folderid='" & Replace(FileID, "'", "''") & "' or f.folderheader='" & Replace(FileID, "'", "''") & "'"
                dsEvents = New DataSet
                objDB.cmdDataset(sqlStr, dsEvents, "General")
                gdEvents.DataSource = dsEvents.Tables(0)
                ' Write the filename or foldername in the dialog header
                If dsEvents.Tables(0).Rows.Count > 0 Then
                    ' The mode 0 query has no ORDER BY, so the name comes from whichever row the
                    ' server returns first.
                    Me.Text = Me.Text & " - " & dsEvents.Tables(0).Rows(0)("FILEFOLDERNAME")
                End If
                ' Change the grid column Captions
                dsEvents.Tables("General").Columns("FILEFOLDERNAME").Caption = "File/Folder Name"
                dsEvents.Tables("General").Columns("username").Caption = "User Name"
                dsEvents.Tables("General").Columns("eventtime").Caption = "Date && Time"
                dsEvents.Tables("General").Columns("Event").Caption = "Event"
                dsEvents.Tables("General").Columns("FilePath").Caption = "Location"
                ' Sort the eventtime
                gvEvents.Columns("eventtime").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                gvEvents.Columns("eventtime").DisplayFormat.FormatString = "g"
                ' Sorting is done in the grid because the mode 0 query has no ORDER BY.
                gvEvents.Columns("eventtime").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                ' Hide the User Column
                gvEvents.Columns("username").VisibleIndex = -1

            ElseIf mode = 1 Then
                ' Permanent Delete Trail starts here.

                dsEvents = New DataSet
                ' Clearing lets the grid build columns from the new table. The caption and format
                ' lines below look columns up by these names.
                gvEvents.Columns.Clear()
                ' Both procedures write into the table named Container with the same column
                ' aliases, and only that table is bound. Fill_Container runs first because it also
                ' sets the captions.
                Call Fill_Container()
                Call Fill_PermanentDel()
                gdEvents.DataSource = dsEvents.Tables("Container")
                ' Sort the eventtime
                gvEvents.Columns("eventtime").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                gvEvents.Columns("eventtime").DisplayFormat.FormatString = "g"
                gvEvents.Columns("eventtime").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                ' Change the grid column Captions
                gvEvents.Columns("FILEFOLDERNAME").Caption = "File/Folder Name"
                gvEvents.Columns("username").Caption = "User Name"
                gvEvents.Columns("eventtime").Caption = "Date && Time"
                gvEvents.Columns("Event").Caption = "Event"
                gvEvents.Columns("FilePath").Caption = "Location"
                ' Hide the User Column
                gvEvents.Columns("username").VisibleIndex = -1

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Live trail for the search view. e.fileid may name a file or a folder, so both joins are
    ''' tried and isnull takes whichever name exists. The location filter keeps events whose ID path
    ''' contains strFileId.
    ''' </summary>
    Private Sub Fill_Container()
        Dim strUser As String = ""
        Dim strEvents As String = ""


        Try

            ' Permanent Delete Trail fills the grid based on the option selected from
            ' the search screen.

            ' Filter by username.
            strUser = " u.username like '%" & Replace(cmbUserName.Text, "'", "''") & "%' "
            ' Filter for the event selected.
            If Not cmbEvents.Text = "" Then
                ' Same index-to-code mapping as in Fill_Data.
                If cmbEvents.SelectedIndex >= 12 Then
                    strEvents = " and e.event ='" & CStr(cmbEvents.SelectedIndex + 3) & "' "
                Else
                    strEvents = " and e.event ='" & CStr(cmbEvents.SelectedIndex + 1) & "' "
                End If
            End If

            ' Query retreives AuditDetails
            sqlStr = "select isnull(c.filename, f.foldername ) FILEFOLDERNAME,u.username,e.eventtime ," _
                & "case e.event when '2' then 'Viewed'" _
                & "when '3' then 'Created'" _
                & "when '4' then 'Copied'" _
                & "when '5' then 'Routed'" _
                & "when '6' then 'Renamed'" _
                & "when '7' then 'Moved'" _
                & "when '8' then 'Checked In'" _
                & "when '9' then 'Checked Out'" _
                & "when '10' then 'Version Changed'" _
                & "when '11' then 'Changed AuditTrail'" _
                & "when '12' then 'Profile or Index Value Changed'" _
                & "when '13' then 'Changed Security'" _
                & "when '14' then 'Changed Owner'" _
                & "when '15' then 'Moved to Recyclebin'" _
                & "when '16' then 'Restored' " _
                & "when '17' then 'Permanent Deleted'" _
                & "when '18' then 'Exported'" _
                & "when '19' then 'Create(Scanned)'" _
                & "when '20' then 'Overwritten' " _
                & "when '21' then 'Printed from Preview' " _
                & "when '22' then 'Document Note Changed' " _
                & "end Event,dbo.NAMEPATH(e.fileid, 'N') as FilePath from  auditEvent e" _
                & " left outer join container c on (c.fileid = e.fileid) " _
                & "left outer join folderstructure f on (f.folderid = e.fileid) " _
                & "inner join usermaster u on (u.userid =e.userid) where " _
                & strUser & strEvents & " and dbo.IDPATH(e.fileid, 'N') like '%" & Replace(strFileId, "'", "''") & "%' "
            ' Gives the events between the selected dates.
            If chkFrom.Checked Then
                ' The end bound gets " 23:59:59" so events on the through day itself are included.
                ' For example, month 3, day 5 gives "03-05-yyyy  23:59:59". Both bounds are
                ' month-first text that the server has to parse.
                sqlStr &= " and (e.eventtime between '" _
                & Format(dtpTrailFrom.EditValue, "MM-dd-yyyy") _
                & "' and '" & Format(dtpTrailto.DateTime, "MM-dd-yyyy ") & " 23:59:59')"
            End If

            ' Orders the data based on eventtime here.
            sqlStr &= " order by e.eventtime desc"

            ' Adds a new table container to the dataset which is already filled in Filldata functio
            objDB.cmdDataset(sqlStr, dsEvents, "Container")
            ' Change the grid column Captions
            dsEvents.Tables("Container").Columns("FILEFOLDERNAME").Caption = "File/Folder Name"
            dsEvents.Tables("Container").Columns("username").Caption = "User Name"
            dsEvents.Tables("Container").Columns("eventtime").Caption = "Date && Time"
            dsEvents.Tables("Container").Columns("Event").Caption = "Event"
            dsEvents.Tables("Container").Columns("FilePath").Caption = "Location"


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Permanentdeltrail stores the file name and path on each row, so no container or folder joins
    ''' are needed. The location filter matches e.filepath text against the displayed location path
    ''' without its first part (the vault root), as the stored paths start at the cabinet.
    ''' </summary>
    Private Sub Fill_PermanentDel()
        Dim strUser As String = ""
        Dim strEvents As String = ""


        Try

            ' Permanent Delete Trail fills the grid based on the option selected from
            ' the search screen.

            ' Filter by username.
            strUser = " u.username like '%" & Replace(cmbUserName.Text, "'", "''") & "%' "
            ' Filter for the event selected.
            If Not cmbEvents.Text = "" Then
                ' Same index-to-code mapping as in Fill_Data.
                If cmbEvents.SelectedIndex >= 12 Then
                    strEvents = " and e.event ='" & CStr(cmbEvents.SelectedIndex + 3) & "' "
                Else
                    strEvents = " and e.event ='" & CStr(cmbEvents.SelectedIndex + 1) & "' "
                End If
            End If

            ' Query retreives AuditDetails
            sqlStr = "select e.filename as FILEFOLDERNAME,u.username,e.eventtime ," _
                & "case e.event when '2' then 'Viewed'" _
                & "when '3' then 'Created'" _
                & "when '4' then 'Copied'" _
                & "when '5' then 'Routed'" _
                & "when '6' then 'Renamed'" _
                & "when '7' then 'Moved'" _
                & "when '8' then 'Checked In'" _
                & "when '9' then 'Checked Out'" _
                & "when '10' then 'Version Changed'" _
                & "when '11' then 'Changed AuditTrail'" _
                & "when '12' then 'Profile or Index Value Changed'" _
                & "when '13' then 'Changed Security'" _
                & "when '14' then 'Changed Owner'" _
                & "when '15' then 'Moved to Recyclebin'" _
                & "when '16' then 'Restored' " _
                & "when '17' then 'Permanent Deleted'" _
                & "when '18' then 'Exported'" _
                & "when '19' then 'Create(Scanned)'" _
                & "when '20' then 'Overwritten' " _
                & "when '21' then 'Printed from Preview' " _
                & "when '22' then 'Document Note Changed' " _
                & "end Event,e.Filepath from Permanentdeltrail e " _
                & "inner join usermaster u on (u.userid =e.userid)  where " _
                & strUser & strEvents & " and e.filepath like '%" & Replace(Me.txtDocsLocation.Text.Substring(Me.txtDocsLocation.Text.IndexOf("\") + 1), "'", "''") & "%' "
            ' Gives the events between the selected dates.
            If chkFrom.Checked Then
                sqlStr &= " and (e.eventtime between '" _
                & Format(dtpTrailFrom.EditValue, "MM-dd-yyyy") _
                & "' and '" & Format(dtpTrailto.DateTime, "MM-dd-yyyy ") & " 23:59:59')"
            End If

            ' Orders the data based on eventtime here.
            sqlStr &= " order by e.eventtime desc"

            ' Adds a new table container to the dataset which is already filled in Filldata functio
            objDB.cmdDataset(sqlStr, dsEvents, "Container")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub
   
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            ' Click for the Show Audit Trail button.
            If chkFrom.Checked = True Then
                ' For an inverted range, both dates are reset to Today and no query runs, so the
                ' grid keeps its previous rows.
                If dtpTrailFrom.DateTime > dtpTrailto.DateTime Then
                    ' "Start date must be less than or equal to  end date."
                    XtraMessageBox.Show(Message("A201"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    dtpTrailto.DateTime = Today
                    dtpTrailFrom.DateTime = Today
                    Exit Sub
                End If
            Else
                ' Sets the Trail From and To datetime values to date time min and max 
                dtpTrailFrom.DateTime = DateTime.MinValue
                dtpTrailto.DateTime = DateTime.MaxValue
            End If
            ' Filling the grid the user defined value.
            Call Fill_Data()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkFrom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrom.CheckedChanged
        dtpTrailFrom.DateTime = Today
        ' Every toggle resets both dates to Today, discarding the extremes set by cmdView. The
        ' editors are usable only while the box is checked.
        dtpTrailto.DateTime = Today
        dtpTrailFrom.Enabled = chkFrom.Checked
        dtpTrailto.Enabled = chkFrom.Checked
    End Sub


    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        'Click for the print button.
        Try

            ' This check must come first: CType of Nothing gives Nothing, and reading Rows on it
            ' would throw.
            If gdEvents.DataSource Is Nothing Then
                XtraMessageBox.Show(Message("A102"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' DataSource is always a DataTable here, either Tables(0) or Tables("Container").
            If CType(gdEvents.DataSource, DataTable).Rows.Count = 0 Then
                'No Data to Print
                XtraMessageBox.Show(Message("A102"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Print function with the grid data and the date for printing with page no and time.
                Grid_Print(gdEvents, True, dtpTrailFrom.DateTime.ToShortDateString, dtpTrailto.DateTime.ToShortDateString)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Private Sub lnkPurgeAudit_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkPurgeAudit.OpenLink
        ' Click event for the purge link label.
        Try
            Dim frmPurge As New frmPurgeAudit
            If frmPurge.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' A Cancel result skips the reload. DoEvents lets the purge dialog finish closing and
            ' the form repaint before the query runs with the current filters.
            Application.DoEvents()
            ' Calls the fill function to remove the purged records from the grid.
            Fill_Data()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub FillUsers()
        Dim dt As DataTable
        Dim c As Short
        Try
            cmbUserName.Properties.Items.Clear()
            ' The blank first entry means "any user". Empty text makes the pattern '%%', which
            ' matches every user name.
            cmbUserName.Properties.Items.Add("")
            dt = objDB.cmdDataTable("select username from usermaster where Delflag = '1'")
            For c = 0 To dt.Rows.Count - 1
                cmbUserName.Properties.Items.Add(dt.Rows(c)("username"))
            Next
            dt.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub txtDocsLocation_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtDocsLocation.ButtonClick

        ' Click of the button with '...' to open the Melranex Explorer.
        Dim DisplayNames As String = ""
        Dim strDefaultLocation As String
        Dim objfrmOpenvault As OpenVault.frmOpenvault
        Try
            If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph Then
                'setting default value from registry
                Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro")
                    strDefaultLocation = regKey.GetValue("DocsLocation")
                End Using
                objfrmOpenvault = New OpenVault.frmOpenvault(strUserId, "SEARCH", "", False, "*.msg", "DV", False, False)
                objfrmOpenvault.DefaultLocation = strDefaultLocation
                If objfrmOpenvault.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Only the first selected item is used. Its display path goes to the textbox
                    ' and its ID path to strFileId. The search queries match these with like
                    ' '%...%'. That way, items anywhere under the chosen location qualify.
                    DisplayNames = objfrmOpenvault.arrNamePath(0)
                    strFileId = objfrmOpenvault.arrIDPath(0)
                    Me.txtDocsLocation.Text = DisplayNames
                End If
            ElseIf e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Delete Then
                Me.txtDocsLocation.Text = ""
                ' With strFileId cleared, the location pattern becomes '%%', so the location
                ' filter no longer narrows the results.
                strFileId = Nothing
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
