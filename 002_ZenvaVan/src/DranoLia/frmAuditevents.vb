' Shows audit trail events in a DevExpress grid, in one of two layouts chosen by the constructor
' flag. Mode 0 lists the events of the one file whose id is passed in, loads them as soon as the
' form opens, and hides the filter panel and the print button. Mode 1 loads nothing until View is
' clicked; then Fill_Data calls Fill_Container for events on files still in the container table
' and Fill_PermanentDel for events on permanently deleted files, and both write into one DataSet
' table named Container. The user name and event combos filter every query, while the date range
' filters only the two mode 1 queries.
Namespace DranoLia
Public Class frmAuditevents
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' 0 shows one file's events and loads at once; 1 shows events across all files and waits for
    ''' View. Any other value leaves the layout as designed and makes Fill_Data load nothing.
    ''' </summary>
    Private mode As Short
    ''' <summary>
    ''' Read only by the mode 0 query, with single quotes doubled before it goes into the SQL text.
    ''' </summary>
    Private FileID As String
    ''' <summary>
    ''' Created again on each Fill_Data call; in mode 1 it is shared by Fill_Container and
    ''' Fill_PermanentDel, which fill the same table in it.
    ''' </summary>
    Private dsEvents As DataSet

    ''' <summary>
    ''' Scratch text that each fill method overwrites before running its own query.
    ''' </summary>
    Private sqlStr As String
    ''' <summary>
    ''' Used only inside the Fill_Container loop to hold one file's resolved folder.
    ''' </summary>
    Private path As String
    ''' <summary>
    ''' FID can be left out only for mode 1, because the mode 0 query filters on it.
    ''' </summary>
    Sub New(ByVal flag As Short, Optional ByVal FID As String = "")

        mode = flag
        FileID = FID
        InitializeComponent()
    End Sub
    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmAuditevents_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Event Viewer"
            dtpTrailFrom.DateTime = Today
            dtpTrailto.DateTime = Today
            ' The filter panel is hidden, so the grid is docked to the top and takes over that
            ' panel's height.
            If mode = 0 Then
                pnShowaudit.Visible = False
                pnGrid.Dock = DockStyle.Top
                Me.Width = Me.Width - 100
                cmdPrint.Visible = False
                CmdClose.Left = CmdClose.Left - 100
                pnGrid.Height = pnGrid.Height + pnShowaudit.Height
                Me.StartPosition = FormStartPosition.CenterScreen
                ' The width was just reduced by 100, so the form is centred on the primary screen
                ' by hand; for example, a 700 pixel wide form on a 1920 pixel screen gets Left
                ' (1920 - 700) / 2 = 610.
                Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
                Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
                ' Only mode 0 loads here. Mode 1 fills the grid when cmdView_Click, or a purge in
                ' lnkPurgeAudit_OpenLink, calls Fill_Data.
                Fill_Data()
            ElseIf mode = 1 Then

                Me.StartPosition = FormStartPosition.CenterScreen
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    'Purpose : Fill Audit Data into grid
    Private Sub Fill_Data()

        Dim sqlFilterUser As String = ""
        Dim sqlFilterEvent As String = ""
        Try
            If mode = 0 Then
                ' A blank entry means no user filter; otherwise quotes are doubled so the name
                ' stays inside the SQL literal.
                If cmbUserName.Text <> "" Then
                    sqlFilterUser = " and u.username = '" & Replace(cmbUserName.Text, "'", "''") & "' "
                End If
                If cmbEvents.Text <> "" Then


                    ' The list leaves out codes 1 and 2, so Created at index 1 sends code 0 and
                    ' later items send index plus 1. For example, Checked In at index 2 sends code
                    ' 3. It leaves out code 12 too, so from Create(Scanned) at index 11 on items
                    ' send index plus 2. The mapping depends on the item order in cmbEvents.
                    If cmbEvents.SelectedIndex - 1 >= 1 And cmbEvents.SelectedIndex - 1 < 10 Then
                        ' For example, Restored at index 10 sends code 11, and Create(Scanned) at
                        ' index 11 falls into the next branch and sends 13.
                        sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex + 2 - 1 & "' "
                    ElseIf cmbEvents.SelectedIndex - 1 >= 10 Then
                        sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex + 3 - 1 & "' "
                    Else
                        sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex - 1 & "' "
                    End If
                End If
                ' Codes are stored and compared as text, and a code missing from the CASE list
                ' gives a null Event. This query has no date condition, so the date pickers do not
                ' affect mode 0.
                sqlStr = "select c.filename,u.username,e.eventtime ," & _
                "case e.event " & _
                    "when '0' then 'Created'" & _
                  "when '1' then 'Changed Owner'" & _
                  "when '2' then 'Changed Security'" & _
                   "when '3' then 'Checked In'" & _
                   "when '4' then 'Checked Out'" & _
                    "when '5' then 'Copied'" & _
                   "when '6' then 'Moved'" & _
                   "when '7' then 'Moved to Recyclebin'" & _
                   "when '8' then 'Permanent Deleted'" & _
                   "when '9' then 'Profile Changed'" & _
                  "when '10' then 'Renamed'" & _
                  "when '11' then 'Restored'" & _
                  "when '12' then 'Routed'" & _
                  "when '13' then 'Create(Scanned)'" & _
                  "when '14' then 'Version Changed' " & _
                   "when '15' then 'Viewed'" & _
                   "when '16' then 'Change AuditTrail'" & _
                   "when '17' then 'Overwritten'" & _
                   "when '18' then 'New Version' " & _
                   "end Event" & _
                   " from auditevent e,usermaster u,container c" & _
                   " where c.fileid = e.fileid and u.userid =" & _
                   " e.userid and e.fileid= '" & Replace(FileID, "'", "''") & "'" & sqlFilterUser & sqlFilterEvent & _
                   "  order by e.eventtime desc"
                ' A new DataSet on each call keeps rows from an earlier load from mixing with the
                ' new ones.
                dsEvents = New DataSet
                objDB.cmdDataset(sqlStr, dsEvents, "General")

                ' The result columns are 0 filename, 1 username, 2 eventtime, 3 Event, and the
                ' column indexes below depend on this select order.
                gdEvents.DataSource = dsEvents.Tables(0)
                If dsEvents.Tables(0).Rows.Count > 0 Then
                    ' Every row belongs to FileID, so the file name from the first row names the
                    ' file in the title.
                    Me.Text = Me.Text & " - " & dsEvents.Tables(0).Rows(0).Item(0)
                End If
                gvEvents.Columns(0).OptionsColumn.ReadOnly = True
                gvEvents.Columns(2).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                gvEvents.Columns(2).DisplayFormat.FormatString = "g"
                ' The file name is already in the title, and the user name column is hidden as
                ' well, which leaves only Event and Date & Time visible.
                gvEvents.Columns(0).VisibleIndex = -1
                gvEvents.Columns(1).VisibleIndex = -1
                gvEvents.Columns(3).VisibleIndex = 1
                gvEvents.Columns(2).VisibleIndex = 2

                gvEvents.Columns(1).Caption = "User Name"
                gvEvents.Columns(2).Caption = "Date & Time"
                gvEvents.Columns(3).Caption = "Event"
            ElseIf mode = 1 Then
                dsEvents = New DataSet
                ' The columns are cleared so that the grid builds them again from the six-column
                ' Container table instead of keeping the mode 0 layout.
                gvEvents.Columns.Clear()
                ' Order matters: Fill_Container rewrites the Location column for its own rows
                ' before Fill_PermanentDel adds the deleted-file rows, which already carry their
                ' path.
                Fill_Container()
                Fill_PermanentDel()



                ' The rows from both queries sit in this one table, and each query sorted only its
                ' own rows.
                gdEvents.DataSource = dsEvents.Tables("Container")
                gvEvents.Columns(3).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                gvEvents.Columns(3).DisplayFormat.FormatString = "g"
                ' The descending grid sort on Date & Time interleaves existing-file and
                ' deleted-file events by time.
                gvEvents.Columns(3).SortOrder = DevExpress.Data.ColumnSortOrder.Descending

                gvEvents.Columns(0).VisibleIndex = -1
                gvEvents.Columns(2).VisibleIndex = 5
                gvEvents.Columns(3).VisibleIndex = 2
                gvEvents.Columns(4).VisibleIndex = 3
                gvEvents.Columns(5).VisibleIndex = 4


                gvEvents.Columns(0).Caption = "Status"
                gvEvents.Columns(1).Caption = "File Name"
                gvEvents.Columns(2).Caption = "User Name"
                gvEvents.Columns(3).Caption = "Date & Time"
                gvEvents.Columns(4).Caption = "Event"
                gvEvents.Columns(5).Caption = "Location"

                ' The user name column is placed at position 5 above and then hidden here, so it
                ' does not appear in the end.
                gvEvents.Columns(2).VisibleIndex = -1
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads events for files that still have a container row into the Container table, then
    ''' replaces each row's file id in column 5 with a readable folder path.
    ''' </summary>
    Private Sub Fill_Container()

        Dim sqlFilterUser As String = ""
        Dim sqlFilterEvent As String = ""

        Try
            Try

                If cmbUserName.Text <> "" Then
                    sqlFilterUser = " and u.username = '" & Replace(cmbUserName.Text, "'", "''") & "' "
                End If
                If cmbEvents.Text <> "" Then
                    ' This uses the same index-to-code mapping as Fill_Data and Fill_PermanentDel,
                    ' so the three copies must change together with the cmbEvents items.
                    If cmbEvents.SelectedIndex - 1 >= 1 And cmbEvents.SelectedIndex - 1 < 10 Then
                        sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex + 2 - 1 & "' "
                    ElseIf cmbEvents.SelectedIndex - 1 >= 10 Then
                        sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex + 3 - 1 & "' "
                    Else
                        sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex - 1 & "' "
                    End If
                End If
                ' Status becomes 'Existing files' except for file id '0', and e.fileid is returned
                ' as FilePath so the loop below can turn it into the Location shown in the grid.
                sqlStr = "select case c.fileid when '0' then 'C' else 'Existing files' end Status ,c.filename,u.username,e.eventtime ," & _
                "case e.event " & _
                "when '0' then 'Created'" & _
              "when '1' then 'Changed Owner'" & _
              "when '2' then 'Changed Security'" & _
               "when '3' then 'Checked In'" & _
               "when '4' then 'Checked Out'" & _
                "when '5' then 'Copied'" & _
               "when '6' then 'Moved'" & _
               "when '7' then 'Moved to Recyclebin'" & _
               "when '8' then 'Permanent Deleted'" & _
               "when '9' then 'Profile Changed'" & _
              "when '10' then 'Rename'" & _
              "when '11' then 'Restored'" & _
              "when '12' then 'Routed'" & _
              "when '13' then 'Create(Scanned)'" & _
              "when '14' then 'Version Changed' " & _
               "when '15' then 'Viewed'" & _
               "when '16' then 'Change AuditTrail'" & _
               "when '17' then 'Overwritten'" & _
               "when '18' then 'New Version' " & _
               "end Event," & _
               "e.fileid as FilePath" & _
               " from auditevent e,usermaster u,container c" & _
               " where (c.fileid = e.fileid and u.userid =" & _
               "e.userid) " & sqlFilterUser & sqlFilterEvent & _
               " "

                ' The To date gets 23:59:59 added so that events later on that day still fall
                ' inside BETWEEN. The MM-dd-yyyy text relies on the database reading dates in that
                ' order.
                If chkFrom.Checked = True Then
                    sqlStr = sqlStr & " and (e.eventtime between '" & Format(dtpTrailFrom.EditValue, "MM-dd-yyyy") & "' and '" & Format((dtpTrailto.DateTime), "MM-dd-yyyy ") & " 23:59:59')"
                End If
                sqlStr = sqlStr & " order by e.eventtime desc"
                objDB.cmdDataset(sqlStr, dsEvents, "Container")
                dsEvents.Tables("Container").Columns(0).Caption = "Status"
                dsEvents.Tables("Container").Columns(1).Caption = "File Name"
                dsEvents.Tables("Container").Columns(2).Caption = "User Name"
                dsEvents.Tables("Container").Columns(3).Caption = "Date & Time"
                dsEvents.Tables("Container").Columns(4).Caption = "Event"
                dsEvents.Tables("Container").Columns(5).Caption = "Location"

                ' dt holds each distinct file id once, and firstRows holds the row index where
                ' that id first appeared; the two lists share positions, so dt index k matches
                ' firstRows(k).
                Dim dt As New ArrayList
                Dim firstRows As New ArrayList
                Dim str As Array
                Dim index As Integer
                Dim i As Integer
                    For i = 0 To dsEvents.Tables("Container").Rows.Count - 1

                        ' The raw id is compared against dt, which keeps the original id values
                        ' even after column 5 of their rows has been overwritten.
                        index = dt.IndexOf(dsEvents.Tables("Container").Rows(i).Item("Filepath"))
                        If index = -1 Then

                            ' GetPath gets the file id without its extension, and the part after
                            ' the first '>' in its result is taken as the path.
                            str = Split(GetPath(System.IO.Path.GetFileNameWithoutExtension(dsEvents.Tables("Container").Rows(i).Item("Filepath")), "N"), ">")
                            path = str(1)
                            dt.Add(dsEvents.Tables("Container").Rows(i).Item("Filepath"))
                            firstRows.Add(i)
                            'as the last element in the path is filename
                            If path <> "False" Then path = path.Substring(0, path.LastIndexOf("\"))
                            dsEvents.Tables("Container").Rows(i).Item(5) = "Docsvault\" & path
                        Else
                            ' A repeat id copies column 5 from its first row, which by now already
                            ' holds the Docsvault path. For example, if rows 0 and 3 share an id,
                            ' only row 0 calls GetPath and row 3 reuses its result.
                            dsEvents.Tables("Container").Rows(i).Item(5) = dsEvents.Tables("Container").Rows(CInt(firstRows(index))).Item("Filepath")
                        End If

                    Next

            Catch ex As Exception
                ' A GetPath result without '>' or a path without a backslash throws here and ends
                ' the loop, and later rows keep their raw file id.
                WriteLog(ex.ToString())
                If Show_Error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads events on permanently deleted files from Permanentdeltrail. The trail itself carries
    ''' the file name and path, so this query has no container join.
    ''' </summary>
    Private Sub Fill_PermanentDel()


        Dim sqlFilterUser As String = ""
        Dim sqlFilterEvent As String = ""


        Try

            If cmbUserName.Text <> "" Then
                sqlFilterUser = " and u.username = '" & Replace(cmbUserName.Text, "'", "''") & "' "
            End If
            If cmbEvents.Text <> "" Then
                If cmbEvents.SelectedIndex - 1 >= 1 And cmbEvents.SelectedIndex - 1 < 10 Then
                    sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex + 2 - 1 & "' "
                ElseIf cmbEvents.SelectedIndex - 1 >= 10 Then
                    sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex + 3 - 1 & "' "
                Else
                    sqlFilterEvent = " and e.event ='" & cmbEvents.SelectedIndex - 1 & "' "
                End If
            End If
            ' The six columns follow the same order as the Fill_Container select (Status, file
            ' name, user, time, Event, path), so these rows line up with the columns of the shared
            ' Container table.
            sqlStr = "select case filename when '0' then 'D' else 'Deleted files' end Status,e.filename as filename," & _
            "u.username,e.eventtime ," & _
              "case e.event " & _
                "when '0' then 'Created'" & _
              "when '1' then 'Changed Owner'" & _
              "when '2' then 'Changed Security'" & _
               "when '3' then 'Checked In'" & _
               "when '4' then 'Checked Out'" & _
                "when '5' then 'Copied'" & _
               "when '6' then 'Moved'" & _
               "when '7' then 'Moved to Recyclebin'" & _
               "when '8' then 'Permanent Deleted'" & _
               "when '9' then 'Profile Changed'" & _
              "when '10' then 'Rename'" & _
              "when '11' then 'Restored'" & _
              "when '12' then 'Routed'" & _
              "when '13' then 'Create(Scanned)'" & _
              "when '14' then 'Version Changed' " & _
               "when '15' then 'Viewed'" & _
               "when '16' then 'Change AuditTrail'" & _
               "when '17' then 'Overwritten'" & _
               "when '18' then 'New Version' " & _
               "end Event" & _
               ",e.Filepath from Permanentdeltrail e,usermaster u" & _
               " where (u.userid =e.userid) " & sqlFilterUser & sqlFilterEvent & _
               " "

            ' This is the same date condition as in Fill_Container, with the end of the To day
            ' included.
            If chkFrom.Checked = True Then
                sqlStr = sqlStr & " and (e.eventtime between '" & Format(dtpTrailFrom.EditValue, "MM-dd-yyyy") & "' and '" & Format((dtpTrailto.DateTime), "MM-dd-yyyy ") & " 23:59:59')"
            End If
            sqlStr = sqlStr & " order by e.eventtime desc"

            ' The same DataSet and table name as Fill_Container, so the grid bound to Container
            ' shows both sets of rows.
            objDB.cmdDataset(sqlStr, dsEvents, "Container")


        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try

    End Sub
    'Functionality : Shoew audit trail based on the filter entries on performing all the checks
    'Added on 150207
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            If chkFrom.Checked = True Then
                ' A reversed range shows the A201 message, resets both pickers to today and does
                ' not reload.
                If dtpTrailFrom.DateTime > dtpTrailto.DateTime Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A201"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    dtpTrailto.DateTime = Today
                    dtpTrailFrom.DateTime = Today
                    Exit Sub
                End If
            Else
                ' With no date filter, the pickers get the widest range; the queries ignore it,
                ' but cmdPrint_Click passes these dates to Grid_Print.
                dtpTrailFrom.DateTime = Date.MinValue
                dtpTrailto.DateTime = Date.MaxValue
            End If
            Fill_Data()
        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Toggling the check box always resets both pickers to today, which replaces the
    ''' MinValue/MaxValue range set by View.
    ''' </summary>
    Private Sub chkFrom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrom.CheckedChanged
        dtpTrailFrom.DateTime = Today
        dtpTrailto.DateTime = Today
        dtpTrailFrom.Enabled = chkFrom.Checked
        dtpTrailto.Enabled = chkFrom.Checked
    End Sub

    'Functionality : Print current audit trail
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            ' There is nothing to print before the first load in mode 1, because the grid has no
            ' DataSource until then.
            If gdEvents.DataSource Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A102"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' In both modes the grid is bound to a DataTable, so this cast holds.
            If CType(gdEvents.DataSource, DataTable).Rows.Count = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A102"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The picker dates are passed as short date strings and go to Grid_Print together
                ' with the grid.
                Grid_Print(gdEvents, True, dtpTrailFrom.DateTime.ToShortDateString, dtpTrailto.DateTime.ToShortDateString)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub cmbUserName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUserName.GotFocus
        Try


            ' The list is rebuilt each time the combo gets focus, and it starts with a blank item
            ' so the user can clear the user filter.
            cmbUserName.Properties.Items.Clear()
            cmbUserName.Properties.Items.Add("")
            Dim objReader As FirebirdSql.Data.FirebirdClient.FbDataReader
            ' Only users whose Delflag is '1' are offered.
            objReader = objDB.cmdExecuteReader("select username from usermaster where Delflag = '1'")
            Do While objReader.Read
                cmbUserName.Properties.Items.Add(objReader.GetValue(0))
            Loop

        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    'Purpose : Calls form for Purging of Audit Timer
    'Added on 170708
    Private Sub lnkPurgeAudit_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkPurgeAudit.OpenLink
        Try

            Dim objfrm As New frmPurgeAudit
            ' Any result other than Cancel reloads the grid. DoEvents first lets pending window
            ' messages run after the dialog closes, and Fill_Data then uses the current mode and
            ' filters.
            If objfrm.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                System.Windows.Forms.Application.DoEvents()
                Fill_Data()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())

            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
End Class
End Namespace
