' Lists templates in four tabs (folder, profile, security and audit), lets the user create, edit
' and delete folder templates, and lets them create and edit profile templates through dialogs.
' Folder templates are queried from their own table each time the folder tab is filled. The other
' three kinds share one cached TemplateMaster table in dsTemplate and are told apart by the prefix
' of TEMPLATEID, so FillTemplate must run before FillOtherTemplate shows any non-folder tab. Each
' edit or delete first passes through CanEdit, which checks ownership or an application right and
' warns the user when it refuses. Handlers log exceptions with WriteLog and display them only when
' show_error is set.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Events"
    ''' <summary>
    ''' FillTemplate runs before FillOtherTemplate so that dsTemplate already holds TemplateMaster
    ''' by the time any non-folder tab reads it; the form then opens on the folder tab.
    ''' </summary>
    Private Sub frmFolderPropertyTemplate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Me.Text = strDVTitleClient & " - Templates"
            MainModule.LoadApplicationIcon(Me)
            FillTemplate()
            FillOtherTemplate(OtherTemplate.Folder)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each tab button refills its grid first and records the chosen kind in CurSelection only
    ''' afterwards, so if the fill throws and is caught inside FillOtherTemplate, CurSelection is
    ''' still updated.
    ''' </summary>
    Private Sub cmdFolderTemplate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFolderTemplate.Click
        Try
            FillOtherTemplate(OtherTemplate.Folder)
            CurSelection = OtherTemplate.Folder
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdProfileTemplate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdProfileTemplate.Click
        Try
            FillOtherTemplate(OtherTemplate.Profile)
            CurSelection = OtherTemplate.Profile
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdSecurityTemplate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSecurityTemplate.Click
        Try
            FillOtherTemplate(OtherTemplate.Security)
            CurSelection = OtherTemplate.Security
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdAuditTemplate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAuditTemplate.Click
        Try
            FillOtherTemplate(OtherTemplate.Audit)
            CurSelection = OtherTemplate.Audit
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The True flag and empty id open the dialog in create mode; the folder grid is requeried only
    ''' when the dialog returns OK, so cancelling leaves the list untouched.
    ''' </summary>
    Private Sub cmdNewFolderTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNewFolderTemp.Click
        Try
            Dim f As New frmNewFolderTemplate(True, "")
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FillOtherTemplate(OtherTemplate.Folder)
            End If
            f.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdEditFolderTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditFolderTemp.Click
        Try

            ' Selection is checked through SelectedRowsCount, but the values read below come from
            ' the focused row, so the row acted on is the one with focus.
            If gvFolderTemplate.SelectedRowsCount > 0 Then
                ' ALLOWEDIT is passed as text to the String overload of CanEdit, which treats only
                ' the exact value "T" as owner-controlled; any other text falls through to the
                ' SETTEMPLATE right check.
                If CanEdit(gvFolderTemplate.GetRowCellValue(gvFolderTemplate.FocusedRowHandle, gvFolderTemplate.Columns("ALLOWEDIT")).ToString, gvFolderTemplate.GetRowCellValue(gvFolderTemplate.FocusedRowHandle, gvFolderTemplate.Columns("OWNERID")).ToString) Then
                    ' The False flag with the focused TEMPLATEID opens the same dialog used for
                    ' creation, but on an existing template.
                    Dim f As New frmNewFolderTemplate(False, gvFolderTemplate.GetRowCellValue(gvFolderTemplate.FocusedRowHandle, gvFolderTemplate.Columns("TEMPLATEID")))
                    If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        FillOtherTemplate(OtherTemplate.Folder)
                    End If
                    f.Dispose()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdDelFolderTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelFolderTemp.Click
        Try
            ' The AndAlso short-circuits, so CanEdit, and its warning box, runs only when at least
            ' one row is selected.
            If gvFolderTemplate.SelectedRowsCount > 0 AndAlso CanEdit(gvFolderTemplate.GetRowCellValue(gvFolderTemplate.FocusedRowHandle, gvFolderTemplate.Columns("ALLOWEDIT")).ToString, gvFolderTemplate.GetRowCellValue(gvFolderTemplate.FocusedRowHandle, gvFolderTemplate.Columns("OWNERID")).ToString) Then
                ' The default button is Yes, so pressing Enter at the prompt confirms the
                ' deletion.
                If XtraMessageBox.Show(Message("A14") & " Folder Template?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' arrParam and arrValue are parallel lists: the name at each index is matched
                    ' with the value at the same index when the stored procedure is called, so
                    ' they must be added in the same order.
                    arrParam = New ArrayList
                    arrValue = New ArrayList
                    arrParam.Add("TEMPLATEOBJID")
                    arrValue.Add(gvFolderTemplate.GetRowCellValue(gvFolderTemplate.FocusedRowHandle, gvFolderTemplate.Columns("TEMPLATEID")))
                    ' The row is removed from the database first and only then from the grid; if
                    ' the procedure call throws, control jumps to the Catch and the grid row
                    ' stays.
                    objDB.storeProcedureNonQuery("DELETEFOLDERTEMPLATEMASTERREC", arrParam, arrValue)
                    arrParam.Clear()
                    arrValue.Clear()
                    ' The grid row is deleted locally instead of requerying FOLDERTEMPLATEMASTER,
                    ' so the list stays in its current order without a round trip.
                    gvFolderTemplate.DeleteRow(gvFolderTemplate.FocusedRowHandle)
                    XtraMessageBox.Show("Folder " & Message("A222"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A profile save changes the shared TemplateMaster cache, so on OK FillTemplate reloads it
    ''' before FillOtherTemplate rebuilds the profile grid from it; swapping the two calls would
    ''' show the old rows.
    ''' </summary>
    Private Sub cmdNewProfTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNewProfTemp.Click
        Try
            Dim f As New frmEditPropertyTemplate("PROFILETEMPLATE", False, Nothing)
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FillTemplate()
                FillOtherTemplate(OtherTemplate.Profile)
            End If
            f.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdEditProfTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditProfTemp.Click
        Try

            If gvProfileTemplate.SelectedRowsCount > 0 Then
                ' TEMPLOCK is converted with CBool and sent to the Boolean overload of CanEdit,
                ' which maps True to "T" and False to "F" before applying the same rules used for
                ' folder templates.
                If CanEdit(CBool(gvProfileTemplate.GetRowCellValue(gvProfileTemplate.FocusedRowHandle, gvProfileTemplate.Columns("TEMPLOCK"))), CStr(gvProfileTemplate.GetRowCellValue(gvProfileTemplate.FocusedRowHandle, gvProfileTemplate.Columns("OWNERID")))) Then
                    ' The True flag with the focused TEMPLATEID opens the dialog on an existing
                    ' profile template, while the new-template button passes False and Nothing.
                    Dim f As New frmEditPropertyTemplate("PROFILETEMPLATE", True, gvProfileTemplate.GetRowCellValue(gvProfileTemplate.FocusedRowHandle, "TEMPLATEID"))
                    If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        FillTemplate()
                        FillOtherTemplate(OtherTemplate.Profile)
                    End If
                    f.Dispose()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
