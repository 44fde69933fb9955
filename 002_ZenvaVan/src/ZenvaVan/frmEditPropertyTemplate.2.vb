' Edits one of three template kinds (profile, security or audit) in a single tabbed form, picking
' the tab, title and cancel button from the type string given to the constructor. The constructor
' stores the type, edit flag and template ID, and Load passes control to the matching Set routine.
' In edit mode that routine reads the TEMPLATEMASTER row and keeps the loaded name in the text box
' Tag, which DuplicateCheck later compares against. In the profile grid, the Add column's value
' conversion and the Default column's handler work together to keep the Default flag on a row that
' is added. Errors are logged, and shown only when show_error is set.
Imports DevExpress.XtraGrid.Views.Tile
Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ServiceProcess
Imports DVPIPECONFIGLib
Imports System.Data.Sql
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Backing table for profile rows; the Default handler calls AcceptChanges on it after each
    ''' cell edit.
    ''' </summary>
    Dim dtProfile As New DataTable
    Dim blnRight As Boolean = False
    Dim dtRight As New DataTable
    Dim dsUser As New DataSet
    Dim strtempuserid As String = ""
    Dim StrDelete As String = ""

    ''' <summary>
    ''' TemplateType must be "PROFILETEMPLATE", "SECURITYTEMPLATE" or "AUDITTEMPLATE" for Load to
    ''' set anything up; TemplateID selects the record in edit mode and is excluded from
    ''' duplicate-name counts.
    ''' </summary>
    Public Sub New(ByVal TemplateType As String, Optional ByVal openEditMode As Boolean = False, Optional ByVal TemplateID As String = Nothing)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        strTemplateType = TemplateType
        blnfrmEditMode = openEditMode
        strTemplateID = TemplateID

    End Sub

    Private Sub frmEditPropertyTemplate_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Any other type string matches no case, so no tab is selected, no template is loaded
            ' and only the icon is applied.
            Select Case strTemplateType
                Case "PROFILETEMPLATE"
                    ' Setting CancelButton makes Esc click the close button that belongs to this
                    ' tab.
                    CancelButton = SimpleButton2
                    Me.Text = strDVTitleClient & " - " & "Profile Template"
                    tbTemplate.SelectedTabPage = tbpProfile
                    SetProfileTemplate()
                    txtProfTemp.Focus()
                Case "SECURITYTEMPLATE"
                    CancelButton = SimpleButton1
                    Me.Text = strDVTitleClient & " - " & "Security Template"
                    tbTemplate.SelectedTabPage = tbpSecurity
                    SetSecurityTemplate()
                    txtSecurityTemplate.Focus()
                Case "AUDITTEMPLATE"
                    CancelButton = SimpleButton3
                    Me.Text = strDVTitleClient & " - " & "Audit Template"
                    tbTemplate.SelectedTabPage = tbpAudit
                    SetAuditTemplate()
                    txtAuditTemplate.Focus()
            End Select

            LoadApplicationIcon(Me)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills a lookup editor from the first columns of the query result: column 0 is displayed and
    ''' captioned strID, column 1 is captioned strName, and the value comes from column 1, or from a
    ''' third column when strFld is non-empty. The query must return at least two columns, or three
    ''' with strFld, or the indexing throws and the error is only logged.
    ''' </summary>
    Public Sub FillLookup(ByVal Strquery As String, ByVal strtable As String, ByVal strID As String, ByVal strName As String, ByRef lkupObj As DevExpress.XtraEditors.LookUpEdit, Optional ByVal strFld As String = "", Optional ByVal strsql As String = "")
        Try
            Dim dsLkup As New DataSet
            dsLkup = objDB.cmdDataset(Strquery)

            lkupObj.Properties.Columns.Clear()
            lkupObj.Properties.Columns.Add(New LookUpColumnInfo(dsLkup.Tables(0).Columns(0).ToString))
            lkupObj.Properties.Columns.Add(New LookUpColumnInfo(dsLkup.Tables(0).Columns(1).ToString))

            If strFld <> "" Then
                lkupObj.Properties.Columns.Add(New LookUpColumnInfo(dsLkup.Tables(0).Columns(2).ToString))
            End If

            lkupObj.Properties.DataSource = dsLkup.Tables(0)
            lkupObj.Properties.DisplayMember = dsLkup.Tables(0).Columns(0).ToString
            If strFld = "" Then
                lkupObj.Properties.ValueMember = dsLkup.Tables(0).Columns(1).ToString
            Else
                lkupObj.Properties.ValueMember = dsLkup.Tables(0).Columns(2).ToString
            End If

            lkupObj.Properties.Columns(0).Caption = strID
            lkupObj.Properties.Columns(1).Caption = strName
            ' Column 1 is always hidden, so with no strFld the list shows only the display column
            ' while column 1 still supplies the value.
            lkupObj.Properties.Columns(dsLkup.Tables(0).Columns(1).ToString).Visible = False
            lkupObj.Properties.GetDataSourceRowByDisplayValue(lkupObj.EditValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        Try
            ' Checking "all" sets every permission box; unchecking is handled separately below.
            If chkAll.Checked = True Then
                chkAdd.Checked = True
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
                chkScanned.Checked = True
                chkSecurity.Checked = True
                chkVersion.Checked = True
                chkView.Checked = True
                ChkAudit.Checked = True
                chkExport.Checked = True
                chkOverWrite.Checked = True
                chkPrint.Checked = True
                chkNotes.Checked = True
            Else
                ' Unchecking "all" clears the boxes only when every box named in this condition is
                ' still checked, so a partial selection is left untouched.
                If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True And chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True And chkProfile.Checked = True And chkRename.Checked = True And chkRestore.Checked = True And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True And chkChangedOwner.Checked = True And chkRoute.Checked = True And chkExport.Checked = True And chkOverWrite.Checked = True And chkPrint.Checked = True And chkNotes.Checked = True Then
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
                    ' Re-enables View, which stays enabled once everything is cleared.
                    chkView.Enabled = True
                    chkExport.Checked = False
                    chkOverWrite.Checked = False
                    chkPrint.Checked = False
                    chkNotes.Checked = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when another TEMPLATEMASTER row of the same type code (PF, SE or AT) already
    ''' uses the entered name, excluding the row whose ID is strTemplateID. Paths that reach no
    ''' Return, such as an unchanged name in edit mode, an unknown type or a caught error, yield the
    ''' Boolean default of False.
    ''' </summary>
    Private Function DuplicateCheck() As Boolean
        Try
            Dim rptcount As Integer
            Select Case strTemplateType
                Case "PROFILETEMPLATE"
                    If blnfrmEditMode = False Then
                        ' Only the new-profile query upper-cases the name; every query doubles
                        ' single quotes so the text stays inside the SQL string literal.
                        rptcount = objDB.cmdExecuteScalar("Select count(*) from TEMPLATEMASTER WHERE TEMPNAME = '" & txtProfTemp.Text.ToUpper.Replace("'", "''") & "' and Temptype='PF' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)
                        If rptcount > 0 Then
                            Return True
                        Else
                            Return False
                        End If

                    Else ' Edit mode
                        ' In edit mode the query runs only when the name differs from the loaded
                        ' one in Tag. The text is trimmed and lower-cased but the Tag is only
                        ' lower-cased, so "Abc " against "abc" counts as unchanged.
                        If txtProfTemp.Text.Trim.ToLower <> txtProfTemp.Tag.ToString.ToLower Then
                            rptcount = objDB.cmdExecuteScalar("Select count(*) from TEMPLATEMASTER WHERE TEMPNAME = '" & txtProfTemp.Text.Replace("'", "''") & "'  and Temptype='PF'  AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)
                            If rptcount > 0 Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    End If
                Case "SECURITYTEMPLATE"
                    If blnfrmEditMode = False Then
                        rptcount = objDB.cmdExecuteScalar("Select count(*) from TEMPLATEMASTER WHERE TEMPNAME = '" & txtSecurityTemplate.Text.Replace("'", "''") & "'  and Temptype='SE' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)
                        If rptcount > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Else ' Edit mode
                        If txtSecurityTemplate.Text.Trim.ToLower <> txtSecurityTemplate.Tag.ToString.ToLower Then
                            rptcount = objDB.cmdExecuteScalar("Select count(*) from TEMPLATEMASTER WHERE TEMPNAME = '" & txtSecurityTemplate.Text.Replace("'", "''") & "'  and Temptype='SE' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)
                            If rptcount > 0 Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    End If
                Case "AUDITTEMPLATE"
                    If blnfrmEditMode = False Then
                        rptcount = objDB.cmdExecuteScalar("Select count(*) from TEMPLATEMASTER WHERE TEMPNAME = '" & txtAuditTemplate.Text.Replace("'", "''") & "'  and Temptype='AT' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)
                        If rptcount > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Else 'edit mode
                        If txtAuditTemplate.Text.Trim.ToLower <> txtAuditTemplate.Tag.ToString.ToLower Then
                            rptcount = objDB.cmdExecuteScalar("Select count(*) from TEMPLATEMASTER WHERE TEMPNAME = '" & txtAuditTemplate.Text.Replace("'", "''") & "'  and Temptype='AT' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)
                            If rptcount > 0 Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' A failed query is logged and the function returns False, so the caller treats it as
            ' no duplicate.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Maps the stored cell value to a check state for the Add column. "True", "Yes" and "1" become
    ''' checked, "False", "No" and "0" unchecked, and anything else indeterminate.
    ''' </summary>
    Private Sub rpiChkReq_QueryCheckStateByValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryCheckStateByValueEventArgs) Handles rpiChkReq.QueryCheckStateByValue
        Dim key As String = e.Value.ToString()
        Select Case key
            Case "True", "Yes", "1"
                e.CheckState = CheckState.Checked

            Case "False", "No", "0"
                e.CheckState = CheckState.Unchecked
            Case Else
                e.CheckState = CheckState.Indeterminate
        End Select
        ' Handled tells the editor to use this mapping instead of its own value comparison.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Converts a check state back into a value of the same type as the editor's current value
    ''' (Boolean, "1"/"0" string or 1/0 integer) and keeps the grid's Add and Default columns
    ''' consistent.
    ''' </summary>
    Private Sub rpiChkReq_QueryValueByCheckState(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryValueByCheckStateEventArgs) Handles rpiChkReq.QueryValueByCheckState
        Dim editor As DevExpress.XtraEditors.CheckEdit = sender
        Dim value As Object = editor.EditValue
        Select Case e.CheckState
            Case CheckState.Checked

                If TypeOf value Is Boolean Then e.Value = True
                If TypeOf value Is String Then
                    e.Value = "1"
                    ' For string values the focused row's Add cell is also written directly, so
                    ' the row loops below see the new state at once.
                    gvProfile.SetFocusedRowCellValue("Add", "1")
                End If

                If TypeOf value Is Integer Then e.Value = 1
                If TypeOf value IsNot Integer AndAlso _
                  TypeOf value IsNot Boolean AndAlso _
                  TypeOf value IsNot String Then _
                  e.Value = Nothing
                ' Counts rows flagged Default, stopping at two because only zero versus non-zero
                ' matters here.
                Dim i As Int16
                Dim n As Int16 = 0
                For i = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(i, "Default") = "1" Then
                        n += 1
                        If n > 1 Then Exit For
                    End If
                Next
                ' If no row is default yet, the row just added becomes the default; an existing
                ' default is left where it is.
                If n = 0 Then '1 record is allowed to set "Default"
                    gvProfile.SetFocusedRowCellValue("Default", "1")
                End If

            Case CheckState.Unchecked
                If TypeOf value Is Boolean Then e.Value = False
                If TypeOf value Is String Then
                    e.Value = "0"
                    ' Add is cleared on the focused row before the count below, so that row no
                    ' longer counts as added.
                    gvProfile.SetFocusedRowCellValue("Add", "0")
                End If

                If TypeOf value Is Integer Then e.Value = 0
                If TypeOf value IsNot Integer AndAlso _
                  TypeOf value IsNot Boolean AndAlso _
                  TypeOf value IsNot String Then _
                  e.Value = Nothing
                e.Handled = True
                ' move "Default" to the first checked item if the default item is unchecked
                Dim n As Int16 = 0
                Dim hasDefault As Boolean = False
                For i As Int16 = 0 To gvProfile.RowCount - 1
                    ' Counts the rows still added, again stopping early because only zero matters.
                    If gvProfile.GetRowCellValue(i, "Add") = "1" Then
                        n += 1
                        If n > 1 Then Exit For
                    End If
                Next
                ' When no row would remain added, the returned value is switched back to the
                ' checked form and the Default column is left unchanged, so the last added row
                ' cannot be unchecked through this value.
                If n = 0 Then
                    If TypeOf value Is Boolean Then e.Value = True
                    If TypeOf value Is String Then e.Value = "1"
                    If TypeOf value Is Integer Then e.Value = 1
                    If TypeOf value IsNot Integer AndAlso _
                      TypeOf value IsNot Boolean AndAlso _
                      TypeOf value IsNot String Then _
                      e.Value = Nothing

                    hasDefault = True
                End If
                ' Otherwise Default is cleared everywhere and given to the first row still added.
                ' For example, rows A (added, default) and B (added): unchecking A gives n = 1, so
                ' A loses Default and B receives it.
                If Not hasDefault Then
                    For i As Int16 = 0 To gvProfile.RowCount - 1
                        gvProfile.SetRowCellValue(i, "Default", "0")
                    Next
                    For i As Int16 = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(i, "Add") = "1" Then
                            gvProfile.SetRowCellValue(i, "Default", "1")
                            Exit For
                        End If
                    Next
                End If

            ' Indeterminate maps to False, "?" or -1 according to the current value's type.
            Case Else ' Indeterminate
                If TypeOf value Is Boolean Then e.Value = False
                If TypeOf value Is String Then e.Value = "?"
                If TypeOf value Is Integer Then e.Value = -1
                If TypeOf value IsNot Integer AndAlso _
                  TypeOf value IsNot Boolean AndAlso _
                  TypeOf value IsNot String Then _
                  e.Value = Nothing
        End Select
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Keeps the Default flag valid when the user toggles it: the focused row can be default only
    ''' if its Add cell is "1", and becoming default clears Default on every other row.
    ''' </summary>
    Private Sub rpiDefault_CheckStateChanged(sender As Object, e As System.EventArgs) Handles rpiDefault.CheckStateChanged
        Try
            Dim set_default As Boolean = False
            Dim frh As Int16 = gvProfile.FocusedRowHandle
            Dim i As Int16 = 0


            ' A row that is not added is forced back to "0", so clicking Default on it has no
            ' effect.
            If gvProfile.GetRowCellValue(frh, "Add") = "1" Then
                gvProfile.SetRowCellValue(frh, "Default", "1")
                ' AcceptChanges after each write marks the profile rows unchanged again, so these
                ' edits leave no pending row state in dtProfile.
                dtProfile.AcceptChanges()
                set_default = True
            Else
                gvProfile.SetRowCellValue(frh, "Default", "0")
                dtProfile.AcceptChanges()
                set_default = False
            End If


            ' Only runs when the focused row took the default. Rows 0 to RowCount - 1 other than
            ' the focused handle are cleared, for example with three rows and row 1 focused, rows
            ' 0 and 2 get "0".
            For i = 0 To gvProfile.RowCount - 1
                If (set_default = True) And (i <> frh) Then
                    gvProfile.SetRowCellValue(i, "Default", "0")
                    dtProfile.AcceptChanges()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the profile tab: CreateProfileTable runs first in both modes, then either blank
    ''' fields with ProfileData(False) for a new template, or the stored values with
    ''' ProfileData(True, id) for an existing one.
    ''' </summary>
    Private Sub SetProfileTemplate()
        Dim blnEditMode As Boolean = True
        Try
            grpProfileTemplate.Visible = True
            CreateProfileTable()
            ' blnEditMode is always True, so the second case is the edit branch.
            Select Case blnfrmEditMode
                Case False
                    txtProfTemp.Text = ""
                    txtProfTempDesc.Text = ""
                    ProfileData(False)
                Case blnEditMode  ' True
                    dsTemplate = New DataSet
                    ' Rows(0) assumes the ID exists; a missing record throws and is only logged,
                    ' leaving the fields blank.
                    dsTemplate = objDB.cmdDataset("select * from TEMPLATEMASTER where TEMPLATEID = '" & Replace(strTemplateID, "'", "''") & "'")
                    txtProfTemp.Text = dsTemplate.Tables(0).Rows(0)("TEMPNAME")
                    ' A NULL description is shown as an empty string.
                    txtProfTempDesc.Text = IIf(IsDBNull(dsTemplate.Tables(0).Rows(0)("TEMPDESC")), "", dsTemplate.Tables(0).Rows(0)("TEMPDESC"))
                    ' The loaded name and description are kept in Tag; DuplicateCheck compares
                    ' against the name's Tag to skip the query when the name was not changed.
                    txtProfTemp.Tag = txtProfTemp.Text
                    txtProfTempDesc.Tag = txtProfTempDesc.Text
                    ' TEMPLOCK is assigned straight to Checked, so the column must hold a value
                    ' convertible to Boolean.
                    chkPreventEditProfile.Checked = dsTemplate.Tables(0).Rows(0)("TEMPLOCK")
                    ProfileData(True, strTemplateID)
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
