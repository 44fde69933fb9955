' Handles the form's audit checkboxes, icon preview, profile grid and column-settings page.
' SetAuditSettings reads the audittrail table and sets each audit checkbox. Because
' chkAdd_CheckedChanged handles most of those boxes, chkAll is recomputed as each one is set.
' grpColoumnSetting_SelectedIndexChanged rebuilds three DataSets (dsAvailProp, dsAssgProp,
' dsDefProp) from objDB queries or built-in rows and rebinds them to the grids. Every handler
' catches its own exceptions, passes the full text to WriteLog, and shows a message box only when
' Show_Error is True.
Imports System.Data.OleDb
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' One handler serves sixteen audit checkboxes, so a change to any of them recomputes chkAll.
    ''' chkAll becomes True only when every box named in the condition is checked; clearing any one
    ''' of them unchecks it. chkScanned and chkSubsettings are not in the handler list or the
    ''' condition, so they never affect chkAll. The condition uses And rather than AndAlso, so every
    ''' Checked property is read on each call.
    ''' </summary>
    Private Sub chkAdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdd.CheckedChanged, ChkAudit.CheckedChanged, chkVersion.CheckedChanged, chkView.CheckedChanged, chkSecurity.CheckedChanged, chkRoute.CheckedChanged, chkRestore.CheckedChanged, chkRename.CheckedChanged, chkPerDeleted.CheckedChanged, chkProfile.CheckedChanged, chkMoved2Trash.CheckedChanged, chkMove.CheckedChanged, chkCopy.CheckedChanged, chkCheckedout.CheckedChanged, chkCheckedin.CheckedChanged, chkChangedOwner.CheckedChanged
        Try
            If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True And chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True And chkPerDeleted.Checked = True And chkProfile.Checked = True And chkRename.Checked = True And chkRestore.Checked = True And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True And chkChangedOwner.Checked = True And chkRoute.Checked = True Then
                chkAll.Checked = True
            Else
                chkAll.Checked = False
            End If
        Catch ex As Exception
            ' The exception text always goes to the log. A dialog appears only when the Show_Error
            ' setting is on, so in normal use failures are silent apart from the log. The other
            ' handlers in this class follow the same pattern.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the audit flags stored in audittrail onto the checkboxes, one column per box. Each
    ''' row read overwrites the boxes, so with several rows the last row's values are what remain.
    ''' Setting a box fires chkAdd_CheckedChanged for the boxes it handles, which keeps chkAll in
    ''' step while loading.
    ''' </summary>
    Private Sub SetAuditSettings()
        Dim dtrDataReader As FbDataReader = Nothing
        Try
            Dim strSQL As String = "select subsettings,Aadd,acopy,amove,changesecurity,changeowner,aviewed,arename,movedtotrash,arestored,versionchanged,ascanned,arouted,checkedin,checkedout,profilechanged,permanentdeleted,subsettings,changeaudit from audittrail"
            ' The query is filtered by folder only when StrParentId starts with "FD"; any other id
            ' reads every audittrail row. An id shorter than two characters makes Substring throw;
            ' the catch below logs it and leaves the boxes untouched. Single quotes are doubled so
            ' the id stays inside the SQL string literal.
            If StrParentId.Substring(0, 2) = "FD" Then
                strSQL = strSQL & " where folderid='" & Replace(StrParentId, "'", "''") & "'"
            End If
            dtrDataReader = objDB.cmdExecuteReader(strSQL)
            While dtrDataReader.Read
                ' Only a stored 0 or 1 changes a box. A NULL becomes -1 through FlagValue and
                ' matches neither case, as does any other number, so the box keeps whatever state
                ' it already had.
                Select Case FlagValue(dtrDataReader("aadd"))
                    Case Is = 0
                        chkAdd.Checked = False
                    Case Is = 1
                        chkAdd.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("acopy"))
                    Case Is = 0
                        chkCopy.Checked = False
                    Case Is = 1
                        chkCopy.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("amove"))
                    Case Is = 0
                        chkMove.Checked = False
                    Case Is = 1
                        chkMove.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("changesecurity"))
                    Case Is = 0
                        chkSecurity.Checked = False
                    Case Is = 1
                        chkSecurity.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("changeowner"))
                    Case Is = 0
                        chkChangedOwner.Checked = False
                    Case Is = 1
                        chkChangedOwner.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("aviewed"))
                    Case Is = 0
                        chkView.Checked = False
                    Case Is = 1
                        chkView.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("arename"))
                    Case Is = 0
                        chkRename.Checked = False
                    Case Is = 1
                        chkRename.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("movedtotrash"))
                    Case Is = 0
                        chkMoved2Trash.Checked = False
                    Case Is = 1
                        chkMoved2Trash.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("arestored"))
                    Case Is = 0
                        chkRestore.Checked = False
                    Case Is = 1
                        chkRestore.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("versionchanged"))
                    Case Is = 0
                        chkVersion.Checked = False
                    Case Is = 1
                        chkVersion.Checked = True
                End Select
                ' chkScanned is set from the data here even though it plays no part in the chkAll
                ' calculation.
                Select Case FlagValue(dtrDataReader("ascanned"))
                    Case Is = 0
                        chkScanned.Checked = False
                    Case Is = 1
                        chkScanned.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("arouted"))
                    Case Is = 0
                        chkRoute.Checked = False
                    Case Is = 1
                        chkRoute.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("checkedin"))
                    Case Is = 0
                        chkCheckedin.Checked = False
                    Case Is = 1
                        chkCheckedin.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("checkedout"))
                    Case Is = 0
                        chkCheckedout.Checked = False
                    Case Is = 1
                        chkCheckedout.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("profilechanged"))
                    Case Is = 0
                        chkProfile.Checked = False
                    Case Is = 1
                        chkProfile.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("permanentdeleted"))
                    Case Is = 0
                        chkPerDeleted.Checked = False
                    Case Is = 1
                        chkPerDeleted.Checked = True
                End Select
                ' subsettings appears twice in the select list; the reader returns the value by
                ' name, and both copies hold the same column value.
                Select Case FlagValue(dtrDataReader("subsettings"))
                    Case Is = 0
                        chkSubsettings.Checked = False
                    Case Is = 1
                        chkSubsettings.Checked = True
                End Select
                Select Case FlagValue(dtrDataReader("changeaudit"))
                    Case Is = 0
                        ChkAudit.Checked = False
                    Case Is = 1
                        ChkAudit.Checked = True
                End Select
            End While
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The reader and the command on objDB are released only when a reader was obtained. If
            ' cmdExecuteReader itself throws, dtrDataReader stays Nothing and neither is touched.
            If dtrDataReader IsNot Nothing Then
                dtrDataReader.Close()
                objDB.fbCmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turns a database NULL into -1 so the Select Case blocks in SetAuditSettings can compare it
    ''' without a DBNull comparison error. Any other value is returned as it is, still typed as
    ''' Object, so the comparisons with 0 and 1 are late-bound.
    ''' </summary>
    Private Function FlagValue(ByVal value As Object) As Object
        If IsDBNull(value) Then
            Return -1
        End If
        Return value
    End Function

    Private Sub cmbIcon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIcon.SelectedIndexChanged
        Try
            ' The preview is updated only while blnFolder is False. The icon shown is the image in
            ' imgDIcon at the same position as the combo selection. For example, SelectedIndex 3
            ' shows imgDIcon.Images(3). An index beyond the image list throws, and the catch logs
            ' it.
            If blnFolder = False Then
                With cmbIcon
                    If .SelectedIndex <> -1 Then
                        pictIcon.Image = imgDIcon.Images(.SelectedIndex)
                    End If
                End With
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps at most one profile row marked Default, and only a row whose Add cell is "1" can hold
    ''' it. Example with three rows where the focused row 1 has Add = "1": row 1 gets Default "1",
    ''' then the loop sets rows 0 and 2 to "0". If the focused row's Add is not "1", only that row
    ''' is set to "0" and the others are left as they were.
    ''' </summary>
    Private Sub rpiDefault_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rpiDefault.CheckStateChanged
        Dim blnCurVal As Boolean
        Try
            blnCurVal = False
            ' Row handles are stored as Int16, so the code assumes fewer than 32768 rows in
            ' gvProfile.
            Dim sRow As Int16 = gvProfile.FocusedRowHandle
            Dim tRow As Int16 = 0
            If gvProfile.GetRowCellValue(sRow, "Add") = "1" Then
                gvProfile.SetRowCellValue(sRow, "Default", "1")
                ' AcceptChanges runs after each cell write. It commits the edit in dtProfile, so
                ' the table holds no pending row changes afterwards.
                dtProfile.AcceptChanges()
                blnCurVal = True
            Else
                gvProfile.SetRowCellValue(sRow, "Default", "0")
                dtProfile.AcceptChanges()
                blnCurVal = False
            End If
            ' The loop visits every visible row, but it writes only when the focused row became
            ' the default (blnCurVal True) and skips the focused row itself.
            For tRow = 0 To gvProfile.RowCount - 1
                If blnCurVal = True And tRow <> sRow Then
                    gvProfile.SetRowCellValue(tRow, "Default", "0")
                    dtProfile.AcceptChanges()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the form is collapsed below strFrmHeight, focus leaving the Cancel button is sent back
    ''' to txtName. This keeps tabbing away from controls on the part of the form that is not shown.
    ''' </summary>
    Private Sub CmdCancel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.LostFocus
        Try
            If Me.Height < strFrmHeight Then
                Me.txtName.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    'Changes for the autosettings in  new cabinet page.
    Private Sub grpColoumnSetting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpColoumnSetting.SelectedIndexChanged
        Try
            ' Index 1 builds an editable column list from the built-in attributes. Any other
            ' index, including 0 and -1, shows this user's saved settings for the folder, or the
            ' built-in list, read-only.
            Select Case grpColoumnSetting.SelectedIndex
                Case 1
                    gvAvailProp.Columns.Clear()
                    ' In the editable mode, every property is offered, and the column is aliased
                    ' so the grid header reads "Other File Properties". Column 0 (the id) is
                    ' hidden so only the name shows.
                    dsAvailProp = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME as ""Other File Properties"" FROM PROPERTIES ORDER BY PROPERTYNAME")

                    ' Here OrderID is added without a type, so it is a string column. The
                    ' read-only branch adds it as Double.
                    dsAvailProp.Tables(0).Columns.Add("OrderID")
                    gdAvailProp.DataSource = dsAvailProp.Tables(0)
                    gvAvailProp.Columns(0).Visible = False
                    gvAvailProp.Columns(1).Width = 500

                    gvAssgProp.Columns.Clear()
                    gvDefCol.Columns.Clear()
                    ' The DataSets are emptied before new tables are added. Without this, a second
                    ' "DefCol" table could not be added, and Tables("DefCol") would not point at
                    ' the fresh table.
                    dsAssgProp.Tables.Clear()
                    dsDefProp.Tables.Clear()
                    Dim dtbTemp As New DataTable
                    dtbTemp.TableName = "DefCol"
                    dtbTemp.Columns.Add("propertyid")
                    dtbTemp.Columns.Add("File Attributes")
                    ' Both DefCol tables share one shape: id, display name, and a Double OrderID.
                    ' Typing OrderID as Double makes sorting on it numeric, so 10 sorts after 2.
                    dtbTemp.Columns.Add("OrderID", Type.GetType("System.Double"))
                    dsAssgProp.Tables.Add(dtbTemp)
                    dtbTemp.Clear()

                    dtbTemp = New DataTable
                    dtbTemp.TableName = "DefCol"
                    dtbTemp.Columns.Add("propertyid")
                    dtbTemp.Columns.Add("File Attributes")
                    dtbTemp.Columns.Add("OrderID", Type.GetType("System.Double"))
                    dsDefProp.Tables.Add(dtbTemp)

                    ' The default-column grid is bound to an empty DefCol table. Hiding columns 0
                    ' and 2 leaves only the attribute name visible.
                    gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                    gvDefCol.Columns(0).Visible = False
                    gvDefCol.Columns(1).Width = 500
                    gvDefCol.Columns(2).Visible = False


                    ' intLoop 0 matches no case, so eight rows are added: ids DC0001 to DC0008
                    ' with OrderID 1 to 8, in the listed order. The same block is repeated in the
                    ' read-only branch, so a change to the built-in list must be made in both
                    ' places.
                    For intLoop As Integer = 0 To 8
                        Dim drowDefaultProp As DataRow
                        Select Case intLoop
                            Case Is = 1
                                drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                drowDefaultProp(0) = "DC0001"
                                drowDefaultProp(1) = "Description"
                                drowDefaultProp(2) = 1
                                dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                            Case Is = 2
                                drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                drowDefaultProp(0) = "DC0002"
                                drowDefaultProp(1) = "Size"
                                drowDefaultProp(2) = 2
                                dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                            Case Is = 3
                                drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                drowDefaultProp(0) = "DC0003"
                                drowDefaultProp(1) = "Version"
                                drowDefaultProp(2) = 3
                                dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                            Case Is = 4
                                drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                drowDefaultProp(0) = "DC0004"
                                drowDefaultProp(1) = "Out By"
                                drowDefaultProp(2) = 4
                                dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                            Case Is = 5
                                drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                drowDefaultProp(0) = "DC0005"
                                drowDefaultProp(1) = "Pages"
                                drowDefaultProp(2) = 5
                                dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                            Case Is = 6
                                drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                drowDefaultProp(0) = "DC0006"
                                drowDefaultProp(1) = "Modified Date"
                                drowDefaultProp(2) = 6
                                dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                            Case Is = 7
                                drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                drowDefaultProp(0) = "DC0007"
                                drowDefaultProp(1) = "Created Date"
                                drowDefaultProp(2) = 7
                                dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                            Case Is = 8
                                drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                drowDefaultProp(0) = "DC0008"
                                drowDefaultProp(1) = "Accessed Date"
                                drowDefaultProp(2) = 8
                                dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                        End Select
                    Next
                    gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(1).Width = 500
                    gvAssgProp.Columns(2).Visible = False
                    ' In the editable mode, the grids and the add, remove, up and down buttons are
                    ' turned on. Rows are drawn in black to show the list can be changed.
                    gdAssgProp.Enabled = True
                    gdAvailProp.Enabled = True
                    gdDefCol.Enabled = True
                    gvAssgProp.Appearance.Row.ForeColor = System.Drawing.Color.Black
                    gvAvailProp.Appearance.Row.ForeColor = System.Drawing.Color.Black
                    gvDefCol.Appearance.Row.ForeColor = System.Drawing.Color.Black
                    cmdAddProperty.Enabled = True
                    cmdRemoveProperty.Enabled = True
                    cmdUp.Enabled = True
                    cmdDown.Enabled = True
                Case Else
                    Dim strwhere As String = ""
                    ' dsDefProp.Tables(0) must already exist when this branch runs. If no table is
                    ' there, this line throws before anything is reloaded, and the catch logs it.
                    dsDefProp.Tables(0).Clear()
                    gvAvailProp.Columns.Clear()
                    ' This loads the properties this user has saved for the parent folder, joined
                    ' to their names and in saved order. Both ids have their quotes doubled for
                    ' the SQL literal.
                    dsAvailProp = objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as ""Selected Fields"",Foldersetting.OrderId from  foldersetting inner join properties on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid ='" & Replace(StrParentId, "'", "''") & "'and USERID ='" & strUserId.Trim.Replace("'", "''") & "' ORDER BY FOLDERSETTING.ORDERID")
                    ' Builds a filter that excludes every saved property. Example: saved ids P1
                    ' and P2 give "Properties.PropertyId <> 'P1' AND Properties.PropertyId <>
                    ' 'P2'".
                    For intLoop As Integer = 0 To dsAvailProp.Tables(0).Rows.Count - 1
                        If strwhere.ToString.Trim <> "" Then
                            strwhere = Trim(strwhere) + " AND Properties.PropertyId <> '" & dsAvailProp.Tables(0).Rows(intLoop)("propertyid").ToString().Replace("'", "''") & "'"
                        Else
                            strwhere = "Properties.PropertyId <> '" & dsAvailProp.Tables(0).Rows(intLoop)("propertyid").ToString().Replace("'", "''") & "'"
                        End If

                    Next
                    ' With no saved rows the filter is empty, and every property is listed as
                    ' available.
                    If strwhere = "" Then
                        dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as ""Other File Properties"" from properties ORDER BY PROPERTYNAME")
                    Else
                        dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as ""Other File Properties"" from properties where " & strwhere & " ORDER BY PROPERTYNAME")
                    End If
                    ' OrderID is added as Double so the available table has the same three columns
                    ' as the DefCol tables. It starts empty on every row.
                    dsAvailProp.Tables(0).Columns.Add("OrderID", Type.GetType("System.Double"))
                    gdAvailProp.DataSource = dsAvailProp.Tables(0)
                    gvAvailProp.Columns(0).Visible = False
                    gvAvailProp.Columns(1).Width = 500

                    dsDefProp.Tables.Clear()
                    ' The check follows the Clear just above, so it is always true, and a fresh
                    ' empty DefCol table is created every time.
                    If dsDefProp.Tables.Count = 0 Then
                        Dim dtbTemp As New DataTable
                        dtbTemp = New DataTable
                        dtbTemp.TableName = "DefCol"
                        dtbTemp.Columns.Add("propertyid")
                        dtbTemp.Columns.Add("File Attributes")
                        dtbTemp.Columns.Add("OrderID", Type.GetType("System.Double"))
                        dsDefProp.Tables.Add(dtbTemp)
                    End If

                    dsAssgProp.Tables.Clear()
                    If dsAssgProp.Tables.Count = 0 Then
                        Dim dtbTemp As New DataTable
                        dtbTemp.TableName = "DefCol"
                        dtbTemp.Columns.Add("propertyid")
                        dtbTemp.Columns.Add("File Attributes")
                        dtbTemp.Columns.Add("OrderID", Type.GetType("System.Double"))
                        dsAssgProp.Tables.Add(dtbTemp)
                    End If

                    ' gvAssgProp has columns only if a table was bound to it earlier. The guard
                    ' prevents an index error on the first switch, and it hides the id and OrderID
                    ' columns of the previous binding.
                    If gvAssgProp.Columns.Count > 0 Then
                        gvAssgProp.Columns(0).Visible = False
                        gvAssgProp.Columns(2).Visible = False
                    End If

                    ' This counts the saved rows for this folder and user whose property id does
                    ' not begin with "TH", using Firebird's substring syntax. Saved rows whose ids
                    ' all start with "TH" therefore lead to the built-in list instead.
                    If objDB.cmdExecuteScalar("select  count(foldersetting.FOLDERID) from foldersetting where  foldersetting.folderid ='" & Replace(StrParentId, "'", "''") & "' and foldersetting.USERID ='" & strUserId.Trim.Replace("'", "''") & "' and  (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <>'TH'", False) > 0 Then
                        AddDefCol()
                        ' This fills the empty DefCol table in dsAssgProp with every saved row,
                        ' including any "TH" ones; the "TH" test applies only to the count. The
                        ' "File Attributes" alias matches the table's second column, so the names
                        ' land there rather than in a new column.
                        objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as ""File Attributes"",Foldersetting.OrderId from  foldersetting inner join properties on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid ='" & Replace(StrParentId, "'", "''") & "'and USERID ='" & strUserId.Trim.Replace("'", "''") & "' ORDER BY FOLDERSETTING.ORDERID", dsAssgProp, "DefCol")

                        ' Sorting the view on OrderID (column 2) and copying it with ToTable gives
                        ' rows in saved order. Example: OrderIDs 3, 1, 2 become 1, 2, 3. The
                        ' unsorted table is then replaced with this copy and the copy is bound.
                        dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                        Dim dtbTemp As New DataTable
                        dtbTemp = dsAssgProp.Tables(0).DefaultView.ToTable
                        dsAssgProp.Tables.Clear()
                        dsAssgProp.Tables.Add(dtbTemp)
                        gdAssgProp.DataSource = dsAssgProp.Tables(0)

                        ' Sets the available view's sort to its OrderID column, which was added
                        ' empty above. blnCCSet True records that saved settings were found.
                        dsAvailProp.Tables(0).DefaultView.Sort = dsAvailProp.Tables(0).Columns(2).ColumnName
                        blnCCSet = True
                    Else
                        ' No saved settings were found, so the default-column grid gets a fresh
                        ' empty table, and the assigned grid gets the eight built-in attributes.
                        dsDefProp.Tables.Clear()
                        Dim dtbTemp As New DataTable
                        dtbTemp.TableName = "DefCol"
                        dtbTemp.Columns.Add("propertyid")
                        dtbTemp.Columns.Add("File Attributes")
                        dtbTemp.Columns.Add("OrderID", Type.GetType("System.Double"))
                        dsDefProp.Tables.Add(dtbTemp)

                        gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                        gvDefCol.Columns(0).Visible = False
                        gvDefCol.Columns(1).Width = 500
                        gvDefCol.Columns(2).Visible = False

                        For intLoop As Integer = 0 To 8
                            Dim drowDefaultProp As DataRow
                            Select Case intLoop
                                Case Is = 1
                                    drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                    drowDefaultProp(0) = "DC0001"
                                    drowDefaultProp(1) = "Description"
                                    drowDefaultProp(2) = 1
                                    dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                                Case Is = 2
                                    drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                    drowDefaultProp(0) = "DC0002"
                                    drowDefaultProp(1) = "Size"
                                    drowDefaultProp(2) = 2
                                    dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                                Case Is = 3
                                    drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                    drowDefaultProp(0) = "DC0003"
                                    drowDefaultProp(1) = "Version"
                                    drowDefaultProp(2) = 3
                                    dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                                Case Is = 4
                                    drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                    drowDefaultProp(0) = "DC0004"
                                    drowDefaultProp(1) = "Out By"
                                    drowDefaultProp(2) = 4
                                    dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                                Case Is = 5
                                    drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                    drowDefaultProp(0) = "DC0005"
                                    drowDefaultProp(1) = "Pages"
                                    drowDefaultProp(2) = 5
                                    dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                                Case Is = 6
                                    drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                    drowDefaultProp(0) = "DC0006"
                                    drowDefaultProp(1) = "Modified Date"
                                    drowDefaultProp(2) = 6
                                    dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                                Case Is = 7
                                    drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                    drowDefaultProp(0) = "DC0007"
                                    drowDefaultProp(1) = "Created Date"
                                    drowDefaultProp(2) = 7
                                    dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                                Case Is = 8
                                    drowDefaultProp = dsAssgProp.Tables("DefCol").NewRow
                                    drowDefaultProp(0) = "DC0008"
                                    drowDefaultProp(1) = "Accessed Date"
                                    drowDefaultProp(2) = 8
                                    dsAssgProp.Tables("DefCol").Rows.Add(drowDefaultProp)
                            End Select
                        Next

                        gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                        gvAssgProp.Columns(0).Visible = False
                        gvAssgProp.Columns(1).Width = 500
                        gvAssgProp.Columns(2).Visible = False

                        ' blnCCSet False records that the built-in list is shown rather than saved
                        ' settings.
                        blnCCSet = False
                    End If

                    ' Whichever branch ran, the column settings are displayed but cannot be
                    ' changed. The grids and move buttons are disabled and the rows are drawn in
                    ' light grey.
                    gdAssgProp.Enabled = False
                    gdAvailProp.Enabled = False
                    gdDefCol.Enabled = False
                    cmdAddProperty.Enabled = False
                    cmdRemoveProperty.Enabled = False
                    cmdUp.Enabled = False
                    cmdDown.Enabled = False
                    gvAssgProp.Appearance.Row.ForeColor = System.Drawing.Color.LightGray
                    gvAvailProp.Appearance.Row.ForeColor = System.Drawing.Color.LightGray
                    gvDefCol.Appearance.Row.ForeColor = System.Drawing.Color.LightGray
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Sub

End Class
End Namespace
