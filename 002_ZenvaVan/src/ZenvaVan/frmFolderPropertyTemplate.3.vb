' Handles the template buttons and grids on this form for three kinds of template: profile,
' security and audit. New and Edit open frmEditPropertyTemplate as a modal dialog, and when it
' returns OK they reload the template grids with FillTemplate and FillOtherTemplate; audit also
' calls AuditTrailData. Delete asks for confirmation and then runs the DELETETEMPLATE stored
' procedure through objDB. The reply either shows message A221 or reloads the grids. Moving to
' another row in the profile template grid rebuilds the profile list and ticks the profiles linked
' to that template, and moving in the security template grid rebuilds the rights grid. The profile
' grid is bound to dtProfile, so CreateProfileTable has to give it columns before ProfileData can
' fill any rows.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports System.Configuration.Install
Imports System.ServiceProcess
Imports System.DirectoryServices
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain
Namespace ZenvaVan
Partial Public Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Variable"
#End Region
#Region " Delete Profile Template"
    ''' <summary>
    ''' Deletes the profile template in the focused row after a Yes answer. The other two delete
    ''' handlers follow the same steps and differ only in the grid they read and the template kind
    ''' they reload.
    ''' </summary>
    Private Sub cmdDelProfTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelProfTemp.Click
        Try
            If XtraMessageBox.Show(Message("A14") & " Profile Template?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' arrParam and arrValue are not local to this method, so they are replaced with
                ' new lists here to keep parameters left over from an earlier call out of this
                ' one.
                arrParam = New ArrayList
                arrValue = New ArrayList
                Dim arrIparam As New ArrayList
                Dim arrIvalues As New ArrayList
                Dim arrDataType As New ArrayList
                Dim arrDataLen As New ArrayList
                ' The five lists run in parallel, so index 0 in every list describes TEMPLATEID
                ' (Char, length 10) and index 1 describes RECCOUNT. Adding to one list without the
                ' others would shift every later parameter.
                arrParam.Add("TEMPLATEID")
                arrValue.Add(gvProfileTemplate.GetRowCellValue(gvProfileTemplate.FocusedRowHandle, "TEMPLATEID"))
                arrIparam.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrDataLen.Add(10)
                ' RECCOUNT is sent as DBNull and tagged 2 in arrIparam, unlike TEMPLATEID's 1.
                ' arrIvalues is passed in empty and read at index 0 afterwards, so the call is
                ' expected to put a returned value there.
                arrParam.Add("RECCOUNT")
                arrValue.Add(DBNull.Value)
                arrIparam.Add(2)
                arrDataType.Add(SqlDbType.Int)
                arrDataLen.Add(2)
                objDB.storeProcedureNonQuery("DELETETEMPLATE", arrParam, arrValue, arrIparam, arrIvalues, arrDataType, arrDataLen)
                ' A returned value of 2 keeps the grids as they are and shows A221. Any other
                ' value reloads both grids before showing the success text. If arrIvalues is still
                ' empty, indexing it throws and the Catch below logs the error.
                If arrIvalues(0) = 2 Then
                    XtraMessageBox.Show(Message("A221"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    FillTemplate()
                    FillOtherTemplate(OtherTemplate.Profile)
                    XtraMessageBox.Show("Profile " & Message("A222"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                arrParam.Clear()
                arrValue.Clear()
            End If
        Catch ex As Exception
            ' Errors are always written to the log, but they are shown on screen only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region " New Security "
    ''' <summary>
    ''' Passing False and Nothing opens the shared editor in create mode for a security template.
    ''' The grids reload only when the dialog returns OK.
    ''' </summary>
    Private Sub cmdNewSecTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewSecTemp.Click
        Try
            Dim frmEditTemp As New frmEditPropertyTemplate("SECURITYTEMPLATE", False, Nothing)
            If frmEditTemp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FillTemplate()
                FillOtherTemplate(OtherTemplate.Security)
            End If
            ' ShowDialog does not dispose the form it shows, so the dialog is disposed here once
            ' its result has been read.
            frmEditTemp.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region " Edit Security "
    ''' <summary>
    ''' The handler does nothing unless at least one row is selected. It reads the template from the
    ''' focused row, not from the selection.
    ''' </summary>
    Private Sub cmdEditSecTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditSecTemp.Click
        Try
            If gvSecurityTemplate.SelectedRowsCount > 0 Then
                ' CanEdit receives the focused row's TEMPLOCK and OWNERID values, and the editor
                ' opens only when it returns True.
                If CanEdit(gvSecurityTemplate.GetRowCellValue(gvSecurityTemplate.FocusedRowHandle, gvSecurityTemplate.Columns.Item("TEMPLOCK")), gvSecurityTemplate.GetRowCellValue(gvSecurityTemplate.FocusedRowHandle, gvSecurityTemplate.Columns.Item("OWNERID"))) = True Then
                    ' Passing True and the focused TEMPLATEID opens the editor on that existing
                    ' template instead of a new one.
                    Dim frmEditTemp As New frmEditPropertyTemplate("SECURITYTEMPLATE", True, gvSecurityTemplate.GetRowCellValue(gvSecurityTemplate.FocusedRowHandle, "TEMPLATEID"))
                    If frmEditTemp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        FillTemplate()
                        FillOtherTemplate(OtherTemplate.Security)
                    End If
                    frmEditTemp.Dispose()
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
#Region " Delete Security "
    ''' <summary>
    ''' Deletes the focused security template with the same DELETETEMPLATE call and parallel lists
    ''' as the profile delete. On success it reloads the security grid.
    ''' </summary>
    Private Sub cmdDelSecTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelSecTemp.Click
        Try
            If XtraMessageBox.Show(Message("A14") & " Security Template?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                Dim arrIparam As New ArrayList
                Dim arrIvalues As New ArrayList
                Dim arrDataType As New ArrayList
                Dim arrDataLen As New ArrayList
                arrParam.Add("TEMPLATEID")
                arrValue.Add(gvSecurityTemplate.GetRowCellValue(gvSecurityTemplate.FocusedRowHandle, "TEMPLATEID"))
                arrIparam.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrDataLen.Add(10)
                arrParam.Add("RECCOUNT")
                arrValue.Add(DBNull.Value)
                arrIparam.Add(2)
                arrDataType.Add(SqlDbType.Int)
                arrDataLen.Add(2)
                objDB.storeProcedureNonQuery("DELETETEMPLATE", arrParam, arrValue, arrIparam, arrIvalues, arrDataType, arrDataLen)
                ' As with profiles, a returned value of 2 leaves the grids unchanged and shows
                ' A221.
                If arrIvalues(0) = 2 Then
                    XtraMessageBox.Show(Message("A221"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    FillTemplate()
                    FillOtherTemplate(OtherTemplate.Security)
                    XtraMessageBox.Show("Security " & Message("A222"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                arrParam.Clear()
                arrValue.Clear()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region " New Audit Template "
    ''' <summary>
    ''' Creates an audit template. After OK it reloads the audit grid and also calls
    ''' AuditTrailData(True), which the profile and security paths do not do.
    ''' </summary>
    Private Sub cmdNewAuditTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewAuditTemp.Click
        Try
            Dim frmEditTemp As New frmEditPropertyTemplate("AUDITTEMPLATE", False, Nothing)
            If frmEditTemp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FillTemplate()
                FillOtherTemplate(OtherTemplate.Audit)
                AuditTrailData(True)
            End If
            frmEditTemp.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region " Edit Audit template "
    ''' <summary>
    ''' Checks selection and CanEdit the same way as the security edit, then opens the editor on the
    ''' focused audit template.
    ''' </summary>
    Private Sub cmdEditAuditTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditAuditTemp.Click
        Try
            If gvAuditTemplate.SelectedRowsCount > 0 Then
                If CanEdit(gvAuditTemplate.GetRowCellValue(gvAuditTemplate.FocusedRowHandle, gvAuditTemplate.Columns.Item("TEMPLOCK")), gvAuditTemplate.GetRowCellValue(gvAuditTemplate.FocusedRowHandle, gvAuditTemplate.Columns.Item("OWNERID"))) = True Then
                    Dim frmEditTemp As New frmEditPropertyTemplate("AUDITTEMPLATE", True, gvAuditTemplate.GetRowCellValue(gvAuditTemplate.FocusedRowHandle, "TEMPLATEID"))
                    If frmEditTemp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        FillTemplate()
                        FillOtherTemplate(OtherTemplate.Audit)
                        ' AuditTrailData is called again after editing so the audit details follow
                        ' the changed template.
                        AuditTrailData(True)
                    End If
                    frmEditTemp.Dispose()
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
#Region " Delete audit "
    ''' <summary>
    ''' Deletes the focused audit template. On success it reloads only the template grids and does
    ''' not call AuditTrailData.
    ''' </summary>
    Private Sub cmdDelAuditTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelAuditTemp.Click
        Try
            If XtraMessageBox.Show(Message("A14") & " Audit Template?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                arrParam = New ArrayList
                arrValue = New ArrayList
                Dim arrIparam As New ArrayList
                Dim arrIvalues As New ArrayList
                Dim arrDataType As New ArrayList
                Dim arrDataLen As New ArrayList
                arrParam.Add("TEMPLATEID")
                arrValue.Add(gvAuditTemplate.GetRowCellValue(gvAuditTemplate.FocusedRowHandle, "TEMPLATEID"))
                arrIparam.Add(1)
                arrDataType.Add(SqlDbType.Char)
                arrDataLen.Add(10)
                arrParam.Add("RECCOUNT")
                arrValue.Add(DBNull.Value)
                arrIparam.Add(2)
                arrDataType.Add(SqlDbType.Int)
                arrDataLen.Add(2)
                objDB.storeProcedureNonQuery("DELETETEMPLATE", arrParam, arrValue, arrIparam, arrIvalues, arrDataType, arrDataLen)
                ' A returned value of 2 shows A221 and leaves the grids as they are.
                If arrIvalues(0) = 2 Then
                    XtraMessageBox.Show(Message("A221"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    FillTemplate()
                    FillOtherTemplate(OtherTemplate.Audit)
                    XtraMessageBox.Show("Audit " & Message("A222"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                arrParam.Clear()
                arrValue.Clear()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region " Profile - Get Data "
    ''' <summary>
    ''' Passing True makes ProfileData set the profile ticks from the template that now has focus.
    ''' </summary>
    Private Sub gvProfileTemplate_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvProfileTemplate.FocusedRowChanged
        Try
            ProfileData(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region " Profile-fill data"
    ''' <summary>
    ''' Rebuilds dtProfile from the profile table. When blnProfileTemplet is True, it then sets the
    ''' Add and Default ticks from the focused profile template's rows in profiletemplate. Column 0
    ''' is "Add" and column 4 is "Default", as created in CreateProfileTable.
    ''' </summary>
    Private Sub ProfileData(Optional ByVal blnProfileTemplet As Boolean = False)
        Try
            Dim dtr As DataRow
            Dim dt As DataTable
            Dim i, j, k, l As Integer
            Try
                ' Clearing the rows first stops repeated focus changes from adding the same
                ' profiles again.
                dtProfile.Rows.Clear()
                dt = objDB.cmdDataTable("Select profileid,profilename,profiledesc from profile")
                For i = 0 To dt.Rows.Count - 1
                    dtr = dtProfile.NewRow
                    ' If CreateProfileTable has not yet added columns, the method leaves before
                    ' filling any rows, and the Finally block still runs.
                    If dtProfile.Columns.Count = 0 Then Exit Sub
                    ' Without a template, only the GENERAL profile starts with both Add and
                    ' Default ticked. All other profiles start with both cleared.
                    If dt.Rows(i).Item("PROFILENAME") = "GENERAL" Then
                        dtr.Item(0) = 1
                        dtr.Item(4) = 1
                    Else
                        dtr.Item(0) = 0
                        dtr.Item(4) = 0
                    End If

                    dtr.Item(1) = dt.Rows(i).Item("PROFILEID")
                    dtr.Item(2) = dt.Rows(i).Item("PROFILENAME")
                    dtr.Item(3) = dt.Rows(i).Item("PROFILEDESC")
                    dtProfile.Rows.Add(dtr)
                Next
                dt.Dispose()
                ' All ticks are cleared first, including the GENERAL defaults set above. After
                ' that, only profiles linked to the template end up ticked.
                If blnProfileTemplet = True Then
                    For l = 0 To gvProfile.RowCount - 1
                        gvProfile.SetRowCellValue(l, gvProfile.Columns(0), "0")
                        gvProfile.SetRowCellValue(l, gvProfile.Columns(4), "0")

                    Next
                    ' Single quotes in the template id are doubled so the id stays inside the SQL
                    ' string literal.
                    dt = objDB.cmdDataTable("select * from profiletemplate where PROFTEMPID ='" & Convert.ToString(gvProfileTemplate.GetRowCellValue(gvProfileTemplate.FocusedRowHandle, "TEMPLATEID")).Replace("'", "''") & "'")
                    ' Each linked profile is matched against every grid row by ProfileID. For
                    ' example, if the template lists P1 with DEFAULTPROFILE True and P2 with it
                    ' False, the P1 row gets Add "1" and Default "1", the P2 row gets Add "1" and
                    ' Default "0", and every other row stays "0".
                    For i = 0 To dt.Rows.Count - 1

                        For j = 0 To gvProfile.RowCount - 1

                            If gvProfile.GetRowCellValue(j, gvProfile.Columns.Item("ProfileID")) = dt.Rows(i).Item("PROFILEID") Then
                                ' The values written are the strings "1" and "0" because the check
                                ' editors on these columns use those strings as their checked and
                                ' unchecked values.
                                gvProfile.SetRowCellValue(j, gvProfile.Columns(0), "1")
                                If dt.Rows(i).Item("DEFAULTPROFILE") = True Then
                                    gvProfile.SetRowCellValue(j, gvProfile.Columns(4), "1")
                                Else
                                    gvProfile.SetRowCellValue(j, gvProfile.Columns(4), "0")
                                End If
                            End If


                        Next
                    Next
                    dt.Dispose()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        Finally
            ' Runs on every exit, including the early Exit Sub and any caught error, so objDB's
            ' command is disposed after each reload.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub
#End Region
#Region " Profile Create Table "
    ''' <summary>
    ''' Sets up the profile grid: it binds gdProfile to dtProfile, puts check editors on Add and
    ''' Default, and sets captions, widths and edit rights.
    ''' </summary>
    Private Sub CreateProfileTable()
        Try
            ' Columns are added only while the table has none. DataColumnCollection rejects a
            ' second column with the same name, so this guard lets the method run more than once.
            If dtProfile.Columns.Count = 0 Then
                Dim dcProfile(5) As DataColumn
                dcProfile(0) = New DataColumn("Add", System.Type.GetType("System.String"))
                dcProfile(1) = New DataColumn("ProfileID", System.Type.GetType("System.String"))
                dcProfile(2) = New DataColumn("Profile Name", System.Type.GetType("System.String"))
                dcProfile(3) = New DataColumn("Description", System.Type.GetType("System.String"))
                dcProfile(4) = New DataColumn("Default", System.Type.GetType("System.String"))
                dtProfile.Columns.AddRange(dcProfile)
            End If
            ' Binding gdProfile to dtProfile makes each grid row handle refer to a dtProfile row,
            ' which ProfileData relies on when it sets cells by row index.
            gdProfile.DataSource = dtProfile
            rpiChkReq = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiChkReq.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            ' The check editor maps "1" to checked, "0" to unchecked and DBNull to the grayed
            ' state, matching the strings ProfileData writes.
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns.Item("Add").ColumnEdit = rpiChkReq


            ' Default is placed at visible position 4, and ProfileID is hidden below with index -1
            ' while staying available for matching in ProfileData.
            gvProfile.Columns.Item("Default").VisibleIndex = 4
            rpiDefault = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiDefault.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiDefault.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Standard
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns.Item("Default").ColumnEdit = rpiDefault
            gvProfile.Columns.Item("ProfileID").VisibleIndex = -1
            gvProfile.Columns.Item("Profile Name").Caption = "Profile"
            gvProfile.Columns.Item("Description").Caption = "Description"

            gvProfile.Columns.Item("Add").Width = 40
            gvProfile.Columns.Item("Profile Name").Width = 100
            gvProfile.Columns.Item("Description").Width = 200
            gvProfile.Columns.Item("Default").Width = 55

            ' Only the Add and Default check columns are editable. Profile Name and Description
            ' are read-only, and Profile Name cannot take focus.
            gvProfile.Columns.Item("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns.Item("Default").OptionsColumn.AllowEdit = True
            gvProfile.Columns.Item("Add").OptionsColumn.AllowEdit = True
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
            ' With no sort order on the check columns, rows keep the order in which ProfileData
            ' added them.
            gvProfile.Columns.Item("Add").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.Columns.Item("Default").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.OptionsCustomization.AllowGroup = False
            gvProfile.OptionsView.ShowFilterPanel = False
            gvProfile.OptionsView.ShowGroupPanel = False
            gvProfile.OptionsMenu.EnableColumnMenu = False
            gvProfile.OptionsMenu.EnableFooterMenu = False

            gvProfile.Columns.Item("Profile Name").OptionsColumn.AllowFocus = False
            gvProfile.Columns.Item("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns.Item("Profile Name").OptionsColumn.AllowMove = False
            gvProfile.Columns.Item("Description").OptionsColumn.AllowEdit = False

            gvProfile.Columns.Item("Add").OptionsColumn.AllowMove = False
            gvProfile.Columns.Item("Default").OptionsColumn.AllowMove = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region " Security - Get Data"
    ''' <summary>
    ''' Every focus change in the security template grid rebuilds the rights grid through
    ''' FillUserGropup.
    ''' </summary>
    Private Sub gvSecurityTemplate_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvSecurityTemplate.FocusedRowChanged
        Try
            FillUserGropup()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region " Security-fill data"
    ''' <summary>
    ''' Rebuilds the security table first and then fills it with FillGridRight(False). The order
    ''' matters because the grid fill needs the table in place.
    ''' </summary>
    Private Sub FillUserGropup()
        Try
            CreateTableSecurity()
            FillGridRight(False)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Sub
#End Region

End Class
End Namespace
