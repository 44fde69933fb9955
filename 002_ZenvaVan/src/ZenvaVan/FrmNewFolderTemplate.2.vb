' Drives the folder-template form's property grid, profile picker and security-rights grid.
' gvProperty's CustomRowCellEdit picks the editor for each DEFAULTVALUE cell from the row's data
' type: a date editor, a spin editor, a lookup over propertyvalue rows cached per property name in
' dslkp, or a combo box of static values. The lookup's ProcessNewValue and KeyUp handlers let the
' user type values that are not in the list and clear a value with Delete. FillProfileLookup fills
' lkupProfile from gvProfile, and choosing a profile reloads dsProp through SetProfile. The Add,
' Edit and Remove buttons change dtRight through FrmSecurity dialogs, and in Edit mode, when
' blnFillTemplate is off, they set the ApplyChange flag on the focused trvFolder node.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors

Imports DevExpress.XtraEditors.Controls
Imports System.Windows.Forms
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs for each cell the grid asks about, but only DEFAULTVALUE cells get a custom editor.
    ''' Column index 4 is uppercased and compared with DATE, NUMERIC and TEXT, then compared
    ''' unchanged with "Static", so that last test needs exact case. Any other data type keeps the
    ''' grid's default editor.
    ''' </summary>
    Private Sub gvProperty_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProperty.CustomRowCellEdit

        Try

                If e.Column.FieldName = "DEFAULTVALUE" Then


                    Dim propertyName As String
                    ' Column index 1 holds the property name, which keys the dslkp cache and is
                    ' embedded in the value queries below.
                    propertyName = gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns(1))

                    If (gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns(4))).ToString.ToUpper = "DATE" Then

                        ' A new date editor with the short-date mask is created on every call; the
                        ' row handle and blnhandle are stored in form-level fields.
                        dte = New RepositoryItemDateEdit
                        dte.EditMask = "d"
                        inthandle = e.RowHandle
                        blnhandle = True
                        e.RepositoryItem = dte

                    ElseIf (gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns(4))).ToString.ToUpper = "NUMERIC" Then

                        Dim array(1) As String
                        Dim Spinedit As New RepositoryItemSpinEdit

                        ' Numeric properties get a fresh spin editor with default settings.
                        Dim rpiSpin As New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
                        e.RepositoryItem = rpiSpin

                    ElseIf (gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns(4))).ToString.ToUpper = "TEXT" Then

                        Dim drF As DataRow



                        rpilookupedit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit


                        ' dslkp holds one table per property name, so the database is queried only
                        ' the first time a TEXT property needs an editor. Later calls reuse that
                        ' table, including any values ProcessNewValue has appended to it.
                        If Not dslkp.Tables.Contains(propertyName) Then
                            ' propertyvalue is selected twice so one copy can serve as the value
                            ' member and the other as the display member. Single quotes in the
                            ' name are doubled to keep it inside the literal, and rows are ordered
                            ' case-insensitively.
                            Dim sqlString As String = "select  pid,propertyvalue,propertyvalue from propertyvalue where propertyid= (select propertyid from properties where propertyname='" & Replace(propertyName, "'", "''") & "') order by upper(propertyvalue)"
                            objDB.cmdDataset(sqlString, dslkp, propertyName)

                            ' A blank row with pid 0 goes in at position 0 so the list opens with
                            ' an empty choice; because it sits inside the cache check, each table
                            ' gets it once.
                            drF = dslkp.Tables(propertyName).NewRow
                            drF("pid") = 0
                            drF(1) = ""
                            drF(2) = ""
                            dslkp.Tables(propertyName).Rows.InsertAt(drF, 0)

                        End If


                        rpilookupedit.Properties.DataSource = dslkp.Tables(propertyName)


                        ' Lookup columns are added in table order 1, 2, 0, and the captions below
                        ' are set by lookup index, so "PID" lands on table column 1 and "Property
                        ' Value1" on table column 0.
                        rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(propertyName).Columns(1).ToString))
                        rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(propertyName).Columns(2).ToString))
                        rpilookupedit.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(propertyName).Columns(0).ToString))

                        rpilookupedit.Properties.Columns(0).Caption = "PID"
                        rpilookupedit.Properties.Columns(1).Caption = "Property Value"
                        rpilookupedit.Properties.Columns(2).Caption = "Property Value1"

                        ' Table columns 0 and 1 are hidden by name, leaving the column bound to
                        ' table column 2 as the only visible one.
                        rpilookupedit.Properties.Columns(dslkp.Tables(propertyName).Columns(0).ToString).Visible = False
                        rpilookupedit.Properties.Columns(dslkp.Tables(propertyName).Columns(1).ToString).Visible = False

                        ' Display and value both come from copies of propertyvalue, so the cell
                        ' stores the text itself rather than pid.
                        rpilookupedit.Properties.DisplayMember = dslkp.Tables(propertyName).Columns(2).ToString
                        rpilookupedit.Properties.ValueMember = dslkp.Tables(propertyName).Columns(1).ToString

                        ' Standard style lets the user type text that is not in the list, and that
                        ' text is then passed to rpilookupedit_ProcessNewValue.
                        rpilookupedit.Properties.TextEditStyle = TextEditStyles.Standard

                        rpilookupedit.Properties.ImmediatePopup = False

                        rpilookupedit.Properties.AutoHeight = False

                        rpilookupedit.CaseSensitiveSearch = False
                        rpilookupedit.DropDownRows = 7


                        rpilookupedit.HotTrackItems = True

                        rpilookupedit.Properties.NullText = ""

                        rpilookupedit.Properties.ReadOnly = False


                        rpilookupedit.Properties.ShowFooter = False


                        rpilookupedit.ShowHeader = False

                        rpilookupedit.SortColumnIndex = 3

                        ' A new repository item is built on every call, so each instance gets its
                        ' own pair of handlers.
                        AddHandler rpilookupedit.Properties.ProcessNewValue, AddressOf rpilookupedit_ProcessNewValue
                        AddHandler rpilookupedit.KeyUp, AddressOf rpilookupedit_KeyUp


                        e.RepositoryItem = rpilookupedit

                    ElseIf gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns(4)) = "Static" Then

                        ' Static values are not cached: the combo box and its query are rebuilt
                        ' each time the cell needs an editor.
                        rpiCmbs = New Repository.RepositoryItemComboBox

                        With rpiCmbs

                            .HotTrackItems = True
                            .ImmediatePopup = True
                            .AutoComplete = True
                            .Sorted = True
                            ' HideTextEditor lets the user only pick listed items; nothing can be
                            ' typed.
                            .TextEditStyle = TextEditStyles.HideTextEditor
                            .NullText = ""

                        End With

                        Dim sql As String = "select pid, propertyvalue from propertyvalue where propertyid = (select propertyid from properties where propertyname = '" & Replace(propertyName, "'", "''") & "')"

                        Dim dt As DataTable
                        dt = objDB.cmdDataTable(sql)
                        Dim i As Integer
                        With dt

                            For i = 0 To dt.Rows.Count - 1
                                ' Only propertyvalue (index 1) is added and pid is dropped; Sorted
                                ' orders the items alphabetically.
                                rpiCmbs.Items.Add(dt.Rows(i)(1))

                            Next
                        End With
                        e.RepositoryItem = rpiCmbs
                        ' The items hold copies of the values, so the table can be disposed once
                        ' the loop ends.
                        dt.Dispose()
                    End If
                End If


        Catch ex As Exception
            ' Every handler here follows this pattern: the exception is logged, and it is shown in
            ' a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Pressing Delete clears the whole value of the open lookup to Nothing instead of deleting
    ''' characters. The cast expects the active editor to be a LookUpEdit, and this handler is
    ''' attached only to lookup items.
    ''' </summary>
    Private Sub rpilookupedit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode = Keys.Delete Then
                Dim edit As DevExpress.XtraEditors.LookUpEdit = gvProperty.ActiveEditor
                edit.EditValue = Nothing
                e.Handled = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles text typed into a TEXT lookup that matches no list entry. An empty string clears the
    ''' value. Otherwise the text is appended to the lookup's data source, which is the cached dslkp
    ''' table, so it is offered again for that property while the form is open; nothing is written
    ''' to the database here.
    ''' </summary>
    Private Sub rpilookupedit_ProcessNewValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs)
        Try

            Dim edit As DevExpress.XtraEditors.LookUpEdit = gvProperty.ActiveEditor
            Dim pid As String
            Dim propertyName As String = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, "PROPERTYNAME")


            If e.DisplayValue = String.Empty Then
                edit.EditValue = Nothing
                e.Handled = True
                Exit Sub
            End If

            Dim dsDataSource As DataTable
            dsDataSource = edit.Properties.DataSource

            ' pid becomes 1 only when the table has no rows and 11111 otherwise. A table filled by
            ' the TEXT branch always holds at least the blank row, so for example a list with the
            ' blank row plus two values (Count 3) gives "11111".
            If dsDataSource.Rows.Count = 0 Then
                pid = 1
            Else
                pid = 11111

            End If

            Dim row As DataRow

            row = dsDataSource.NewRow
            row(1) = e.DisplayValue
            row(2) = e.DisplayValue
            row("PID") = pid
            dsDataSource.Rows.Add(row)
            ' AcceptChanges marks the new row as unchanged, so the lookup table carries no pending
            ' additions.
            dsDataSource.AcceptChanges()
            ' Writing the text into both the focused grid cell and the open editor keeps them in
            ' step; e.Handled tells the editor that the new value has been accepted.
            gvProperty.SetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.FocusedColumn, e.DisplayValue)


            edit.EditValue = e.DisplayValue

            e.Handled = True


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Empty values are ignored. For any other value the matching row is found by key, and if none
    ''' matches the method returns. Column 0 (ProfileID) goes into lkupProfile.Tag, which SetProfile
    ''' reads to reload the profile's properties.
    ''' </summary>
    Private Sub lkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.EditValueChanged
        Try

            If lkupProfile.EditValue <> "" Then

                Dim aRow As System.Data.DataRowView = lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue)
                If aRow Is Nothing Then Exit Sub
                lkupProfile.Tag = aRow.Item(0).ToString
                SetProfile()
                ' While blnFillTemplate is set, no ApplyChange flag is set; the same check appears
                ' in each handler that changes rights.
                If strFormMode = "Edit" And Not blnFillTemplate Then
                    If Not trvFolder.FocusedNode Is Nothing Then trvFolder.FocusedNode.Item("ApplyChange") = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SetProfile()
        Try

            ' Each call replaces dsProp with a new DataSet. The query joins PROPERTIES,
            ' PROFILEPROPERTIES and PROFILE and aliases the default value as PROPERTYVALUE into
            ' table "Prop" for the profile id in Tag.
            dsProp = New DataSet
            Dim sqlstr As String = "select P.PROPERTYID,P.PROPERTYNAME,S.REQUIREDFIELD,S.DEFAULTVALUE PROPERTYVALUE,P.DATATYPE  FROM PROPERTIES P, PROFILEPROPERTIES S, PROFILE  PF WHERE P.PROPERTYID=S.PROPERTYID  AND PF.PROFILEID=S.PROFILEID  AND PF.PROFILEID ='" & Replace(CStr(lkupProfile.Tag), "'", "''") & "'"
            objDB.cmdDataset(sqlstr, dsProp, "Prop")


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally


        End Try

    End Sub

    ''' <summary>
    ''' Builds dtProperty from gvProfile. Its columns are created on the first call only, and later
    ''' calls just clear its rows. If the focused folder node has an empty FilePath, only rows with
    ''' Add "1" are listed and the row with Default "1" becomes the default. Otherwise every row is
    ''' listed and the first gvProfile row is the default. Example: Add flags 1,0,1 with Default on
    ''' the third row list two profiles and select the third.
    ''' </summary>
    Private Sub FillProfileLookup()
        Try
            Dim sDefault As String
            Dim sDefaultID As String
            If dtProperty.Columns.Count = 0 Then
                dtProperty.TableName = "ProfileProperty"
                dtProperty.Columns.Add("ProfileID")
                dtProperty.Columns.Add("ProfileName")
            Else
                dtProperty.Rows.Clear()
            End If
            Dim dr As DataRow
            For Cnt As Integer = 0 To gvProfile.RowCount - 1

                ' The test depends only on the focused node, so every row of one call takes the
                ' same branch.
                If Not trvFolder.FocusedNode Is Nothing AndAlso trvFolder.FocusedNode("FilePath") = "" Then

                    If gvProfile.GetRowCellValue(Cnt, "Add") = "1" Then
                        dr = dtProperty.NewRow
                        dr.Item(0) = gvProfile.GetRowCellValue(Cnt, "ProfileID")
                        dr.Item(1) = gvProfile.GetRowCellValue(Cnt, "ProfileName")
                        dtProperty.Rows.Add(dr)
                        If gvProfile.GetRowCellValue(Cnt, "Default") = "1" Then
                            sDefault = gvProfile.GetRowCellValue(Cnt, "ProfileName")
                            sDefaultID = gvProfile.GetRowCellValue(Cnt, "ProfileID")
                        End If
                    End If
                Else
                    dr = dtProperty.NewRow
                    dr.Item(0) = gvProfile.GetRowCellValue(Cnt, "ProfileID")
                    dr.Item(1) = gvProfile.GetRowCellValue(Cnt, "ProfileName")
                    dtProperty.Rows.Add(dr)
                    sDefault = gvProfile.GetRowCellValue(0, "ProfileName")
                    sDefaultID = gvProfile.GetRowCellValue(0, "ProfileID")

                End If
            Next
            lkupProfile.Properties.Columns.Clear()
            lkupProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtProperty.Columns("ProfileID").ToString))
            lkupProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtProperty.Columns("ProfileName").ToString))
            lkupProfile.Properties.DataSource = dtProperty
            lkupProfile.Properties.DisplayMember = dtProperty.Columns("ProfileName").ToString
            lkupProfile.Properties.ValueMember = dtProperty.Columns("ProfileID").ToString
            lkupProfile.Properties.Columns(0).Caption = "ID"
            lkupProfile.Properties.Columns(1).Caption = "Profile"
            lkupProfile.Properties.Columns(dtProperty.Columns(0).ToString).Visible = False
            lkupProfile.Properties.GetDataSourceRowByDisplayValue(lkupProfile.EditValue)
            ' Setting EditValue raises lkupProfile_EditValueChanged, which runs SetProfile for the
            ' default profile.
            lkupProfile.EditValue = sDefaultID
            ' The default profile id is also handed to ProfileProperties1 along with dtProfile.
            ProfileProperties1.assigndataset(dtProfile, Nothing, False, sDefaultID)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Edits the first selected rights row. Pending changes are accepted first so that a cancelled
    ''' dialog rolls back only the dialog's own edits. The row is found by its GUID and passed to
    ''' FrmSecurity in "E" mode; drRight(0) expects at least one match.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdEdit.Click
        Dim frmSec As FrmSecurity
        Dim drRight() As DataRow

        Try

            If gvRight.GetSelectedRows.Count > 0 Then
                dtRight.AcceptChanges()
                gvRight.RefreshData()

                drRight = dtRight.Select("GUID = '" & gvRight.GetRowCellValue(gvRight.GetSelectedRows(0), "GUID") & "'")

                frmSec = New FrmSecurity(Security.Newcabinet, dtRight, "E", drRight(0), True)
                If frmSec.ShowDialog() = DialogResult.OK Then
                    gdRight.DataSource = dsFileright.Tables(0)
                    dtRight.DefaultView.Sort = "GUID,User"

                    If strFormMode = "Edit" And Not blnFillTemplate Then
                        If Not trvFolder.FocusedNode Is Nothing Then trvFolder.FocusedNode.Item("ApplyChange") = True
                    End If

                Else
                    ' RejectChanges restores dtRight to the state saved by the AcceptChanges call
                    ' above.
                    dtRight.RejectChanges()
                End If
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)

            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The Nothing check covers an exception thrown before the dialog is created.
            If frmSec IsNot Nothing Then frmSec.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every selected rights row, then accepts the changes so the rows are removed from
    ''' dtRight instead of being left in the deleted state.
    ''' </summary>
    Private Sub cmdRemove_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemove.Click



        Try

            Dim intSelRow As Integer()
            intSelRow = gvRight.GetSelectedRows

            gvRight.DeleteSelectedRows()
            dtRight.AcceptChanges()

            gdRight.Refresh()
            If strFormMode = "Edit" And Not blnFillTemplate Then
                If Not trvFolder.FocusedNode Is Nothing Then trvFolder.FocusedNode.Item("ApplyChange") = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Replaces dsFileright and dtRight with new instances whose columns come from
    ''' MakeSecurityTable. If the old table already had columns, it is cleared and detached from the
    ''' old dataset first.
    ''' </summary>
    Private Sub CreateTableSecurity()

        Try

            If dtRight.Columns.Count > 0 Then
                dtRight.Clear()
                dsFileright.Tables.Remove(dtRight)
            End If

            dsFileright = New DataSet
            dtRight = New DataTable("Fileright")
            dtRight = MakeSecurityTable()

            dsFileright.Tables.Add(dtRight)

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        Finally
            dsFileright.Dispose()

        End Try


    End Sub


    ''' <summary>
    ''' Loads the rights of one security template into dtRight. Column 0 gets the user or group id,
    ''' and column 1 gets the name: ids starting with "UR" are looked up in USERMASTER with delFlag
    ''' '1', all others in GROUPMASTER. Columns 2 to 13 each take one character of Urights.
    ''' </summary>
    Private Sub FillGridRight(Optional ByVal strSecTempID As String = Nothing)
        Dim dsR As New DataSet

        Try


            If dsR.Tables.Count > 0 Then dsR.Tables("RightTable").Rows.Clear()
            dtRight.Rows.Clear()


            objDB.cmdDataset("select securitytemplate.userid,'fid' as FID,securitytemplate.Urights from securitytemplate where securityid = '" & Replace(strSecTempID, "'", "''") & "'", dsR, "RightTable")


            Dim UCnt As Integer
            Dim drRight As DataRow

            For UCnt = 0 To dsR.Tables(0).Rows.Count - 1
                drRight = dtRight.NewRow()
                drRight.Item(0) = dsR.Tables("RightTable").Rows(UCnt).Item("USERID")

                If dsR.Tables("RightTable").Rows(UCnt).Item("USERID").ToString.StartsWith("UR") Then
                    drRight.Item(1) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & Replace(dsR.Tables(0).Rows(UCnt).Item("USERID").ToString, "'", "''") & "' and delFlag='1'", False)
                Else
                    drRight.Item(1) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & Replace(dsR.Tables(0).Rows(UCnt).Item("USERID").ToString, "'", "''") & "'", False)
                End If

                Dim i As Integer
                ' Urights must have at least 12 characters; for example "110000000001" puts "1" in
                ' columns 2, 3 and 13 and "0" in the rest. A shorter string makes Substring throw,
                ' which is caught below, and only the rows added before that stay in dtRight.
                For i = 0 To 11
                    drRight.Item(i + 2) = dsR.Tables("RightTable").Rows(UCnt).Item("Urights").ToString.Substring(i, 1)
                Next

                dtRight.Rows.Add(drRight)
            Next
            ' dsFileright's first table is the dtRight that CreateTableSecurity set up, and the
            ' view is sorted by GUID, then User.
            gdRight.DataSource = dsFileright.Tables(0)
            dtRight.DefaultView.Sort = "GUID,User"

            Call SecurityGridSetting(gvRight)

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        Finally
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The new row is built but stays detached from dtRight while FrmSecurity ("A" mode) fills it.
    ''' It is added only on OK, so cancelling leaves dtRight unchanged.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdAdd.Click
        Dim drRight As DataRow
        Dim frmSec As FrmSecurity
        Try

            drRight = dtRight.NewRow
            frmSec = New FrmSecurity(Security.Newcabinet, dtRight, "A", drRight, True)
            If frmSec.ShowDialog() = DialogResult.OK Then
                dtRight.Rows.Add(drRight)
                dtRight.AcceptChanges()
                gvRight.RefreshData()

                gdRight.DataSource = dsFileright.Tables(0)
                dtRight.DefaultView.Sort = "GUID,User"

                If strFormMode = "Edit" And Not blnFillTemplate Then
                    If Not trvFolder.FocusedNode Is Nothing Then trvFolder.FocusedNode.Item("ApplyChange") = True
                End If


            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            frmSec.Dispose()


        End Try
    End Sub
End Class
End Namespace
