' Builds a dash-separated audit flag string from the form's checkboxes, and drives the profile
' property grid for one file. FillcmbProfile loads the profiles linked to the file's folder and
' selects the file's current profile, storing its name in FlProfVar. Fillgdprofile then fills the
' grid: with the file's stored values when the selected profile equals FlProfVar, otherwise with
' the selected profile's default values. CustomRowCellEdit picks a value editor for each row from
' its data type, and grdld ensures that grid load and the first combo change fill the grid only
' once. RqrdFld_Present enables Apply when a required value is blank.
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Namespace DranoLia
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Appends one digit per checkbox, in a fixed order, so a flag's position in the string
    ''' identifies its checkbox. There are 18 flags joined by 17 dashes, 35 characters long. For
    ''' example, with only chkAdd and ChkAudit checked, the result is "1-" followed by sixteen "0-"
    ''' and then "1".
    ''' </summary>
    Private Function getAuditflags() As String
        Try
            Dim strTMP As String
            If chkAdd.Checked = True Then
                strTMP = "1" & "-"
            Else
                strTMP = "0" & "-"
            End If
            If chkChangedOwner.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkCheckedin.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkCheckedout.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkCopy.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkMove.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkMoved2Trash.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkPerDeleted.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkProfile.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkRename.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkRestore.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkRoute.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkScanned.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkSecurity.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkVersion.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkView.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            If chkSubsettings.Checked = True Then
                strTMP = strTMP & "1" & "-"
            Else
                strTMP = strTMP & "0" & "-"
            End If
            ' ChkAudit is the last flag, so it gets no trailing dash; a separator here would break
            ' the fixed 35-character layout.
            If ChkAudit.Checked = True Then
                strTMP = strTMP & "1"
            Else
                strTMP = strTMP & "0"
            End If
            Return strTMP
        Catch ex As Exception
            ' After an exception the function falls out of the Try without a Return, so it yields
            ' Nothing rather than a partial string.
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Only the value column (index 1) gets a custom editor. The property name in column 0 and the
    ''' data type in column 2 choose it: Text gives a lookup, Static a combo, Date a date editor and
    ''' Numeric a spin editor. Any other type keeps the grid's default editor.
    ''' </summary>
    Private Sub gvProfile_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProfile.CustomRowCellEdit
        Try
            If e.Column Is gvProfile.Columns(1) Then
                strPropNm = gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns(0))
                strDType = gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns(2))
                If Equals(strDType, "Text") Then
                    ' A new lookup item is built each time the event fires for a Text row. Only
                    ' the value list behind it is cached.
                    rpilookupedit = New RepositoryItemLookUpEdit

                    ' dslkp caches one table per property name, so the database is queried only
                    ' the first time a property's cell is edited. Later rows with the same name
                    ' reuse that table.
                    If Not dslkp.Tables.Contains(strPropNm) Then
                        ' propertyvalue is selected twice so that one copy can serve as the value
                        ' member and the other as the display member. Doubling single quotes keeps
                        ' a name that contains an apostrophe inside the SQL literal.
                        Dim getlkpval As String = "select  pid,propertyvalue,propertyvalue" & _
                                                  " from propertyvalue" & _
                                                  " where propertyid= (select propertyid" & _
                                                  " from properties" & _
                                                  " where propertyname='" & Replace(strPropNm, "'", "''") & "')" & _
                                                  " order by upper(propertyvalue)"
                        objDb.cmdDataset(getlkpval, dslkp, strPropNm)

                    End If
                    ''hide pid and propertyvalue columns and show only propertyvalue in combobox
                    rpilookupedit.Properties.DataSource = dslkp.Tables(strPropNm)
                    ' Lookup columns are added in the order 1, 2, 0, so Item(0) through Item(2)
                    ' refer to those data columns in that order, not to table positions.
                    rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strPropNm).Columns(1).ToString))
                    rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strPropNm).Columns(2).ToString))
                    rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strPropNm).Columns(0).ToString))
                    rpilookupedit.Properties.Columns.Item(0).Caption = "PID"
                    rpilookupedit.Properties.Columns.Item(1).Caption = "Property Value"
                    rpilookupedit.Properties.Columns.Item(2).Caption = "Property Value1"
                    ' Hiding the first two query columns by name leaves only the third column
                    ' visible in the dropdown list.
                    rpilookupedit.Properties.Columns.Item(dslkp.Tables(strPropNm).Columns(0).ToString).Visible = False
                    rpilookupedit.Properties.Columns.Item(dslkp.Tables(strPropNm).Columns(1).ToString).Visible = False

                    ' Display and value members both hold the property value text, so the cell
                    ' stores the same text the user sees, not the pid.
                    rpilookupedit.Properties.DisplayMember = dslkp.Tables(strPropNm).Columns(2).ToString
                    rpilookupedit.Properties.ValueMember = dslkp.Tables(strPropNm).Columns(1).ToString
                    rpilookupedit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                    rpilookupedit.Properties.ImmediatePopup = False
                    rpilookupedit.Properties.AutoHeight = False
                    rpilookupedit.Properties.CaseSensitiveSearch = False
                    rpilookupedit.Properties.DropDownRows = 7
                    rpilookupedit.Properties.HotTrackItems = True
                    rpilookupedit.Properties.NullText = ""
                    rpilookupedit.Properties.ReadOnly = False
                    rpilookupedit.Properties.ShowFooter = False
                    rpilookupedit.Properties.ShowHeader = False
                    rpilookupedit.Properties.SortColumnIndex = 3

                    ' The handlers are attached to the freshly created item, so each item built
                    ' here carries exactly one subscription of each.
                    AddHandler rpilookupedit.Properties.ProcessNewValue, AddressOf rpilookupedit_ProcessNewValue
                    AddHandler rpilookupedit.Properties.KeyUp, AddressOf rpilookupedit_KeyUp
                    e.RepositoryItem = rpilookupedit
                End If


                ' A Static row gets a combo refilled from the database on every editor request.
                ' HideTextEditor limits input to the listed values.
                If Equals(strDType, "Static") Then

                    rpiCmbs = New RepositoryItemComboBox
                    rpiCmbs.Properties.HotTrackItems = True
                    rpiCmbs.Properties.ImmediatePopup = True
                    rpiCmbs.Properties.AutoComplete = True
                    rpiCmbs.Properties.Sorted = True
                    rpiCmbs.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                    rpiCmbs.Properties.NullText = ""
                    Dim Ssql = "select pid, propertyvalue" & _
                               " from propertyvalue" & _
                               " where propertyid = (select propertyid" & _
                               " from properties" & _
                               " where propertyname = '" & Replace(strPropNm, "'", "''") & "')" & _
                               " order by propertyvalue"
                    ' Only the second column (propertyvalue) becomes a combo item. The pid is read
                    ' but not used.
                    Dim dsr As FbDataReader = objDb.cmdExecuteReader(Ssql)
                    If dsr.HasRows Then
                        While dsr.Read
                            rpiCmbs.Items.Add(dsr.Item(1))
                        End While
                    End If
                    e.RepositoryItem = rpiCmbs
                    dsr.Close()

                End If
                If Equals(strDType, "Date") Then

                    ' A single date editor is created on first use and registered with the grid,
                    ' then shared by every Date row. The "d" mask is the short date pattern.
                    If dte Is Nothing Then
                        dte = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
                        dte.EditMask = "d"

                        gdProfile.RepositoryItems.Add(dte)
                    End If
                    e.RepositoryItem = dte

                End If

                If Equals(strDType, "Numeric") Then
                    ' The Static local keeps one spin editor per form instance across event calls,
                    ' so it is created and registered with the grid only once.
                    Static spn As RepositoryItemSpinEdit
                    If spn Is Nothing Then
                        spn = New RepositoryItemSpinEdit
                        gdProfile.RepositoryItems.Add(spn)
                    End If
                    e.RepositoryItem = spn
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Re-reads the file's current profile name into FlProfVar before comparing it with the
    ''' selection. The subquery uses "=", so it expects the file's fileprofile rows to carry a
    ''' single profileid.
    ''' </summary>
    Private Sub cmbProfile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProfile.SelectedIndexChanged
        Try
            FlProfVar = objDb.cmdExecuteScalar("select profilename" & _
                                               " from profile" & _
                                               " where profileid= (select distinct profileid" & _
                                                                  " from fileprofile" & _
                                                                  " where fileid= '" & Replace(strFileFolderID, "'", "''") & "')", False)

            ' Before the grid has ever loaded, the grid is filled only if the selection is the
            ' file's own profile, and then it is marked loaded. Any other selection returns with
            ' the grid still empty and leaves Apply untouched.
            If Not grdld Then
                If Equals(FlProfVar, cmbProfile.Text) Then
                    dsProp.Clear()
                    Fillgdprofile()
                    grdld = True
                Else
                    Exit Sub
                End If

                Exit Sub
            End If


            ' Once the grid is loaded, every selection change rebuilds it for the new profile.
            ' Apply is enabled and blnProfile is set so that the profile change counts as a
            ' pending edit.
            dsProp.Clear()
            Fillgdprofile()
            ' A handle that matches no row leaves no row focused after the rebind, so no stale
            ' cell editor stays open.
            gvProfile.FocusedRowHandle = -99999
            grdld = True
            gdProfile.Refresh()
            cmbProfile.Focus()
            CmdApply.Enabled = True
            blnProfile = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Lists the profiles attached to the folder that contains the file, found through container to
    ''' folderprofile. It then shows the file's current profile as the combo text.
    ''' </summary>
    Private Sub FillcmbProfile()
        Try
            Dim sSql As String = "select profilename, profileid" & _
                                 " from profile" & _
                                 " where profileid in (select profileid" & _
                                                     " from folderprofile" & _
                                                     " where folderid=(select folderid from container where fileid='" & Replace(strFileFolderID, "'", "''") & "'))"
            Dim dsr As FbDataReader = objDb.cmdExecuteReader(sSql)

            ' The inner Finally closes the reader even if reading the names throws. The outer
            ' Catch then still logs the error.
            Try
                If dsr.HasRows Then
                    While dsr.Read
                        cmbProfile.Properties.Items.Add(dsr.GetString(0))
                    End While
                End If
            Finally
                dsr.Close()
            End Try

            FlProfVar = objDb.cmdExecuteScalar("select profilename" & _
                                                        " from profile" & _
                                                        " where profileid=(select distinct Profileid from fileprofile where fileid='" & Replace(strFileFolderID, "'", "''") & "')", False)
            cmbProfile.Text = FlProfVar
            Dim blnProfNotpresent As Boolean
            ' blnProfNotpresent becomes True when the file's profile is already in the list. The
            ' profile is therefore added only when it is missing, so the current profile is always
            ' selectable and never appears twice.
            For i = 0 To cmbProfile.Properties.Items.Count - 1
                If FlProfVar = cmbProfile.Properties.Items(i).ToString() Then blnProfNotpresent = True
            Next
            If Not blnProfNotpresent Then cmbProfile.Properties.Items.Add(FlProfVar)
            ' Sorting is switched on after all items are added, so the list shows alphabetically
            ' regardless of query order.
            cmbProfile.Properties.Sorted = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Has two modes, chosen by comparing the combo text with FlProfVar. If they match, it builds
    ''' Prop by hand from the file's stored values; if not, it binds dsProp to the selected
    ''' profile's defaults.
    ''' </summary>
    Private Sub Fillgdprofile()
        ''form changes to newer profile
        Dim alTemp As New ArrayList
        Try

            Dim Pr As DataRow
            Dim strQuery As String = ""
            If FlProfVar = cmbProfile.Text Then

                dsProp.Clear()
                strQuery = ""
                ' In both queries, column order is fixed as name, default value, data type,
                ' required flag and property id. The grid layout below addresses columns by these
                ' indexes.
                strQuery = "select pr.propertyname,pp.defaultvalue, pr.datatype, pp.requiredfield,pr.propertyid from properties pr, profileproperties pp where pp.profileid=" & _
                                             "(select distinct profileid from fileprofile where fileid='" & Replace(strFileFolderID, "'", "''") & "') " & _
                                             " and pp.propertyid = pr.propertyid"
            Else


                dsProp.Clear()
                strQuery = ""
                strQuery = "select pr.propertyname,pp.defaultvalue, pr.datatype, pp.requiredfield,pr.propertyid from properties pr, profileproperties pp where pp.profileid=" & _
                                             "(select profileid from profile where profilename='" & Replace(cmbProfile.Text, "'", "''") & "') " & _
                                             " and pp.propertyid = pr.propertyid"

            End If

            If FlProfVar = cmbProfile.Text Then
                ' Prop is cleared and refilled positionally, so it must have five columns in the
                ' same order as the query, with column 1 named PROPERTYVALUE.
                Prop.Rows.Clear()
                Dim dsrProp As FbDataReader = objDb.cmdExecuteReader(strQuery)
                Try
                ' Each stored value is kept as its property id joined directly to its value. The
                ' matching loop below later splits it again.
                Dim strSQL = "select propertyid,propertyvalue from fileprofile where fileid='" & Replace(strFileFolderID, "'", "''") & "'"
                Dim dsr As FbDataReader = objDb.cmdExecuteReader(strSQL)
                Try
                While dsr.Read()

                    ' Concatenation puts the id in front of the value with no separator between
                    ' them.
                    alTemp.Add(dsr(0) & dsr(1))
                End While
                Finally
                    dsr.Close()
                End Try
                If dsrProp.HasRows Then
                    While dsrProp.Read
                        ' The default value (query column 1) is not copied here. Pr(1) only
                        ' receives a stored value, and otherwise it stays empty.
                        Pr = Prop.NewRow
                        Pr(0) = dsrProp(0)
                        Pr(2) = dsrProp(2)
                        Pr(3) = dsrProp(3)
                        Pr(4) = dsrProp(4)
                        For k = 0 To alTemp.Count - 1
                            ' The split assumes every property id is exactly six characters long.
                            ' For example, an entry "ABC123Blue" matches id "ABC123" and yields
                            ' the value "Blue". An entry shorter than six characters makes
                            ' Substring throw, which falls to the Catch.
                            If Pr(4).ToString = alTemp(k).ToString.Substring(0, 6) Then
                                Pr(1) = alTemp(k).ToString.Substring(6)
                                Exit For
                            End If
                        Next
                        Prop.Rows.Add(Pr)
                    End While
                End If
                Finally
                    dsrProp.Close()
                End Try
                gdProfile.DataSource = Prop
                For Each drValue As DataRow In Prop.Rows
                    ' Stored Date values are reformatted through formatdate into short date
                    ' strings for display. Empty values (including DBNull, whose ToString is "")
                    ' are skipped.
                    If drValue("DATATYPE") = "Date" Then
                        If Not (drValue("PROPERTYVALUE").ToString() Is Nothing Or drValue("PROPERTYVALUE").ToString = "") Then
                            drValue("PROPERTYVALUE") = formatdate(drValue("PROPERTYVALUE")).ToShortDateString
                        End If
                    End If
                Next
            Else
                objDb.cmdDataset(strQuery, dsProp, "Prop")
                ' Clearing DataSource first forces the grid to rebind to the newly filled "Prop"
                ' table.
                gdProfile.DataSource = Nothing
                gdProfile.DataSource = dsProp.Tables("Prop")
                For Each drDefault As DataRow In dsProp.Tables("Prop").Rows
                    If drDefault("DATATYPE") = "Date" Then
                        If Not (drDefault("DEFAULTVALUE").ToString() Is Nothing Or drDefault("DEFAULTVALUE").ToString = "") Then
                            drDefault("DEFAULTVALUE") = formatdate(drDefault("DEFAULTVALUE")).ToShortDateString
                        End If
                    End If
                Next
            End If


            ' Columns are configured by index after binding, so they follow the query column
            ' order. The name column is display only.
            With gvProfile
                .Columns(0).Name = "colPropName"
                .Columns(0).Visible = True
                .Columns(0).Caption = "Name"
                .Columns(0).OptionsColumn.ReadOnly = True
                .Columns(0).OptionsColumn.AllowFocus = False
                .Columns(0).OptionsColumn.AllowEdit = False
                .Columns(0).OptionsColumn.AllowMove = False
                .Columns(0).Width = 42


            End With
            'property value handling for the file's own profile and changed profiles
            If FlProfVar = cmbProfile.Text Then
                With gvProfile
                    .Columns(1).FieldName = "PROPERTYVALUE"
                    .Columns(1).Visible = True
                    .Columns(1).Caption = "Value"
                    .Columns(1).Name = "colValue"
                End With
            Else
                With gvProfile
                    .Columns(1).FieldName = "DEFAULTVALUE"
                    .Columns(1).Visible = True
                    .Columns(1).Caption = "Value"
                    .Columns(1).Name = "colValue"
                End With

            End If
            gvProfile.Columns(1).OptionsColumn.AllowMove = False
            gvProfile.Columns(1).Width = 85

            gvProfile.Columns(2).Visible = False
            gvProfile.Columns(2).FieldName = "DATATYPE"
            ' RqrdFld_Present reads this column and treats "1" as meaning required.
            gvProfile.Columns(3).FieldName = "REQUIREDFIELD"
            With gvProfile
                .Columns(3).Name = "colRqdFld"
                .Columns(3).Caption = "Required?"
                .Columns(3).Visible = True
                .Columns(3).OptionsColumn.AllowFocus = False
                .Columns(3).OptionsColumn.AllowEdit = False
                .Columns(3).OptionsColumn.AllowMove = False
                .Columns(3).OptionsColumn.ReadOnly = True
                .Columns(3).Width = 30
            End With
            gvProfile.Columns(4).Visible = False
            ' The property id column stays hidden but bound. The stored-value match above relies
            ' on it.
            gvProfile.Columns(4).FieldName = "PROPERTYID"
            gvProfile.Columns(4).OptionsColumn.AllowEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            dsProp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The grid fills on load only for IDs starting with "FL", and only once, guarded by grdld. An
    ''' ID shorter than two characters makes Substring throw, which is caught and logged.
    ''' </summary>
    Private Sub gdProfile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdProfile.Load
        Try
            If strFileFolderID.Substring(0, 2) = "FL" Then
                If Not grdld Then
                    Fillgdprofile()
                    grdld = True
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Scans the grid rows in order. At the first row whose required flag is "1" and whose value is
    ''' blank, it enables Apply, sets blnProfile and stops. If no such row exists, neither is
    ''' changed.
    ''' </summary>
    Private Sub RqrdFld_Present()
        Try
            Dim ind As Integer = 0
            For ind = 0 To gvProfile.RowCount - 1
                If Convert.ToString(gvProfile.GetRowCellValue(ind, gvProfile.Columns(3))) = "1" Then
                    ' Convert.ToString turns a DBNull cell into "", so the first test already
                    ' catches empty database values.
                    If Trim(Convert.ToString(gvProfile.GetRowCellValue(ind, gvProfile.Columns(1)))) = "" OrElse _
                        Trim(gvProfile.GetRowCellValue(ind, gvProfile.Columns(1))) = Nothing OrElse _
                        Trim(gvProfile.GetRowCellValue(ind, gvProfile.Columns(1))) Is DBNull.Value Then
                        CmdApply.Enabled = True
                        blnProfile = True
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