#Region "UserDefined Controls"


#End Region
#Region "Procedures"
    ''' <summary>
    ''' Adapter for grids whose lock column is Boolean; it delegates to the String overload, and if
    ''' anything throws, the function returns its default of False.
    ''' </summary>
    Private Function CanEdit(ByVal AllowEdit As Boolean, ByVal OWNERID As String) As Boolean
        Try
            If AllowEdit = True Then
                CanEdit = CanEdit("T", OWNERID)
            Else
                CanEdit = CanEdit("F", OWNERID)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function

#Region "SpecialFunctions"
    ''' <summary>
    ''' Example: AllowEdit "T", a non-admin user "u1" and OWNERID "u2" give a warning and False; the
    ''' same call from an admin returns True with no check of the owner.
    ''' </summary>
    Private Function CanEdit(ByVal AllowEdit As String, ByVal OWNERID As String) As Boolean
        Try
            ' Only the owner or an admin may change a template marked "T"; any other value,
            ' including "F" or an empty string, requires the SETTEMPLATE application right
            ' instead.
            If AllowEdit = "T" Then
                If blnIsAdmin = False Then
                    If OWNERID <> strUserId Then
                        XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        CanEdit = False : Exit Function
                    End If
                End If
            Else
                ' This branch ignores ownership entirely: a user holding the right may change any
                ' unmarked template, including one created by someone else.
                If Not Applicationright(APPRIGHT.SETTEMPLATE) Then
                    XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    CanEdit = False : Exit Function
                End If
            End If

            ' Reached only when neither refusal branch exited early; an exception before this line
            ' leaves the result at False.
            CanEdit = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function
    Private Sub FillFolderTemplate()
        Try
            ' The inner join with usermaster keeps only templates whose OWNERID matches a user
            ' row, and results are sorted by TEMPLATENAME.
            dtFolder = objDB.cmdDataTable("Select TEMPLATEID,TEMPLATENAME,TEMPDESCRIPTION,ALLOWEDIT,OWNERID,UserMaster.UserName,CREATEDATE from FOLDERTEMPLATEMASTER,usermaster where usermaster.userid = FOLDERTEMPLATEMASTER.OWNERID   order by TEMPLATENAME")
            gdFolderTemplate.DataSource = dtFolder
            gvFolderTemplate.Columns("TEMPLATEID").Visible = False
            gvFolderTemplate.Columns("TEMPLATENAME").Caption = "Template Name"
            gvFolderTemplate.Columns("TEMPDESCRIPTION").Caption = "Description"
            gvFolderTemplate.Columns("UserName").Caption = "Created By"
            ' A VisibleIndex of -1 hides the Created By column, although it is still given a
            ' caption and a width below.
            gvFolderTemplate.Columns("UserName").VisibleIndex = -1
            gvFolderTemplate.Columns("CREATEDATE").Caption = "Date"
            gvFolderTemplate.Columns("ALLOWEDIT").Visible = False
            gvFolderTemplate.Columns("OWNERID").Visible = False

            ' The four shares add up to 100 percent of the grid width; for a grid 800 pixels wide
            ' the columns get 240, 304, 136 and 120.
            gvFolderTemplate.Columns("TEMPLATENAME").Width = (gdFolderTemplate.Width * 30 / 100)
            gvFolderTemplate.Columns("TEMPDESCRIPTION").Width = (gdFolderTemplate.Width * 38 / 100)
            gvFolderTemplate.Columns("UserName").Width = (gdFolderTemplate.Width * 17 / 100)
            gvFolderTemplate.Columns("CREATEDATE").Width = (gdFolderTemplate.Width * 15 / 100)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the tab for the requested kind and binds its grid; only the folder case queries
    ''' the database, while the other cases filter the cached TemplateMaster rows by TEMPLATEID
    ''' prefix.
    ''' </summary>
    Private Sub FillOtherTemplate(ByVal Template As OtherTemplate)
        Try
            Select Case Template
                Case OtherTemplate.Folder
                    tbTemplate.SelectedTabPage = tbpFolder
                    FillFolderTemplate()

                Case OtherTemplate.Profile
                    tbTemplate.SelectedTabPage = tbpProfile
                    ' The count is checked first because CopyToDataTable throws on an empty row
                    ' set; with no matching rows the grid is simply unbound.
                    If dsTemplate.Tables("TemplateMaster").Select("TEMPLATEID LIKE 'PF%'").Count = 0 Then
                        GrdProfileTemplate.DataSource = Nothing
                    Else
                        ' CopyToDataTable gives the grid its own table, so changes made through
                        ' this grid do not flow back into dsTemplate.
                        GrdProfileTemplate.DataSource = dsTemplate.Tables("TemplateMaster").Select("TEMPLATEID LIKE 'PF%'").CopyToDataTable
                        gvProfileTemplate.Columns("TEMPLATEID").Visible = False
                        gvProfileTemplate.Columns("TEMPNAME").Caption = "Name"
                        gvProfileTemplate.Columns("TEMPDESC").Caption = "Description"
                        gvProfileTemplate.Columns("UserName").Caption = "Created By"
                        gvProfileTemplate.Columns("UserName").VisibleIndex = -1
                        gvProfileTemplate.Columns("CREATED").Caption = "Date"
                        gvProfileTemplate.Columns("TEMPLOCK").Visible = False
                        gvProfileTemplate.Columns("OWNERID").Visible = False

                        gvProfileTemplate.Columns("TEMPNAME").Width = (GrdProfileTemplate.Width * 30 / 100)
                        gvProfileTemplate.Columns("TEMPDESC").Width = (GrdProfileTemplate.Width * 38 / 100)
                        gvProfileTemplate.Columns("UserName").Width = (GrdProfileTemplate.Width * 17 / 100)
                        gvProfileTemplate.Columns("CREATED").Width = (GrdProfileTemplate.Width * 15 / 100)

                        ' The profile-specific helpers run only when at least one profile template
                        ' exists; with none, the grid is cleared and they are skipped.
                        CreateProfileTable()
                        ProfileData(True)
                    End If

                Case OtherTemplate.Security
                    tbTemplate.SelectedTabPage = tbpSecurity
                    If dsTemplate.Tables("TemplateMaster").Select("TEMPLATEID LIKE 'SE%'").Count = 0 Then
                        grdSecruityTemplate.DataSource = Nothing
                    Else
                        grdSecruityTemplate.DataSource = dsTemplate.Tables("TemplateMaster").Select("TEMPLATEID LIKE 'SE%'").CopyToDataTable
                        gvSecurityTemplate.Columns("TEMPLATEID").Visible = False
                        gvSecurityTemplate.Columns("TEMPNAME").Caption = "Name"
                        gvSecurityTemplate.Columns("TEMPDESC").Caption = "Description"
                        gvSecurityTemplate.Columns("UserName").Caption = "Created By"
                        gvSecurityTemplate.Columns("UserName").VisibleIndex = -1
                        gvSecurityTemplate.Columns("CREATED").Caption = "Date"
                        gvSecurityTemplate.Columns("TEMPLOCK").Visible = False
                        gvSecurityTemplate.Columns("OWNERID").Visible = False

                        gvSecurityTemplate.Columns("TEMPNAME").Width = (grdSecruityTemplate.Width * 30 / 100)
                        gvSecurityTemplate.Columns("TEMPDESC").Width = (grdSecruityTemplate.Width * 38 / 100)
                        gvSecurityTemplate.Columns("UserName").Width = (grdSecruityTemplate.Width * 17 / 100)
                        gvSecurityTemplate.Columns("CREATED").Width = (grdSecruityTemplate.Width * 15 / 100)
                    End If

                Case OtherTemplate.Audit
                    tbTemplate.SelectedTabPage = tbpAudit
                    ' Unlike the profile and security cases, the empty audit case still calls
                    ' AuditTrailData, passing False, after clearing the grid.
                    If dsTemplate.Tables("TemplateMaster").Select("TEMPLATEID LIKE 'AT%'").Count = 0 Then
                        grdAuditTemplate.DataSource = Nothing
                        AuditTrailData(False)
                    Else
                        grdAuditTemplate.DataSource = dsTemplate.Tables("TemplateMaster").Select("TEMPLATEID LIKE 'AT%'").CopyToDataTable
                        gvAuditTemplate.Columns("TEMPLATEID").Visible = False
                        gvAuditTemplate.Columns("TEMPNAME").Caption = "Name"
                        gvAuditTemplate.Columns("TEMPDESC").Caption = "Description"
                        gvAuditTemplate.Columns("UserName").Caption = "Created By"
                        gvAuditTemplate.Columns("UserName").VisibleIndex = -1
                        gvAuditTemplate.Columns("CREATED").Caption = "Date"
                        gvAuditTemplate.Columns("TEMPLOCK").Visible = False
                        gvAuditTemplate.Columns("OWNERID").Visible = False

                        gvAuditTemplate.Columns("TEMPNAME").Width = (grdAuditTemplate.Width * 30 / 100)
                        gvAuditTemplate.Columns("TEMPDESC").Width = (grdAuditTemplate.Width * 38 / 100)
                        gvAuditTemplate.Columns("UserName").Width = (grdAuditTemplate.Width * 17 / 100)
                        gvAuditTemplate.Columns("CREATED").Width = (grdAuditTemplate.Width * 15 / 100)
                    End If
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the shared TemplateMaster cache that the profile, security and audit tabs filter;
    ''' only rows with usertemplate = 1 and an owner found in usermaster are loaded.
    ''' </summary>
    Private Sub FillTemplate()
        Try

            ' The old table is dropped first so that each call leaves dsTemplate with a single
            ' TemplateMaster table built from this query alone.
            If dsTemplate.Tables.Contains("TemplateMaster") Then dsTemplate.Tables.Remove("TemplateMaster")
            objDB.cmdDataset("Select TemplateMaster.TEMPNAME,TEMPDESC,UserMaster.UserName,CREATED,TEMPLATEID,TEMPLOCK,OWNERID from templatemaster,usermaster where usertemplate = 1 and usermaster.userid = templatemaster.OWNERID", dsTemplate, "TemplateMaster")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region


#End Region
End Class
End Namespace
