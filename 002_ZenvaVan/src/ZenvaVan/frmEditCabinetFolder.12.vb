' Builds the three lists of the folder column chooser. These are the available properties, the
' assigned file attributes and the default file attributes that are not yet assigned.
' DisplayColoumnChooser is the entry point. When ChkPropertyDisplay is unchecked, it lists every
' property and locks the chooser. Otherwise it loads this folder and user's saved FOLDERSETTING
' rows, removes them from the available list, and then either calls AddDefCol to split the eight
' fixed DC attributes between the assigned and default lists or, with no customised settings,
' assigns all eight. The datasets dsAvailProp, dsAssgProp and dsDefProp are form state shared by
' these methods, and AddDefCol needs both empty "DefCol" tables to exist before it runs; the click
' and check handlers only set form flags, and the check handler also enables Apply.
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds all three grids from the database and the checkbox state. Any exception is logged
    ''' and, when ModMain.show_error is set, shown in a dialog, so a failed query leaves the grids
    ''' as far as they got.
    ''' </summary>
    Private Sub DisplayColoumnChooser()
        Try
            ' Unchecked branch: every property is listed as available, both attribute lists get
            ' empty tables, and the chooser is greyed out and locked before an early return.
            If ChkPropertyDisplay.Checked = False Then
                ' Columns are cleared before rebinding so the view builds its columns from the new
                ' table; the index-based column settings below rely on that fresh column order.
                gvAvailProp.Columns.Clear()
                '--------------------------------------------------------------------------
                dsAvailProp = MainModule.objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME as ""Other File Indexes"" FROM PROPERTIES ORDER BY PROPERTYNAME")
                ' OrderID is appended as a Double third column so the available table has the same
                ' three-column shape as the "DefCol" tables that rows move between.
                dsAvailProp.Tables(0).Columns.Add("OrderID", Type.GetType("System.Double"))
                gdAvailProp.DataSource = dsAvailProp.Tables(0)
                ' Column 0 holds PROPERTYID, kept for identity but hidden; column 1 is the visible
                ' name.
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Width = 500
                '-------------------------------------------------------------------------
                gvAssgProp.Columns.Clear()
                gvDefCol.Columns.Clear()
                gdDefCol.DataSource = Nothing
                ' Both datasets lose their tables so a fresh table named "DefCol" can be added to
                ' each without a duplicate-name clash.
                dsAssgProp.Tables.Clear()
                dsDefProp.Tables.Clear()
                '-------------------------------------------------------------------------
                Dim dtDefCol As DataTable
                dtDefCol = New DataTable
                dtDefCol.TableName = "DefCol"
                ' Column order matters: rows here are filled as rw(0) id, rw(1) display name,
                ' rw(2) order, and the grids hide columns 0 and 2 by position.
                dtDefCol.Columns.Add("propertyid")
                dtDefCol.Columns.Add("File Attributes")
                dtDefCol.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsAssgProp.Tables.Add(dtDefCol)
                dtDefCol.Clear()
                ' A second, separate table instance is built for dsDefProp because a DataTable can
                ' belong to only one DataSet at a time.
                dtDefCol = New DataTable
                dtDefCol.TableName = "DefCol"
                dtDefCol.Columns.Add("propertyid")
                dtDefCol.Columns.Add("File Attributes")
                dtDefCol.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsDefProp.Tables.Add(dtDefCol)
                '---------------------------------------------------------------
                gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500
                gvDefCol.Columns(2).Visible = False

                ' The assigned grid binds to dsAssgProp's empty table, so it stays blank while the
                ' chooser is disabled.
                gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                gvAssgProp.Columns(0).Visible = False
                gvAssgProp.Columns(1).Width = 500
                gvAssgProp.Columns(2).Visible = False
                '--------------------------------------------------------------------------------------------------------


                '-------------------------------------------------------------------------
                gvAssgProp.Appearance.Row.ForeColor = Color.LightGray
                ' Grey rows plus disabled groups and buttons mark the chooser as inactive; the
                ' checked path restores these row colours, groups and buttons at its end.
                gvDefCol.Appearance.Row.ForeColor = Color.LightGray
                gvAvailProp.Appearance.Row.ForeColor = Color.LightGray
                grpAssgProp.Enabled = False
                grpDefProp.Enabled = False
                gdAssgProp.BackColor = Color.Green
                cmdAddProperty.Enabled = False
                cmdRemoveProperty.Enabled = False
                cmdUp.Enabled = False
                cmdDown.Enabled = False

                ' Returning here means the code below runs only when ChkPropertyDisplay is
                ' checked.
                Exit Sub

            End If
            ' Checked path. Old default rows are cleared first, although the table itself is
            ' replaced a few steps later.
            If dsDefProp.Tables.Count > 0 Then
                dsDefProp.Tables(0).Clear()
            End If
            gvAvailProp.Columns.Clear()
            ' Loads the properties already saved for this folder and user, in saved ORDERID order,
            ' with single quotes in the ids doubled for the SQL literal.
            dsAvailProp = MainModule.objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as ""Selected Fields"",Foldersetting.OrderId" & _
                            " from  foldersetting inner join properties" & _
                            " on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid ='" & Replace(strFileFolderID, "'", "''") & "'" & _
                            "and USERID ='" & Replace(strUserId.Trim, "'", "''") & "'" & _
                            " ORDER BY FOLDERSETTING.ORDERID")
            ' strwhere collects one exclusion per saved property. For example, saved ids P1 and P2
            ' give "Properties.PropertyId <> 'P1' AND Properties.PropertyId <> 'P2'", so the
            ' available list omits what is already selected.
            Dim strwhere As String = ""

            For i As Integer = 0 To dsAvailProp.Tables(0).Rows.Count - 1
                If strwhere.ToString.Trim <> "" Then
                    strwhere = Trim(strwhere) & " AND Properties.PropertyId <> '" & Replace(dsAvailProp.Tables(0).Rows(i)("propertyid").ToString(), "'", "''") & "'"
                Else
                    strwhere = "Properties.PropertyId <> '" & Replace(dsAvailProp.Tables(0).Rows(i)("propertyid").ToString(), "'", "''") & "'"
                End If
            Next
            ' With no saved properties the filter stays empty and the unfiltered list is loaded,
            ' the same list the unchecked branch shows.
            If strwhere = "" Then
                dsAvailProp = MainModule.objDB.cmdDataset("select propertyid,propertyname as ""Other File Indexes"" from properties ORDER BY PROPERTYNAME")
            Else
                dsAvailProp = MainModule.objDB.cmdDataset("select propertyid,propertyname as ""Other File Indexes"" from properties where " & strwhere & "ORDER BY PROPERTYNAME")
            End If
            'so common for both query
            dsAvailProp.Tables(0).Columns.Add("OrderID", Type.GetType("System.Double"))
            ' The available grid rebinds to the filtered table, and the same hide and width
            ' settings as the unchecked branch follow.
            gdAvailProp.DataSource = dsAvailProp.Tables(0)
            gvAvailProp.Columns(0).Visible = False
            gvAvailProp.Columns(1).Width = 500
            ' dsDefProp is emptied here, so the Count = 0 test below always holds and a fresh
            ' empty "DefCol" table is always created; dsAssgProp follows the same pattern.
            dsDefProp.Tables.Clear()
            '------------------------------------------------
            If dsDefProp.Tables.Count = 0 Then
                Dim tbl As DataTable
                tbl = New DataTable
                tbl = New DataTable
                tbl.TableName = "DefCol"
                tbl.Columns.Add("propertyid")
                tbl.Columns.Add("File Attributes")
                tbl.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsDefProp.Tables.Add(tbl)

            End If

            dsAssgProp.Tables.Clear()
            If dsAssgProp.Tables.Count = 0 Then
                Dim tbl As DataTable
                tbl = New DataTable
                tbl.TableName = "DefCol"
                tbl.Columns.Add("propertyid")
                tbl.Columns.Add("File Attributes")
                tbl.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsAssgProp.Tables.Add(tbl)

            End If
            '------------------------------------------------
            If gvAssgProp.Columns.Count > 0 Then
                gvAssgProp.Columns(0).Visible = False
                gvAssgProp.Columns(2).Visible = False
            End If
            '------------------------------------------------
            If MainModule.objDB.cmdExecuteScalar("select  count(foldersetting.FOLDERID) from foldersetting where  foldersetting.folderid ='" & Replace(strFileFolderID, "'", "''") & "' and foldersetting.USERID ='" & Replace(strUserId.Trim, "'", "''") & "' and  (substring(FOLDERSETTING.PROPERTYID,0,3)) <>'TH'", False) > 0 Then
                ' AddDefCol runs only after both empty "DefCol" tables exist. It adds the saved DC
                ' attributes to dsAssgProp and the unassigned ones to dsDefProp.
                AddDefCol()
                ' dsAssgProp and the "DefCol" name are passed with the query. Its "File
                ' Attributes" alias matches that table's name column, and the column order
                ' (propertyid, name, OrderId) matches the rows AddDefCol added.
                MainModule.objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as ""File Attributes"",Foldersetting.OrderId" & _
                            " from  foldersetting inner join properties" & _
                            " on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid ='" & Replace(strFileFolderID, "'", "''") & "'" & _
                            "and USERID ='" & Replace(strUserId.Trim, "'", "''") & "'" & _
                            " ORDER BY FOLDERSETTING.ORDERID", dsAssgProp, "DefCol")
                ' Sorting on OrderID, a Double column, orders rows numerically. For example,
                ' orders 2, 10 and 3 become 2, 3, 10 rather than the text order 10, 2, 3.
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                Dim dttbl As DataTable
                dttbl = New DataTable
                ' ToTable copies the rows in the view's sorted order. The copy replaces the
                ' original table, so the grid shows rows by OrderID without depending on the view.
                dttbl = dsAssgProp.Tables(0).DefaultView.ToTable
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dttbl)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)

                ' Sorts the available view on its appended OrderID column, which the queries above
                ' leave unfilled.
                dsAvailProp.Tables(0).DefaultView.Sort = dsAvailProp.Tables(0).Columns(2).ColumnName
                gvAssgProp.Columns(0).Visible = False
                gvAssgProp.Columns(1).Width = 500
                gvAssgProp.Columns(2).Visible = False
                '-------------------------------------------------------------------------------------------------

            Else
                ' No customised settings: the default list is made empty and all eight fixed
                ' attributes go to the assigned list.
                dsDefProp.Tables.Clear()
                Dim tbl As DataTable
                tbl = New DataTable
                tbl.TableName = "DefCol"
                tbl.Columns.Add("propertyid")
                tbl.Columns.Add("File Attributes")
                tbl.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsDefProp.Tables.Add(tbl)

                gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                gvDefCol.Columns(0).Visible = False
                '-------------------------------------------------------------
                Dim rw As DataRow
                ' Index 0 matches no Case, so the loop adds exactly eight rows, DC0001 to DC0008,
                ' with OrderID 1 to 8 in that order.
                For i As Integer = 0 To 8
                    Select Case i
                        Case 1
                            rw = dsAssgProp.Tables("DefCol").NewRow
                            rw(0) = "DC0001"
                            rw(1) = "Description"

                            ' OrderID follows the attribute number, so the default layout is
                            ' Description first and Accessed Date last.
                            rw(2) = 1
                            dsAssgProp.Tables("DefCol").Rows.Add(rw)
                        Case 2
                            rw = dsAssgProp.Tables("DefCol").NewRow
                            rw(0) = "DC0002"
                            rw(1) = "Size"
                            rw(2) = 2
                            dsAssgProp.Tables("DefCol").Rows.Add(rw)
                        Case 3
                            rw = dsAssgProp.Tables("DefCol").NewRow
                            rw(0) = "DC0003"
                            rw(1) = "Version"
                            rw(2) = 3
                            dsAssgProp.Tables("DefCol").Rows.Add(rw)
                        Case 4
                            rw = dsAssgProp.Tables("DefCol").NewRow
                            rw(0) = "DC0004"
                            rw(1) = "Out By"
                            rw(2) = 4
                            dsAssgProp.Tables("DefCol").Rows.Add(rw)
                        Case 5
                            rw = dsAssgProp.Tables("DefCol").NewRow
                            rw(0) = "DC0005"
                            rw(1) = "Pages"
                            rw(2) = 5
                            dsAssgProp.Tables("DefCol").Rows.Add(rw)
                        Case 6
                            rw = dsAssgProp.Tables("DefCol").NewRow
                            rw(0) = "DC0006"
                            rw(1) = "Modified Date"
                            rw(2) = 6
                            dsAssgProp.Tables("DefCol").Rows.Add(rw)
                        Case 7
                            rw = dsAssgProp.Tables("DefCol").NewRow
                            rw(0) = "DC0007"
                            rw(1) = "Created Date"
                            rw(2) = 7
                            dsAssgProp.Tables("DefCol").Rows.Add(rw)
                        Case 8
                            rw = dsAssgProp.Tables("DefCol").NewRow
                            rw(0) = "DC0008"
                            rw(1) = "Accessed Date"
                            rw(2) = 8
                            dsAssgProp.Tables("DefCol").Rows.Add(rw)
                    End Select
                Next
                ' The assigned grid rebinds to the table that now holds the eight default rows,
                ' hiding the id and order columns.
                gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                gvAssgProp.Columns(0).Visible = False
                gvAssgProp.Columns(1).Width = 500
                gvAssgProp.Columns(2).Visible = False
            End If
            '------------------------------------------------------------------------------
            grpAssgProp.Enabled = True
            grpDefProp.Enabled = True
            gvAssgProp.Appearance.Row.ForeColor = Color.Black
            gvDefCol.Appearance.Row.ForeColor = Color.Black
            gvAvailProp.Appearance.Row.ForeColor = Color.Black
            cmdAddProperty.Enabled = True
            cmdRemoveProperty.Enabled = True
            cmdUp.Enabled = True
            cmdDown.Enabled = True
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Splits the eight fixed DC attributes between the assigned list (dsAssgProp table 0) and the
    ''' default list (dsDefProp "DefCol"), based on this folder and user's saved FOLDERSETTING rows.
    ''' It appends to whatever rows those tables already hold.
    ''' </summary>
    Private Sub AddDefCol()
        Try
            Dim rw As DataRow
            Dim tbl As DataTable
            tbl = New DataTable
            ' Rows whose ids start with the 'PR' or 'TH' prefix are filtered out, leaving the DC
            ' entries; this query takes the user id from MainModule.strUserId.
            tbl = MainModule.objDB.cmdDataTable("Select FOLDERSETTING.PROPERTYID,FOLDERSETTING.ORDERID  FROM FOLDERSETTING WHERE FOLDERSETTING.FOLDERID ='" & Replace(strFileFolderID, "'", "''") & "' and userid='" & Replace(MainModule.strUserId, "'", "''") & "' and  (substring(FOLDERSETTING.PROPERTYID, 0,3)) <> 'PR' and  (substring(FOLDERSETTING.PROPERTYID ,0,3)) <> 'TH' ORDER BY FOLDERSETTING.ORDERID ")
            For i As Integer = 0 To tbl.Rows.Count - 1
                ' rw is reset on each pass, so an id that matches no Case leaves it Nothing and is
                ' skipped by the check below.
                rw = Nothing
                Select Case (tbl.Rows(i)("PROPERTYID"))
                    Case "DC0001"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = tbl.Rows(i)("PROPERTYID")
                        rw(1) = "Description"
                        ' The saved ORDERID is kept, so the later sort in DisplayColoumnChooser
                        ' places these rows in the user's order.
                        rw(2) = tbl.Rows(i)("ORDERID")
                    Case "DC0002"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = tbl.Rows(i)("PROPERTYID")
                        rw(1) = "Size"
                        rw(2) = tbl.Rows(i)("ORDERID")
                    Case "DC0003"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = tbl.Rows(i)("PROPERTYID")
                        rw(1) = "Version"
                        rw(2) = tbl.Rows(i)("ORDERID")
                    Case "DC0004"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = tbl.Rows(i)("PROPERTYID")
                        rw(1) = "Out By"
                        rw(2) = tbl.Rows(i)("ORDERID")
                    Case "DC0005"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = tbl.Rows(i)("PROPERTYID")
                        rw(1) = "Pages"
                        rw(2) = tbl.Rows(i)("ORDERID")
                    Case "DC0006"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = tbl.Rows(i)("PROPERTYID")
                        rw(1) = "Modified Date"
                        rw(2) = tbl.Rows(i)("ORDERID")
                    Case "DC0007"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = tbl.Rows(i)("PROPERTYID")
                        rw(1) = "Created Date"
                        rw(2) = tbl.Rows(i)("ORDERID")

                    Case "DC0008"
                        rw = dsAssgProp.Tables(0).NewRow
                        rw(0) = tbl.Rows(i)("PROPERTYID")
                        rw(1) = "Accessed Date"
                        rw(2) = tbl.Rows(i)("ORDERID")

                End Select
                If Not rw Is Nothing Then
                    dsAssgProp.Tables(0).Rows.Add(rw)
                End If
            Next
            ' Only the local query table is disposed; the values already copied into dsAssgProp
            ' rows stay.
            tbl.Dispose()
            ' Each pass i scans the assigned rows for "DC000" plus i. For example, if DC0002 and
            ' DC0005 were saved, passes 2 and 5 find them, and the other six attributes go to the
            ' default list.
            For i As Short = 1 To 8
                ' Declared inside the loop, so the flag starts False for each of the eight
                ' attributes.
                Dim blnCHeck As Boolean = False
                Select Case i
                    Case 1
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j).Item("propertyid").ToString = "DC0001" Then
                                blnCHeck = True
                                Exit For
                            End If
                        Next
                    Case 2
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j).Item("propertyid").ToString = "DC0002" Then
                                blnCHeck = True
                                Exit For
                            End If
                        Next
                    Case 3
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j).Item("propertyid").ToString = "DC0003" Then
                                blnCHeck = True
                                Exit For
                            End If
                        Next
                    Case 4
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j).Item("propertyid").ToString = "DC0004" Then
                                blnCHeck = True
                                Exit For
                            End If
                        Next
                    Case 5
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j).Item("propertyid").ToString = "DC0005" Then
                                blnCHeck = True
                                Exit For
                            End If
                        Next
                    Case 6
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j).Item("propertyid").ToString = "DC0006" Then
                                blnCHeck = True
                                Exit For
                            End If
                        Next
                    Case 7
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j).Item("propertyid").ToString = "DC0007" Then
                                blnCHeck = True
                                Exit For
                            End If
                        Next
                    Case 8
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j).Item("propertyid").ToString = "DC0008" Then
                                blnCHeck = True
                                Exit For
                            End If
                        Next
                End Select

                ' An attribute goes to the default list only when no assigned row carries its id,
                ' so no attribute appears in both lists.
                If blnCHeck = False Then
                    Select Case i
                        Case 1
                            ' Default rows are given only an id and a name, so their OrderID stays
                            ' null.
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0001"
                            rw(1) = "Description"
                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                        Case 2
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0002"
                            rw(1) = "Size"
                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                        Case 3
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0003"
                            rw(1) = "Version"
                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                        Case 4
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0004"
                            rw(1) = "Out By"
                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                        Case 5
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0005"
                            rw(1) = "Pages"
                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                        Case 6
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0006"
                            rw(1) = "Modified Date"
                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                        Case 7
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0007"
                            rw(1) = "Created Date"
                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                        Case 8
                            rw = dsDefProp.Tables("DefCol").NewRow
                            rw(0) = "DC0008"
                            rw(1) = "Accessed Date"
                            dsDefProp.Tables("DefCol").Rows.Add(rw)
                    End Select
                End If

            Next
            ' Clearing the columns makes the grid rebuild them from the rebound table; the Count
            ' check guards the index-based column settings.
            gvDefCol.Columns.Clear()
            gdDefCol.DataSource = dsDefProp.Tables("DefCol")
            If gvDefCol.Columns.Count > 0 Then
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500
            End If


        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Records that the available-properties grid was clicked last. gdDefCol_Click sets the
    ''' opposite pair, so after either click exactly one of blnDC and blnDP is True.
    ''' </summary>
    Private Sub gdAvailProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdAvailProp.Click
        Try
            blnDC = False
            blnDP = True
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Records that the default-attributes grid was clicked last, the reverse of
    ''' gdAvailProp_Click's flags.
    ''' </summary>
    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdDefCol.Click
        Try
            blnDC = True
            blnDP = False
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Bound to chkSubFolderCustomize despite its name: any change marks the column chooser as
    ''' changed and enables the Apply button.
    ''' </summary>
    Private Sub chkSectionSubFolder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSubFolderCustomize.CheckedChanged
        Try
            blnColoumnChoser = True
            CmdApply.Enabled = True
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)

            If ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
